' Fills the detail panes of the security dialog with tree views and count labels for the item held
' in _CurrentSecurityItem: a user, a role, a permission or a restriction. Each loader fills a
' business object by that item's pkValue and walks its rows in order. Consecutive rows that share
' a user, role or category are grouped under one parent node by remembering the last key seen.
' Granted, Blocked and ReadOnly actions are tallied in the shared _Count1, _Count2 and _Count3
' fields, so each loader resets them before counting and then writes them to its own labels. The
' user-permissions pane builds the inherited branch, then the overridden branch, then the combined
' branch, and the combined branch reads _CombinedPermissions, which the first two feed through
' AddNodeToDictionary.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Configuration
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Security.Windows.Forms
Imports VelmeNex.ZennoRia.Security.BusinessObjects

Partial Public Class SecurityDialog
	Inherits StandardForm

#Region " Private Methods "

#Region " UI Section "

	''' <summary>
	''' Opens the user editor on the selected user and positions the shared Users list on that user.
	''' On OK it rebuilds the selection, raises an audit event, reloads the main tree and reselects
	''' the edited user. The dialog is closed and disposed whether or not the user confirmed.
	''' </summary>
	Private Sub EditUser()
		Dim UserDialog As New UserEditor(_ProjectPK, _CurrentSecurityItem.pkValue)
		Users.SeekToPrimaryKey(_CurrentSecurityItem.pkValue)

		If UserDialog.ShowDialog() = DialogResult.OK Then
			' The item type comes from the selected type node and the key comes from the saved
			' business object, so the reload that follows keeps the selection on the user the
			' editor wrote.
			_CurrentSecurityItem = New SecurityItem(CType(tvType.SelectedNode.Tag, SecurityItem).ItemType, UserDialog.UsersBO.us_pk)
			If SecurityBasics.SecurityAuditEventsAsVerbose Then
				CreateVerboseAuditRecord(SecurityAuditAction.UserModified, UserDialog)
			Else
				' In non-verbose mode the audit text has the form "display name (username)", for
				' example "Sales Lead (slead)", followed by the user's key and username.
				SecurityBasics.OnSecurityAuditEvent(New SecurityAuditEventArgs(SecurityAuditAction.UserModified, UserDialog.UsersBO.us_DisplayName & " (" & UserDialog.UsersBO.us_Username & ")", UserDialog.UsersBO.us_pk, UserDialog.UsersBO.us_Username))
			End If
			LoadTreeView()
			' The tree is reloaded before reselecting, so the detail list already holds the edited
			' user's row when it is selected.
			lvDetail_SetSelected(UserDialog.UsersBO.us_pk)
		End If

		UserDialog.Close()
		UserDialog.Dispose()
	End Sub

	''' <summary>
	''' Builds a one-line summary of two audit flags. For AppEvents True and DataEvents False it
	''' gives the application label, two spaces and the localized Yes, then " / ", the data label,
	''' two spaces and the localized No. The value 128 is only the builder's starting capacity.
	''' </summary>
	Private Function GetAuditString(ByVal AppEvents As Boolean, ByVal DataEvents As Boolean) As String
		Dim R As New System.Text.StringBuilder(128)

		R.Append(Localization.RetrieveTextValue("SFSTLabel  - Application Events: "))
		R.Append("  ")
		R.Append(GetYesNo(AppEvents))
		R.Append(" / " & Localization.RetrieveTextValue("SFSTLabel  - Data Events:"))
		R.Append("  ")
		R.Append(GetYesNo(DataEvents))

		Return R.ToString
	End Function

	Private Function GetYesNo(ByVal Value As Boolean) As String
		If Value Then
			Return Localization.RetrieveTextValue("SFSTText - Yes")
		Else
			Return Localization.RetrieveTextValue("SFSTText - No")
		End If
	End Function

	''' <summary>
	''' Runs the expand and the scroll between BeginUpdate and EndUpdate, so the tree repaints once
	''' at the end instead of once per expanded node.
	''' </summary>
	Private Sub ExpandTree(ByVal Tree As TreeView)
		Tree.BeginUpdate()
		Tree.ExpandAll()
		ScrollTreeToTop(Tree)
		Tree.EndUpdate()
	End Sub
#End Region

#Region " Data Section "

	''' <summary>
	''' Resets the selection to the users base node with key 0, then rebuilds the tree and reformats
	''' the detail list so both reflect the current user filter.
	''' </summary>
	Private Sub FilterUsers()
		_CurrentSecurityItem = New SecurityItem(NodeType.UsersBase, 0)
		LoadTreeView()
		lvDetail_Format()
	End Sub

	Private Sub LoadPermissionRoles()
		' Loads this permission into the roles treeview

		Dim ParentNode As TreeNode

		tvPermissionsRoles.BeginUpdate()
		tvPermissionsRoles.Nodes.Clear()

		' The counters are fields shared with every other loader, so they must be zeroed before
		' this pane counts into them.
		_Count1 = 0
		_Count2 = 0
		_Count3 = 0

		Using RolesBO As New SFSRolesBO
			RolesBO.FillByPermission(_CurrentSecurityItem.pkValue)

			If RolesBO.MoveFirst Then
				Do
					ParentNode = CreatePermissionNode(GetLocalizationText(RolesBO.rl_Role, RolesBO.rl_Role), RolesBO, False)
					' Granted goes to _Count1, Blocked to _Count2 (shown on the Denied label) and
					' ReadOnly to _Count3. Any other action value still adds a node but is not
					' counted.
					Select Case CType(RolesBO("rp_Action"), PermissionAction)
						Case PermissionAction.Blocked
							_Count2 += 1
						Case PermissionAction.Granted
							_Count1 += 1
						Case PermissionAction.ReadOnly
							_Count3 += 1
					End Select

					tvPermissionsRoles.Nodes.Add(ParentNode)
				Loop While RolesBO.MoveNext
			End If
		End Using

		' Trailing spaces pad the label text. The same padding is used on the other pane labels,
		' except the combined and role-user counts.
		lblPermissionRolesGranted.Text = _Count1.ToString & "   "
		lblPermissionRolesDenied.Text = _Count2.ToString & "   "
		lblPermissionRolesReadOnly.Text = _Count3.ToString & "   "

		ScrollTreeToTop(tvPermissionsRoles)
		tvPermissionsRoles.EndUpdate()
	End Sub

	''' <summary>
	''' Adds one category's permissions under ParentNode from the already filled PermissionsBO. The
	''' counters are not reset here: LoadRolePermissions zeroes them once, and each category call
	''' adds to the totals.
	''' </summary>
	Private Sub LoadRolePermissionsChildren(ByVal ParentNode As TreeNode, ByVal Category As String, ByVal PermissionsBO As SFSPermissionsBO)
		Dim ChildNode As TreeNode

		' Doubling single quotes keeps the filter expression valid; a category such as Bob's
		' becomes pm_category='Bob''s'. The filter stays on PermissionsBO until the next call
		' replaces it.
		PermissionsBO.Filter = "pm_category='" & Replace(Category, "'", "''") & "'"

		If PermissionsBO.MoveFirst Then
			Do
				ChildNode = CreatePermissionNode(GetLocalizationText(PermissionsBO.pm_Key, PermissionsBO.pm_Key), PermissionsBO, False)

				Select Case CType(PermissionsBO("rp_Action"), PermissionAction)
					Case PermissionAction.Blocked
						_Count2 += 1
					Case PermissionAction.Granted
						_Count1 += 1
					Case PermissionAction.ReadOnly
						_Count3 += 1
				End Select

				ParentNode.Nodes.Add(ChildNode)
			Loop While PermissionsBO.MoveNext
		End If
	End Sub

	''' <summary>
	''' Adds one category's user-level permissions. Nodes are built with the last argument True,
	''' unlike the inherited and role branches, and each one is also registered under its stored
	''' category and key for the combined branch.
	''' </summary>
	Private Sub LoadUserPermissionsOverridenChildren(ByVal ParentNode As TreeNode, ByVal Category As String, ByVal PermissionsBO As SFSPermissionsBO)
		Dim ChildNode As TreeNode

		PermissionsBO.Filter = "pm_category='" & Replace(Category, "'", "''") & "'"

		If PermissionsBO.MoveFirst Then
			Do
				ChildNode = CreatePermissionNode(GetLocalizationText(PermissionsBO.pm_Key, PermissionsBO.pm_Key), PermissionsBO, True)
				ParentNode.Nodes.Add(ChildNode)
				AddNodeToDictionary(Category, PermissionsBO.pm_Key, ChildNode)
			Loop While PermissionsBO.MoveNext
		End If
	End Sub

	''' <summary>
	''' Shows every user who gets the selected permission, either through roles or through a direct
	''' override. A dictionary keyed by us_pk joins the two passes, so each user ends up with only
	''' one parent node.
	''' </summary>
	Private Sub LoadPermissionUsers()
		Dim ParentNode As TreeNode = Nothing
		Dim ChildNode As TreeNode
		Dim UsersDict As New Dictionary(Of Integer, TreeNode)
		Dim currentID As Integer = 0
		Dim UserAction As Integer
		Dim RoleText As String = Localization.RetrieveTextValue("SFSTLabel - Role:") & " "
		Dim userOverrideString As String = Localization.RetrieveTextValue("SFSTText - User Override")

		tvPermissionsUsers.BeginUpdate()
		tvPermissionsUsers.Nodes.Clear()

		Using UsersBO As New SFSUsersBO

			UsersBO.FillByPermissionForRoles(_CurrentSecurityItem.pkValue)
			UsersBO.Sort = "us_pk, rl_Role"

			' The fill orders the rows by role; sorted by us_pk, each user's roles are adjacent
			' and make one parent node, which shows the highest action of them (UserAction).
			If UsersBO.MoveFirst Then
				Do
					' currentID starts at 0, so the first row always opens a new parent node.
					If currentID <> UsersBO.us_pk Then
						' When the user changes, the finished parent of the previous user is
						' stored. The key check stops a second add from throwing if the same user
						' appears again.
						If Not ParentNode Is Nothing AndAlso UsersDict.ContainsKey(currentID) = False Then
							UsersDict.Add(currentID, ParentNode)
						End If

						ParentNode = CreatePermissionNode(UsersBO.us_FullName, UsersBO, False)

						ChildNode = CreatePermissionNode(RoleText & GetLocalizationText(CStr(UsersBO("rl_Role")), CStr(UsersBO("rl_Role"))), UsersBO, False)
						ParentNode.Nodes.Add(ChildNode)

						' The first role row sets the user's starting action. Later rows for the
						' same user can only raise it.
						UserAction = CInt(UsersBO("rp_Action"))

						currentID = UsersBO.us_pk

					Else
						ChildNode = CreatePermissionNode(RoleText & GetLocalizationText(CStr(UsersBO("rl_Role")), CStr(UsersBO("rl_Role"))), UsersBO, False)
						ParentNode.Nodes.Add(ChildNode)

						Dim AssignedAction As Integer = CInt(UsersBO("rp_Action"))

						' The action is compared as an integer. For example, if a user's first
						' role has action value 1 and a later role has value 2, the parent takes
						' the second child's tooltip and icons.
						If AssignedAction > UserAction Then
							UserAction = AssignedAction
							ParentNode.ToolTipText = ChildNode.ToolTipText
							ParentNode.ImageKey = ChildNode.ImageKey
							ParentNode.SelectedImageKey = ChildNode.SelectedImageKey
						End If
					End If

				Loop While UsersBO.MoveNext

				' The last user has no following id change to trigger its store, so it is added
				' after the loop.
				If UsersDict.ContainsKey(currentID) = False Then
					UsersDict.Add(currentID, ParentNode)
				End If
			End If

			' The second pass reuses the same business object for direct user assignments. An
			' override always replaces the role-derived icon and tooltip, whatever its level, and
			' it is inserted as the first child.
			UsersBO.FillByPermission(_CurrentSecurityItem.pkValue)

			If UsersBO.MoveFirst Then
				Do
					ChildNode = CreatePermissionNode(userOverrideString, UsersBO, True)

					If UsersDict.ContainsKey(UsersBO.us_pk) Then
						UsersDict(UsersBO.us_pk).ToolTipText = ChildNode.ToolTipText
						UsersDict(UsersBO.us_pk).ImageKey = ChildNode.ImageKey
						UsersDict(UsersBO.us_pk).SelectedImageKey = ChildNode.SelectedImageKey
						UsersDict(UsersBO.us_pk).Nodes.Insert(0, ChildNode)
					Else
						' A user who has an override but no role for this permission gets a new
						' parent node, built with the override flag.
						ParentNode = CreatePermissionNode(UsersBO.us_FullName, UsersBO, True)
						ParentNode.Nodes.Add(ChildNode)
						UsersDict.Add(UsersBO.us_pk, ParentNode)
					End If
				Loop While UsersBO.MoveNext
			End If
		End Using

		' Users are counted by the image key of their parent node, so the counts follow the final
		' icon rather than the raw action values. A key other than these three is not counted.
		_Count1 = 0
		_Count2 = 0
		_Count3 = 0

		For Each u As TreeNode In UsersDict.Values
			Select Case u.ImageKey
				Case "Granted"
					_Count1 += 1
				Case "Blocked"
					_Count2 += 1
				Case "ReadOnly"
					_Count3 += 1
			End Select
			tvPermissionsUsers.Nodes.Add(u)
		Next

		lblPermissionUsersGranted.Text = _Count1.ToString & "   "
		lblPermissionUsersDenied.Text = _Count2.ToString & "   "
		lblPermissionUsersReadOnly.Text = _Count3.ToString & "   "

		ScrollTreeToTop(tvPermissionsUsers)
		tvPermissionsUsers.EndUpdate()
	End Sub

	''' <summary>
	''' Builds a three-level tree of role, category and permission. It depends on the fill returning
	''' rows grouped by role and then by category, because a group that appears again later would
	''' start a duplicate node.
	''' </summary>
	Private Sub LoadRestrictionRoles()
		Dim P As TreeNode = Nothing
		Dim R As TreeNode = Nothing
		Dim PM As TreeNode = Nothing

		Dim CurrentRole As String = String.Empty
		Dim CurrentPermission As String = String.Empty

		tvRestrictionRoles.BeginUpdate()
		tvRestrictionRoles.Nodes.Clear()

		Using PermissionsBO As New SFSPermissionsBO
			PermissionsBO.FillAllByRestrictionForRole(_CurrentSecurityItem.pkValue)

			If PermissionsBO.MoveFirst Then
				Do
					'Check the Role
					If CurrentRole.Equals(PermissionsBO("rl_Role")) = False Then
						R = New TreeNode(CStr(PermissionsBO("rl_Role")))
						R.ImageKey = "Role"
						R.SelectedImageKey = "Role"
						tvRestrictionRoles.Nodes.Add(R)

						CurrentRole = CStr(PermissionsBO("rl_role"))
						' Clearing the category marker means a category that repeats under the
						' next role still gets its own node under that role.
						CurrentPermission = String.Empty
					End If

					'Check the Category
					If CurrentPermission.Equals(PermissionsBO.pm_Category) = False Then
						P = New TreeNode(PermissionsBO.pm_Category)
						P.ImageKey = "Permission Category"
						P.SelectedImageKey = "Permission Category"
						R.Nodes.Add(P)
						CurrentPermission = PermissionsBO.pm_Category
					End If

					'Add the permission
					PM = New TreeNode(PermissionsBO.pm_Key)
					' Any action value other than these three leaves ImageKey empty, so the node
					' shows the tree's default image.
					Select Case CType(PermissionsBO("rp_Action"), PermissionAction)
						Case PermissionAction.Blocked
							PM.ImageKey = "Blocked"
						Case PermissionAction.Granted
							PM.ImageKey = "Granted"
						Case PermissionAction.ReadOnly
							PM.ImageKey = "ReadOnly"
					End Select

					PM.SelectedImageKey = PM.ImageKey

					P.Nodes.Add(PM)
				Loop While PermissionsBO.MoveNext
			Else
				' With no rows, a single placeholder role node is shown instead of an empty tree.
				R = New TreeNode(_None)
				R.ImageKey = "Role"
				R.SelectedImageKey = "Role"

				tvRestrictionRoles.Nodes.Add(R)
			End If

			' The count is the number of permission rows, not the number of roles.
			ssRestrictionRoles_Count.Text = PermissionsBO.Count.ToString
		End Using

		ScrollTreeToTop(tvRestrictionRoles)
		tvRestrictionRoles.EndUpdate()
	End Sub

	''' <summary>
	''' Adds every row of the shared Restrictions list. Tagging each node with RestrictionsChild and
	''' rs_pk lets a later selection find the restriction again.
	''' </summary>
	Private Sub LoadRestrictions(ByVal ParentNode As TreeNode)
		Dim Node As TreeNode

		If Restrictions.MoveFirst Then
			Do
				Node = New TreeNode
				Node.Text = Restrictions.rs_Name
				Node.ImageKey = "Restriction"
				Node.SelectedImageKey = Node.ImageKey
				Node.Tag = New SecurityItem(NodeType.RestrictionsChild, Restrictions.rs_pk)

				ParentNode.Nodes.Add(Node)
			Loop While Restrictions.MoveNext
		End If
	End Sub

	''' <summary>
	''' Works like LoadRestrictionRoles, but groups by user key instead of role name and reads the
	''' action from up_Action instead of rp_Action.
	''' </summary>
	Private Sub LoadRestrictionUsers()
		Dim P As TreeNode = Nothing
		Dim R As TreeNode = Nothing
		Dim PM As TreeNode = Nothing

		Dim CurrentUser As Integer = 0
		Dim CurrentPermission As String = String.Empty

		tvRestrictionUsers.BeginUpdate()
		tvRestrictionUsers.Nodes.Clear()

		Using PermissionsBO As New SFSUsersBO
			PermissionsBO.FillAllByRestrictionForUser(_CurrentSecurityItem.pkValue)

			If PermissionsBO.MoveFirst Then
				Do
					'Check the User
					If CurrentUser.Equals(PermissionsBO.us_pk) = False Then
						R = New TreeNode(PermissionsBO.us_FullName)
						' A user row that fails validation still appears in the tree, but with
						' the "User Bad" icon.
						If PermissionsBO.IsDataValid() Then
							R.ImageKey = "User"
							R.SelectedImageKey = "User"
						Else
							R.ImageKey = "User Bad"
							R.SelectedImageKey = "User Bad"
						End If
						tvRestrictionUsers.Nodes.Add(R)

						CurrentUser = PermissionsBO.us_pk
						CurrentPermission = String.Empty
					End If

					'Check the Category
					If CurrentPermission.Equals(PermissionsBO("pm_Category")) = False Then
						P = New TreeNode(CStr(PermissionsBO("pm_Category")))
						P.ImageKey = "Permission Category"
						P.SelectedImageKey = "Permission Category"
						R.Nodes.Add(P)
						CurrentPermission = CStr(PermissionsBO("pm_Category"))
					End If

					'Add the permission
					PM = New TreeNode(CStr(PermissionsBO("pm_Key")))
					Select Case CType(PermissionsBO("up_Action"), PermissionAction)
						Case PermissionAction.Blocked
							PM.ImageKey = "Blocked"
						Case PermissionAction.Granted
							PM.ImageKey = "Granted"
						Case PermissionAction.ReadOnly
							PM.ImageKey = "ReadOnly"
					End Select

					PM.SelectedImageKey = PM.ImageKey

					P.Nodes.Add(PM)
				Loop While PermissionsBO.MoveNext
			Else
				R = New TreeNode(_None)
				R.ImageKey = "User"
				R.SelectedImageKey = "User"

				tvRestrictionUsers.Nodes.Add(R)
			End If

			' The count is the number of permission rows, not the number of users.
			ssRestrictionUsers_Count.Text = PermissionsBO.Count.ToString
		End Using

		ScrollTreeToTop(tvRestrictionUsers)
		tvRestrictionUsers.EndUpdate()
	End Sub

	''' <summary>
	''' Loads the distinct categories and all of the role's permissions once. Each category then
	''' filters the shared permissions object through LoadRolePermissionsChildren, which adds to the
	''' counters zeroed here.
	''' </summary>
	Private Sub LoadRolePermissions()
		Dim CategoriesBO As New SFSPermissionsBO
		Dim PermissionsBO As New SFSPermissionsBO
		Dim ParentNode As TreeNode

		tvRolesPermissions.BeginUpdate()

		_Count1 = 0
		_Count2 = 0
		_Count3 = 0

		CategoriesBO.FillDistinctCategoriesByRole(_CurrentSecurityItem.pkValue)
		PermissionsBO.FillAllByRole(_CurrentSecurityItem.pkValue)

		tvRolesPermissions.Nodes.Clear()

		If CategoriesBO.MoveFirst Then
			Do
				ParentNode = New TreeNode
				ParentNode.Text = GetLocalizationText(CategoriesBO.pm_Category, CategoriesBO.pm_Category)
				ParentNode.ImageKey = "Permission Category"
				ParentNode.SelectedImageKey = ParentNode.ImageKey

				tvRolesPermissions.Nodes.Add(ParentNode)

				LoadRolePermissionsChildren(ParentNode, CategoriesBO.pm_Category, PermissionsBO)
			Loop While CategoriesBO.MoveNext
		Else
			' A role with no categories shows a single placeholder node, and its counts stay at 0.
			ParentNode = New TreeNode
			ParentNode.Text = _None
			ParentNode.ImageKey = "Permissions"
			ParentNode.SelectedImageKey = ParentNode.ImageKey

			tvRolesPermissions.Nodes.Add(ParentNode)
		End If

		PermissionsBO.Dispose()

		lblRolePermissionsGranted.Text = _Count1.ToString & "   "
		lblRolePermissionsDenied.Text = _Count2.ToString & "   "
		lblRolePermissionsReadOnly.Text = _Count3.ToString & "   "

		' Expanding before scrolling to the top leaves the first category visible.
		tvRolesPermissions.ExpandAll()
		ScrollTreeToTop(tvRolesPermissions)
		tvRolesPermissions.EndUpdate()
	End Sub

	''' <summary>
	''' Sorts the shared Roles list by stored role name and restores the previous sort afterwards,
	''' so other users of Roles keep their order. The display text is localized, so the shown order
	''' can differ from alphabetical order of the visible names.
	''' </summary>
	Private Sub LoadRoles(ByVal ParentNode As TreeNode)
		Dim Node As TreeNode
		Dim Temp As String

		Temp = Roles.Sort
		Roles.Sort = "rl_role"

		If Roles.MoveFirst Then
			Do
				Node = New TreeNode
				Node.Text = GetLocalizationText(Roles.rl_Role, Roles.rl_Role)
				Node.ImageKey = "Role"
				Node.SelectedImageKey = Node.ImageKey
				Node.Tag = New SecurityItem(NodeType.RolesChild, Roles.rl_pk)

				ParentNode.Nodes.Add(Node)
			Loop While Roles.MoveNext
		End If

		Roles.Sort = Temp
	End Sub

	Private Sub LoadRoleUsers()
		Dim Node As TreeNode

		_Count1 = 0

		tvRolesUsers.BeginUpdate()

		tvRolesUsers.Nodes.Clear()

		Using UsersBO As New SFSUsersBO
			UsersBO.FillByRole(_CurrentSecurityItem.pkValue)

			If UsersBO.MoveFirst Then
				Do
					Node = New TreeNode(UsersBO.us_DisplayName)
					Node.ImageKey = "User"
					' The checks run in sequence, so Inactive wins over Admin. For example, an
					' inactive administrator shows the "User Inactive" icon.
					If UsersBO.us_IsAdministrator = True Then
						Node.ImageKey = "User Admin"
					End If
					If UsersBO.us_IsInactive = True Then
						Node.ImageKey = "User Inactive"
					End If
					tvRolesUsers.Nodes.Add(Node)
					_Count1 += 1
				Loop While UsersBO.MoveNext
			End If
		End Using

		' This pane adds no placeholder node, so a role without users shows an empty tree and a
		' count of 0.
		lblRoleUsersAssigned.Text = _Count1.ToString

		ScrollTreeToTop(tvRolesUsers)
		tvRolesUsers.EndUpdate()
	End Sub

	''' <summary>
	''' Builds the effective-permissions branch from _CombinedPermissions, one category node per
	''' outer key and one permission node per inner key. It recounts the three actions from the
	''' nodes' image keys.
	''' </summary>
	Private Function LoadUserPermissionsCombined() As TreeNode
		Dim NodeMain As TreeNode = New TreeNode
		Dim NodeMain2 As TreeNode

		_Count1 = 0
		_Count2 = 0
		_Count3 = 0

		NodeMain.Text = Localization.RetrieveTextValue("SFSTText - Combined (Actual Permissions)")
		NodeMain.ImageKey = "Permissions"
		NodeMain.SelectedImageKey = "Permissions"

		' Category and permission keys are the stored (not localized) values the inherited and
		' overridden branches added, so an override replaces the inherited entry.
		For Each NodeKey As String In _CombinedPermissions.Keys
			NodeMain2 = New TreeNode(GetLocalizationText(NodeKey, NodeKey))
			NodeMain2.ImageKey = "Permission Category"
			NodeMain2.SelectedImageKey = "Permission Category"

			NodeMain.Nodes.Add(NodeMain2)

			For Each NodeKey2 As String In _CombinedPermissions(NodeKey).Keys
				' The stored node already sits in the inherited or overridden branch. A TreeNode
				' can belong to only one parent, so a clone is added here.
				Dim tmp = CType(_CombinedPermissions(NodeKey)(NodeKey2).Clone, TreeNode)
				NodeMain2.Nodes.Add(tmp)

				Select Case tmp.ImageKey
					Case "Blocked"
						_Count2 += 1
					Case "Granted"
						_Count1 += 1
					Case "ReadOnly"
						_Count3 += 1
				End Select
			Next

		Next

		' An empty dictionary gives a single placeholder child, and all three counts stay at 0.
		If _CombinedPermissions.Count = 0 Then
			Dim NodeChild As New TreeNode(_None)
			NodeChild.ImageKey = "Permission"
			NodeChild.SelectedImageKey = "Permission"

			NodeMain.Nodes.Add(NodeChild)
		End If

		lblUserPermissionGranted.Text = _Count1.ToString
		lblUserPermissionsDenied.Text = _Count2.ToString
		lblUserPermissionsReadOnly.Text = _Count3.ToString

		NodeMain.ExpandAll()

		Return NodeMain
	End Function

	''' <summary>
	''' Rows come from all of the user's roles, grouped by category and permission key, so one key
	''' can appear once per role. Only one node per key is attached, built from the row with the
	''' highest action according to ActionIsHigher.
	''' </summary>
	Private Function LoadUserPermissionsInherited() As TreeNode
		Dim NodeMain As TreeNode
		Dim NodeMain2 As TreeNode
		Dim NodeMain3 As TreeNode = Nothing
		Dim NodeMain4 As TreeNode = Nothing

		Dim PermissionsBO As New SFSPermissionsBO
		Dim CurrentCategory As String = String.Empty
		Dim CurrentPermission As String = String.Empty
		Dim AssignedAction As PermissionAction

		NodeMain = New TreeNode()
		NodeMain.Text = Localization.RetrieveTextValue("SFSTText - Inherited (from Roles)")
		NodeMain.ImageKey = "Permissions"
		NodeMain.SelectedImageKey = "Permissions"

		PermissionsBO.FillAllByUserFromRoles(_CurrentSecurityItem.pkValue)

		If PermissionsBO.MoveFirst Then
			Do
				'New Permission
				If PermissionsBO.pm_Key.Equals(CurrentPermission) = False Then
					If NodeMain4 Is Nothing = False Then
						NodeMain3.Nodes.Add(NodeMain4)
						AddNodeToDictionary(CurrentCategory, CurrentPermission, NodeMain4)
					End If
				End If

				'New category
				If PermissionsBO.pm_Category.Equals(CurrentCategory) = False Then
					NodeMain3 = New TreeNode(GetLocalizationText(PermissionsBO.pm_Category, PermissionsBO.pm_Category))
					NodeMain3.ImageKey = "Permission Category"
					NodeMain3.SelectedImageKey = "Permission Category"
					NodeMain.Nodes.Add(NodeMain3)
					CurrentCategory = PermissionsBO.pm_Category
				End If

				If PermissionsBO.pm_Key.Equals(CurrentPermission) = False Then
					NodeMain4 = CreatePermissionNode(GetLocalizationText(PermissionsBO.pm_Key, PermissionsBO.pm_Key), PermissionsBO, False)
					AssignedAction = CType(PermissionsBO("rp_Action"), PermissionAction)
					CurrentPermission = PermissionsBO.pm_Key

				ElseIf ActionIsHigher(CType(PermissionsBO("rp_Action"), PermissionAction), AssignedAction) Then
					NodeMain4 = CreatePermissionNode(GetLocalizationText(PermissionsBO.pm_Key, PermissionsBO.pm_Key), PermissionsBO, False)
					AssignedAction = CType(PermissionsBO("rp_Action"), PermissionAction)
				End If

			Loop While PermissionsBO.MoveNext

			' The last pending node is never followed by a key change, so it is attached and
			' registered after the loop.
			NodeMain3.Nodes.Add(NodeMain4)
			AddNodeToDictionary(CurrentCategory, CurrentPermission, NodeMain4)
		Else
			NodeMain2 = New TreeNode(_None)
			NodeMain2.ImageKey = "Permission"
			NodeMain2.SelectedImageKey = "Permission"
			NodeMain.Nodes.Add(NodeMain2)
		End If

		Return NodeMain
	End Function

	''' <summary>
	''' Builds the branch of permissions set directly on the user, one node per category. Each
	''' category's children are added, and registered for the combined branch, by
	''' LoadUserPermissionsOverridenChildren.
	''' </summary>
	Private Function LoadUserPermissionsOverriden() As TreeNode
		Dim CategoriesBO As New SFSPermissionsBO
		Dim PermissionsBO As New SFSPermissionsBO
		Dim ParentNode As TreeNode
		Dim NodeMain As New TreeNode

		NodeMain.Text = Localization.RetrieveTextValue("SFSTText - Overridden (on User)")
		NodeMain.ImageKey = "Permissions"
		NodeMain.SelectedImageKey = NodeMain.ImageKey

		CategoriesBO.FillDistinctCategoriesByUser(_CurrentSecurityItem.pkValue)
		PermissionsBO.FillAllByUser(_CurrentSecurityItem.pkValue)

		If CategoriesBO.MoveFirst Then
			Do
				ParentNode = New TreeNode
				ParentNode.Text = GetLocalizationText(CategoriesBO.pm_Category, CategoriesBO.pm_Category)
				ParentNode.ImageKey = "Permission Category"
				ParentNode.SelectedImageKey = ParentNode.ImageKey

				NodeMain.Nodes.Add(ParentNode)

				LoadUserPermissionsOverridenChildren(ParentNode, CategoriesBO.pm_Category, PermissionsBO)
			Loop While CategoriesBO.MoveNext
		Else
			ParentNode = New TreeNode
			ParentNode.Text = _None
			ParentNode.ImageKey = "Permission"
			ParentNode.SelectedImageKey = ParentNode.ImageKey

			NodeMain.Nodes.Add(ParentNode)
		End If

		PermissionsBO.Dispose()

		Return NodeMain
	End Function

	''' <summary>
	''' The call order matters. The dictionary is cleared first, and the inherited and overridden
	''' branches are built before the combined branch, which reads what they registered. Only the
	''' combined branch updates the permission count labels.
	''' </summary>
	Private Sub LoadUserPermissions()
		tvUsersPermissions.BeginUpdate()
		tvUsersPermissions.Nodes.Clear()

		_CombinedPermissions.Clear()

		tvUsersPermissions.Nodes.Add(LoadUserPermissionsInherited())
		tvUsersPermissions.Nodes.Add(LoadUserPermissionsOverriden())
		tvUsersPermissions.Nodes.Add(LoadUserPermissionsCombined())

		ScrollTreeToTop(tvUsersPermissions)
		tvUsersPermissions.EndUpdate()
	End Sub

	''' <summary>
	''' Lists the user's roles by their stored role names. If there are none, a single placeholder
	''' with the "Roles" icon is shown and the count is 0.
	''' </summary>
	Private Sub LoadUserRoles()
		Dim CurrentNode As TreeNode

		tvUsersRoles.Nodes.Clear()
		tvUsersRoles.BeginUpdate()

		Dim RolesBO As New SFSRolesBO
		RolesBO.FillAllByUser(_CurrentSecurityItem.pkValue)

		_Count1 = 0

		If RolesBO.MoveFirst Then
			Do
				CurrentNode = New TreeNode
				CurrentNode.Text = RolesBO.rl_Role
				CurrentNode.ImageKey = "Role"
				CurrentNode.SelectedImageKey = CurrentNode.ImageKey
				_Count1 += 1
				tvUsersRoles.Nodes.Add(CurrentNode)
			Loop While RolesBO.MoveNext
		Else
			CurrentNode = New TreeNode
			CurrentNode.Text = _None
			CurrentNode.ImageKey = "Roles"
			CurrentNode.SelectedImageKey = CurrentNode.ImageKey
			tvUsersRoles.Nodes.Add(CurrentNode)
		End If

		lblUserRolesAssigned.Text = _Count1.ToString
		RolesBO.Dispose()

		ScrollTreeToTop(tvUsersRoles)
		tvUsersRoles.EndUpdate()
	End Sub

	''' <summary>
	''' Parameterless form used by EditUser and FilterUsers after they change _CurrentSecurityItem.
	''' </summary>
	Private Sub LoadTreeView()
		LoadTreeView(False)
	End Sub

#End Region

#End Region

End Class
