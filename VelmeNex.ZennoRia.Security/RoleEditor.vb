' Edits one security role and its permission assignments for a project, showing permissions as a
' three-level checkbox tree (root, category, permission) built from the permissions business
' object. Checking or unchecking a permission leaf adds or deletes a row in RolesXPermissionsBO.
' The action, restriction and audit controls write their values back to the row found by seeking
' on the permission key. The constructor picks add, edit or copy mode before the form loads; Load
' builds the tree and applies the existing rows to node states and icons. The flags _FormLoaded,
' _IsSaving, _IsClearing and _IsSettingActionStatus stop write-backs while controls are being
' filled by code.
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.ComponentModel
Imports VelmeNex.ZennoRia.Data

Public Class RoleEditor

#Region "Properites and Attributes"

	' Misc

	Private _ActionSource As DataTable
	''' <summary>
	''' Built from the same enum as _ActionSource but without the ReadOnly row; PopulateActionCombo
	''' uses it for permissions flagged pm_DontAllowReadOnly.
	''' </summary>
	Private _ActionSourceNoReadOnly As DataTable
	''' <summary>
	''' Set only on the first Activated, after Load has finished, so the tree and control setup done
	''' during Load does not trigger the handlers that add, delete or write rows.
	''' </summary>
	Private _FormLoaded As Boolean = False
	''' <summary>
	''' True while ClearActionControls resets the controls, so SetActionStatus and the restriction
	''' handler ignore the change events this raises.
	''' </summary>
	Private _IsClearing As Boolean = False
	Private _IsCopy As Boolean = False
	''' <summary>
	''' Set around Save and Undo so that control events fired meanwhile do not write to the rows.
	''' </summary>
	Private _IsSaving As Boolean = False
	''' <summary>
	''' True while SetActionStatus loads the controls from a row; SaveData and the action combo
	''' handler return early so loading values does not write them back.
	''' </summary>
	Private _IsSettingActionStatus As Boolean = False
	Private _LastSelectedNode As TreeNode
	''' <summary>
	''' Maps each permission key to its leaf node; CreatePermissionChildrenNodes fills it and
	''' SetPermissions reads it. Dictionary.Add throws if a key is added twice.
	''' </summary>
	Private _PermissionsNodes As New Dictionary(Of Integer, TreeNode)
	Private _ProjectPK As Integer
	''' <summary>
	''' Shared by every instance; when set, cmdSave_Click calls it first and abandons the save if it
	''' returns False.
	''' </summary>
	Public Shared Property ValidateCallback As ValidateHandler

	Public ReadOnly Property IsDesignTime() As Boolean
		Get
			' True whenever the constructor received a project key greater than zero.
			Return _ProjectPK > 0
		End Get
	End Property

	Public ReadOnly Property RolePK() As Integer
		Get
			Return RolesBO.rl_pk
		End Get
	End Property

	''' <summary>
	''' Selects which control's value SaveData copies into the permission row.
	''' </summary>
	Private Enum SetDataPiece
		Action = 0
		AuditApp = 1
		AuditData = 2
		Restriction = 3
	End Enum

	Public Delegate Function ValidateHandler(roles As BusinessObjects.SFSRolesBO, rolesXPermissions As BusinessObjects.SFSRolesXPermissionsBO, permissions As BusinessObjects.SFSPermissionsBO, restrictions As BusinessObjects.SFSRestrictionItemsBO) As Boolean

	''' <summary>
	''' StateImageIndex values of the tree's checkboxes; Intermediate marks a parent with only some
	''' children checked.
	''' </summary>
	Const Unchecked As Integer = 0
	Const Checked As Integer = 1
	Const Intermediate As Integer = 2

#End Region

	''' <summary>
	''' Not a copy: RolePK &lt; 1 opens a new role, otherwise RolePK is edited.
	''' </summary>
	Public Sub New(ProjectPK As Integer, RolePK As Integer)
		Me.New(ProjectPK, RolePK, -1, False)
	End Sub


	''' <summary>
	''' In copy mode with ExistingRolePK &lt; 1, a new role gets RolePK's settings and permission
	''' rows. With ExistingRolePK &gt;= 1, that role is loaded, its current rows are deleted and
	''' RolePK's rows are copied in. Without copy, RolePK &lt; 1 means add and anything else means
	''' edit.
	''' </summary>
	Public Sub New(ProjectPK As Integer, RolePK As Integer, ExistingRolePK As Integer, IsCopy As Boolean)

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Override the default setting if security is forcing the current user registry settings
		If SecurityBasics.ForceCurrentUserOnRegistrySettings Then
			RegistryRepositoryKey = "HKEY_CURRENT_USER\Software\VelmeNex\Security\Editor\RoleEditor"
		End If

		' Add any initialization after the InitializeComponent() call.
		_ProjectPK = ProjectPK

		' Set up to add/edit
		If IsCopy Then

			' Only the copy path sets this. It makes the RolesXPermissionsBO ParentFormLoading handler
			' skip its fill, which would otherwise replace the copied permission rows.
			_IsCopy = IsCopy

			' The copy target decides the branch here; RolePK is always the role copied from.
			If ExistingRolePK < 1 Then
				' New Role
				RolesBO.Add()
				CopyRoleDetails(RolePK, False)
			Else
				' Existing Role
				RolesBO.FillByPrimaryKey(ExistingRolePK)
				' The target's rows are loaded here so CopyRoleDetails can delete them, because
				' the ParentFormLoading fill is skipped in copy mode.
				RolesXPermissionsBO.FillAllByRole(RolesBO.rl_pk)
				CopyRoleDetails(RolePK, True)
				RolesBO.Edit()
			End If


		ElseIf RolePK < 1 Then
			' New Role
			RolesBO.Add()
			RolesBO.rl_sproj_pk = _ProjectPK
		Else
			' Existing Role
			RolesBO.FillByPrimaryKey(RolePK)
			RolesBO.Edit()
		End If

		SecurityDialog.SetImagesOnList(imgListMain)

		' Build datasource for action combo
		_ActionSource = Tools.Common.BuildDataTableFromEnum(GetType(PermissionAction), SortOrder.Ascending)
		' A second table is built rather than shared, so removing the ReadOnly row leaves
		' _ActionSource intact.
		_ActionSourceNoReadOnly = Tools.Common.BuildDataTableFromEnum(GetType(PermissionAction), SortOrder.Ascending)
		For Each row As DataRow In _ActionSourceNoReadOnly.Rows
			If CInt(row("Value")) = PermissionAction.ReadOnly Then
				' Exit For right after Remove keeps the loop from enumerating the Rows collection
				' after it has changed.
				_ActionSourceNoReadOnly.Rows.Remove(row)
				Exit For
			End If
		Next

	End Sub


#Region "Class Methods"

	''' <summary>
	''' Called when a leaf is checked. New rows start as Granted, and the new row stays current, so
	''' the NodeStateChanged handler reads its rp_Action for the icon.
	''' </summary>
	Private Sub AddRolesXPermissions(ItemPk As Integer)

		RolesXPermissionsBO.NewRow()
		RolesXPermissionsBO.rp_rl_pk = RolesBO.rl_pk
		RolesXPermissionsBO.rp_pm_pk = ItemPk
		RolesXPermissionsBO.rp_Action = PermissionAction.Granted

	End Sub


	''' <summary>
	''' Disables the detail panel and resets every control; the flag brackets the resets so their
	''' change events are ignored.
	''' </summary>
	Private Sub ClearActionControls()
		_IsClearing = True
		pnlPermissionInfo.Enabled = False
		cboWorkstation.Items.Clear()
		cboRestriction.SelectedValue = CInt(0)
		cboAction.SelectedIndex = 0
		chkPermAuditApp.Checked = False
		chkPermAuditData.Checked = False
		picContext.Image = Nothing
		_IsClearing = False
	End Sub

       ''' <summary>
       ''' With DeleteCurrentRecords, every row now in RolesXPermissionsBO is deleted first.
       ''' ShowDeletedRows is switched on only for that loop. The source role's audit flags and
       ''' project are then copied, and one new row is appended for each of its permission rows.
       ''' </summary>
       Private Sub CopyRoleDetails(RolePK As Integer, DeleteCurrentRecords As Boolean)

		If DeleteCurrentRecords Then
			RolesXPermissionsBO.ShowDeletedRows = True
			If RolesXPermissionsBO.MoveFirst Then
				Do
					RolesXPermissionsBO.DeleteCurrentRow(True)
				Loop While RolesXPermissionsBO.MoveNext
			End If
			RolesXPermissionsBO.ShowDeletedRows = False
		End If


		Using CopyFromRole As New BusinessObjects.SFSRolesBO

			CopyFromRole.FillByPrimaryKey(RolePK)
			RolesBO.rl_AlwaysAuditApp = CopyFromRole.rl_AlwaysAuditApp
			RolesBO.rl_AlwaysAuditData = CopyFromRole.rl_AlwaysAuditData
			RolesBO.rl_sproj_pk = CopyFromRole.rl_sproj_pk

		End Using

		Using RolesPermissions As New BusinessObjects.SFSRolesXPermissionsBO

			RolesPermissions.FillByParentPrimaryKey(RolePK)

			If RolesPermissions.MoveFirst Then

				Do

					RolesXPermissionsBO.NewRow()
					RolesXPermissionsBO.rp_Action = RolesPermissions.rp_Action
					RolesXPermissionsBO.rp_AlwaysAuditApp = RolesPermissions.rp_AlwaysAuditApp
					RolesXPermissionsBO.rp_AlwaysAuditData = RolesPermissions.rp_AlwaysAuditData
					RolesXPermissionsBO.rp_pm_pk = RolesPermissions.rp_pm_pk
					RolesXPermissionsBO.rp_Restriction = RolesPermissions.rp_Restriction

				Loop While RolesPermissions.MoveNext

			End If

		End Using


	End Sub

	''' <summary>
	''' Adds one node per distinct category of the project and fills each with its permission leaves
	''' at once, so the tree is complete before SetPermissions runs.
	''' </summary>
	Private Sub CreatePermissionCategoryNodes(ByVal ParentNode As TreeNode)

		Dim CategoryNode As TreeNode

		Dim Permission As New BusinessObjects.SFSPermissionsBO

		Permission.FillDistinctCategories(_ProjectPK)

		If Permission.MoveFirst Then

			Do

				CategoryNode = New TreeNode
				CategoryNode.Text = SecurityDialog.GetLocalizationText(Permission.pm_Category, Permission.pm_Category)
				CategoryNode.ImageKey = "Permission Category"
				CategoryNode.SelectedImageKey = CategoryNode.ImageKey
				' Tag 0 marks a node that is not a permission; only leaves carry a permission key.
				CategoryNode.Tag = 0
				CategoryNode.StateImageIndex = Unchecked
				ParentNode.Nodes.Add(CategoryNode)

				CreatePermissionChildrenNodes(CategoryNode, Permission.pm_Category)

			Loop While Permission.MoveNext

		End If

		Permission.Dispose()

	End Sub

	Private Sub CreatePermissionChildrenNodes(ByVal ParentNode As TreeNode, Category As String)


		Dim Permission As New BusinessObjects.SFSPermissionsBO
		Dim CategoryChildNode As TreeNode

		Permission.FillByCategory(Category, _ProjectPK)

		If Permission.MoveFirst Then

			Do

				CategoryChildNode = New TreeNode
				CategoryChildNode.Text = SecurityDialog.GetLocalizationText(Permission.pm_Key, Permission.pm_Key)
				CategoryChildNode.ToolTipText = SecurityDialog.GetLocalizationDescription(Permission.pm_Key, Permission.pm_Description)
				' The permission key kept here is what SaveData, PopulateActionCombo and the
				' NodeStateChanged handler seek with.
				CategoryChildNode.Tag = Permission.pm_pk
				CategoryChildNode.StateImageIndex = Unchecked
				CategoryChildNode.ImageKey = "Permission"
				CategoryChildNode.SelectedImageKey = CategoryChildNode.ImageKey
				ParentNode.Nodes.Add(CategoryChildNode)

				_PermissionsNodes.Add(Permission.pm_pk, CategoryChildNode)

			Loop While Permission.MoveNext

		End If

		Permission.Dispose()

	End Sub

	Private Sub DeleteRolesXPermissons(ItemPk As Integer)

		If RolesXPermissionsBO.Seek("rp_rl_pk=" & RolesBO.rl_pk.ToString & " AND rp_pm_pk=" & ItemPk.ToString) Then
			RolesXPermissionsBO.DeleteCurrentRow()
		End If

	End Sub

	''' <summary>
	''' Returns the key of the first checked leaf under the node, searching depth-first, or 0 if
	''' none. Unchecked parents are skipped without descending. Example: a category in Intermediate
	''' state with leaves pk 5 (unchecked) and pk 9 (checked) returns 9.
	''' </summary>
	Private Function FindTopSelectedPK(ByVal SearchNode As TreeNode) As Integer

		Dim TopCategory As Integer = 0

		If SearchNode.Level = 2 Then

			If SearchNode.StateImageIndex = Checked Then
				TopCategory = CInt(SearchNode.Tag)
			End If

		ElseIf SearchNode.Level = 0 OrElse SearchNode.Level = 1 Then

			If SearchNode.StateImageIndex <> Unchecked Then

				For Each Node As TreeNode In SearchNode.Nodes

					TopCategory = FindTopSelectedPK(Node)

					If TopCategory > 0 Then Exit For

				Next

			End If

		End If

		Return TopCategory

	End Function

	Private Sub LoadPermissions()

		Dim RootNode As TreeNode

		tvPermissions.BeginUpdate()
		tvPermissions.Nodes.Clear()

		RootNode = New TreeNode(Localization.RetrieveTextValue("SFSTText - Permissions"))
		RootNode.ImageKey = "Permissions"
		RootNode.SelectedImageKey = RootNode.ImageKey
		RootNode.Tag = 0
		RootNode.StateImageIndex = Unchecked

		tvPermissions.Nodes.Add(RootNode)

		CreatePermissionCategoryNodes(RootNode)

		' Nodes(0) is the root just added; no children means the project has no permissions, so
		' the tree is disabled with a message.
		If tvPermissions.Nodes(0).Nodes.Count = 0 Then

			RootNode.Text = Localization.RetrieveTextValue("SFST_MSG - PermissionDoesNotExist")
			tvPermissions.Enabled = False

		Else

			' Runs during Load while _FormLoaded is still False, so NodeStateChanged ignores state
			' changes made here and no rows are added for existing permissions.
			SetPermissions()
			RootNode.Expand()

		End If

		tvPermissions.EndUpdate()

	End Sub

	Private Sub localizeControls()

		tabRoleInfo.Text = Localization.RetrieveTextValue("SFSTText - Role Information")
		tabPermissions.Text = Localization.RetrieveTextValue("SFSTText - Permissions")


	End Sub

	''' <summary>
	''' Clearing DataSource first lets the table be swapped. A leaf whose permission disallows
	''' read-only gets the reduced table; categories, the root and keys not found get the full one.
	''' </summary>
	Private Sub PopulateActionCombo()

		cboAction.DataSource = Nothing
		cboAction.DisplayMember = String.Empty

		If tvPermissions.SelectedNode.Level = 2 Then

			If PermissionsBO.SeekToPrimaryKey(tvPermissions.SelectedNode.Tag) Then

				If PermissionsBO.pm_DontAllowReadOnly Then
					cboAction.DataSource = _ActionSourceNoReadOnly
				Else
					cboAction.DataSource = _ActionSource
				End If

			Else
				cboAction.DataSource = _ActionSource
			End If

		Else
			cboAction.DataSource = _ActionSource
		End If

		cboAction.DisplayMember = "Description"


	End Sub

	''' <summary>
	''' Draws a 289x124 preview from the action and restriction of whatever row RolesXPermissionsBO
	''' is positioned on, so callers seek or save to the right row first.
	''' </summary>
	Private Sub PopulateContextImage()

		Dim image As Bitmap = New Bitmap(289, 124)
		Dim Context As String = cboWorkstation.Text

		If Context Is Nothing Then

			picContext.Image = Nothing

		Else
			Using g As Graphics = Graphics.FromImage(image)
				Drawing.DrawInitialImage(g, RolesXPermissionsBO.rp_Action)
				Drawing.DrawContext(g, Context, RolesXPermissionsBO.rp_Restriction)
				Drawing.DrawGrid(g)
				Drawing.DrawLabels(g, Font)
			End Using
			Drawing.SetImageOnPictureBox(picContext, image)

		End If

	End Sub

	''' <summary>
	''' Lists each distinct workstation of the loaded restriction items once, adds "*" if absent,
	''' sorts, and selects the first. Example: items B, A, B give *, A, B.
	''' </summary>
	Private Sub PopulateWorkStationCombo()

		Dim Workstations As New List(Of String)

		cboWorkstation.Items.Clear()

		If RestrictionItems.MoveFirst Then
			Do
				If Not Workstations.Contains(RestrictionItems.ri_Workstation) Then
					Workstations.Add(RestrictionItems.ri_Workstation)
				End If
			Loop While RestrictionItems.MoveNext
		End If

		If Not Workstations.Contains("*") Then
			Workstations.Add("*")
		End If

    Workstations.Sort()
		cboWorkstation.Items.AddRange(Workstations.ToArray)

		If Workstations.Count > 0 Then
			cboWorkstation.SelectedIndex = 0
		End If

	End Sub

	''' <summary>
	''' Writes one control's value to the row of a checked leaf. On the root or a category it
	''' recurses into every child, so one change applies to all checked leaves below it. Unchecked
	''' leaves are left alone.
	''' </summary>
	Private Sub SaveData(ByVal Node As TreeNode, ByVal SetPiece As SetDataPiece)

		If Not _IsSettingActionStatus Then

			If Node.Level = 2 Then

				If Node.StateImageIndex = Checked Then

					' The row is found by permission key alone; the writes below go to whichever
					' row this positions on.
					RolesXPermissionsBO.Seek("rp_pm_pk=" & Node.Tag.ToString)


					Select Case SetPiece

						Case SetDataPiece.Action

							PermissionsBO.SeekToPrimaryKey(Node.Tag)

							' Example: a permission that disallows read-only with ReadOnly chosen
							' is stored as Blocked instead.
							If PermissionsBO.pm_DontAllowReadOnly AndAlso CInt(cboAction.SelectedValue) = PermissionAction.ReadOnly Then
								RolesXPermissionsBO.rp_Action = PermissionAction.Blocked
							Else
								RolesXPermissionsBO.rp_Action = CInt(cboAction.SelectedValue)
							End If

							SetNodeIcon(Node, RolesXPermissionsBO.rp_Action)

							' The recursion visits many leaves, but only the selected node's
							' preview is on screen.
							If Node Is tvPermissions.SelectedNode Then
								PopulateContextImage()
							End If

						Case SetDataPiece.AuditApp

							RolesXPermissionsBO.rp_AlwaysAuditApp = chkPermAuditApp.Checked

						Case SetDataPiece.AuditData

							RolesXPermissionsBO.rp_AlwaysAuditData = chkPermAuditData.Checked

						Case SetDataPiece.Restriction

							RolesXPermissionsBO.rp_Restriction = CInt(cboRestriction.SelectedValue)
					End Select
				End If

			Else
				For Each childNode As TreeNode In Node.Nodes
					SaveData(childNode, SetPiece)
				Next
			End If

		End If

	End Sub

	''' <summary>
	''' Loads the detail controls from the row of the top checked leaf under the selection. The
	''' combo's data source is rebuilt before its value is set, and the flag stays set until the
	''' preview is redrawn.
	''' </summary>
	Private Sub SetActionStatus()

		If Not _IsSaving AndAlso _FormLoaded AndAlso Not _IsClearing Then

			_IsSettingActionStatus = True
			PopulateActionCombo()
			pnlPermissionInfo.Enabled = True

			' For a category, the first checked leaf's row stands for the whole group.
			Dim CategoryKey As Integer = FindTopSelectedPK(tvPermissions.SelectedNode)

			' Make sure that we have a valid Key and that it is positioned to a valid record.
			RolesXPermissionsBO.Seek("rp_pm_pk=" & CategoryKey.ToString)

			cboAction.SelectedValue = RolesXPermissionsBO.rp_Action
			cboRestriction.SelectedValue = CInt(RolesXPermissionsBO.rp_Restriction)
			chkPermAuditApp.Checked = RolesXPermissionsBO.rp_AlwaysAuditApp
			chkPermAuditData.Checked = RolesXPermissionsBO.rp_AlwaysAuditData

			PopulateContextImage()
			_IsSettingActionStatus = False

		End If

	End Sub

	''' <summary>
	''' Only leaves get action icons; an unchecked leaf shows the plain icon whatever Action is, and
	''' an action outside the three cases leaves the icon unchanged.
	''' </summary>
	Private Sub SetNodeIcon(Node As TreeNode, Action As PermissionAction)

		If Node IsNot Nothing Then

			If Node.Level = 2 Then

				If Node.StateImageIndex = Unchecked Then

					Node.ImageKey = "Permission"
					Node.SelectedImageKey = "Permission"

				Else

					Select Case Action

						Case PermissionAction.Blocked
							Node.ImageKey = "Blocked"
							Node.SelectedImageKey = "Blocked"

						Case PermissionAction.Granted
							Node.ImageKey = "Granted"
							Node.SelectedImageKey = "Granted"

						Case PermissionAction.ReadOnly
							Node.ImageKey = "ReadOnly"
							Node.SelectedImageKey = "ReadOnly"

					End Select

				End If

			End If

		End If

	End Sub


	''' <summary>
	''' Rows whose permission key has no node in the tree are skipped.
	''' </summary>
	Private Sub SetPermissions()

		Dim PermNode As TreeNode = Nothing
		If RolesXPermissionsBO.MoveFirst() Then

			Do
				If _PermissionsNodes.TryGetValue(RolesXPermissionsBO.rp_pm_pk, PermNode) Then
					tvPermissions.SetNodeState(PermNode, True)
					SetNodeIcon(PermNode, RolesXPermissionsBO.rp_Action)
				End If
			Loop While RolesXPermissionsBO.MoveNext

		End If

	End Sub

#End Region

#Region "Events"

	''' <summary>
	''' Reloading after saving shows the stored value, such as Blocked when ReadOnly was refused.
	''' </summary>
	Private Sub cboAction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAction.SelectedIndexChanged

		If Not _IsSaving AndAlso _FormLoaded AndAlso Not _IsSettingActionStatus Then
			SaveData(tvPermissions.SelectedNode, SetDataPiece.Action)
			SetActionStatus()
		End If

	End Sub

	Private Sub cboRestriction_ListPopulating(e As ListPopulatingEventArgs) Handles cboRestriction.ListPopulating

		' The restriction list is queried for this project only.
		e.Parameters(0).Value = _ProjectPK

	End Sub

	Private Sub cboRestriction_ParentFormLoading() Handles cboRestriction.ParentFormLoading

		cboRestriction.TopMostItem.TopMostDescription = Localization.RetrieveTextValue("SFSTText - None")

	End Sub

	''' <summary>
	''' Saves the new restriction, reloads its items for the row now current, and rebuilds the
	''' workstation list and preview from them.
	''' </summary>
	Private Sub cboRestriction_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboRestriction.SelectedValueChanged

		If _FormLoaded AndAlso Not _IsClearing Then
			SaveData(tvPermissions.SelectedNode, SetDataPiece.Restriction)
			RestrictionItems.FillByParentPrimaryKey(RolesXPermissionsBO.rp_Restriction)
			PopulateWorkStationCombo()
			PopulateContextImage()
		End If

	End Sub

	Private Sub cboWorkStation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboWorkstation.SelectedIndexChanged

		PopulateContextImage()

	End Sub

	''' <summary>
	''' Neither audit handler has its own guard; SaveData's _IsSettingActionStatus check stops
	''' write-backs while SetActionStatus fills the boxes.
	''' </summary>
	Private Sub chkPermAuditApp_CheckedChanged(sender As Object, e As EventArgs) Handles chkPermAuditApp.CheckedChanged
		SaveData(tvPermissions.SelectedNode, SetDataPiece.AuditApp)

	End Sub

	Private Sub chkPermAuditData_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkPermAuditData.CheckedChanged

		SaveData(tvPermissions.SelectedNode, SetDataPiece.AuditData)

	End Sub

	''' <summary>
	''' The dialog closes only when Undo succeeds; otherwise the form stays open with _IsSaving
	''' cleared.
	''' </summary>
	Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
		_IsSaving = True
		If Undo() = SaveUndoResult.Success Then
			DialogResult = System.Windows.Forms.DialogResult.Cancel
		End If
		_IsSaving = False
	End Sub

	Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

		' Validation runs before _IsSaving is set; a False result leaves the form open and
		' unsaved.
		If Not ValidateCallback Is Nothing AndAlso Not ValidateCallback.Invoke(RolesBO, RolesXPermissionsBO, PermissionsBO, RestrictionItems) Then
			Exit Sub
		End If

		_IsSaving = True
		If Save() = SaveUndoResult.Success Then
			DialogResult = System.Windows.Forms.DialogResult.OK
		End If
		_IsSaving = False
	End Sub

	Private Sub PermissionsBO_ParentFormLoading() Handles PermissionsBO.ParentFormLoading

		' The permission list is read in every mode: the rows a copy builds are in RolesXPermissionsBO.
		PermissionsBO.FillAll(_ProjectPK)

	End Sub

	Private Sub RoleEditor_Activated(sender As Object, e As EventArgs) Handles Me.Activated
		' Activated fires each time the form regains focus; the flag limits this to the first
		' time.
		If Not _FormLoaded Then
			txtRole.Focus()
			_FormLoaded = True
		End If

	End Sub

	Private Sub RoleEditor_Load(sender As Object, e As EventArgs) Handles Me.Load

		With ghMain
			' The title shows add or edit mode followed by the role name.
			If EditingState = BusinessEditingState.AddNew Then
				.Title = Localization.RetrieveTextValue("SFSTText - RoleAdd")
			Else
				.Title = Localization.RetrieveTextValue("SFSTText - RoleEdit")
			End If
			.Title &= " - " & RolesBO.rl_Role
			.DetailText = Localization.RetrieveTextValue("SFSTText - RoleDetailText")
		End With

		If Not SecurityDialog.ShowRestrictionSets Then
			grpRestriction.Enabled = False
		End If

		' The tree is built before the detail controls are refreshed, since SetActionStatus reads
		' the selected node.
		LoadPermissions()
		SetActionStatus()

		' Localize all controls on the form.
		localizeControls()

	End Sub

	Private Sub RolesXPermissionsBO_ParentFormLoading() Handles RolesXPermissionsBO.ParentFormLoading
		If Not _IsCopy Then
			RolesXPermissionsBO.FillAllByRole(RolesBO.rl_pk)
		End If

	End Sub

	Private Sub tabPermissions_Enter(sender As Object, e As EventArgs) Handles tabPermissions.Enter

		' Selecting the root raises AfterSelect, which fills or clears the detail panel.
		If tvPermissions.SelectedNode Is Nothing AndAlso tvPermissions.Nodes.Count > 0 Then
			tvPermissions.SelectedNode = tvPermissions.Nodes(0)
		End If

	End Sub

	Private Sub tvPermissions_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvPermissions.AfterSelect

		' Checked or partly checked nodes load their row's values; unchecked nodes clear and
		' disable the panel.
		If tvPermissions.SelectedNode IsNot Nothing AndAlso (e.Node.StateImageIndex = Checked OrElse e.Node.StateImageIndex = Intermediate) Then
			SetActionStatus()
		Else
			ClearActionControls()
		End If

	End Sub

       Private Sub tvPermissions_MouseDown(sender As Object, e As MouseEventArgs) Handles tvPermissions.MouseDown

           ' Selects the node under the pointer on mouse down, even for a checkbox click, so
           ' handlers reading SelectedNode act on the clicked node.
           _LastSelectedNode = tvPermissions.GetNodeAt(e.Location)

           If _LastSelectedNode IsNot Nothing Then
               tvPermissions.SelectedNode = _LastSelectedNode
           End If

       End Sub

	Private Sub tvPermissions_NodeStateChanged(sender As Object, e As TreeNodeEventArgs) Handles tvPermissions.NodeStateChanged

		' Only leaves change rows, and only after load: unchecking deletes this role's row for the
		' permission, checking adds a Granted row. Intermediate changes nothing.
		If _FormLoaded AndAlso e.Node.Level = 2 Then

			Select Case e.Node.StateImageIndex

				Case Unchecked
					DeleteRolesXPermissons(CInt(e.Node.Tag))
					SetNodeIcon(e.Node, PermissionAction.Granted)

				Case Checked
					AddRolesXPermissions(CInt(e.Node.Tag))
					SetNodeIcon(e.Node, RolesXPermissionsBO.rp_Action)

			End Select
		End If

	End Sub

	Private Sub tvPermissions_NodeStateChangingDone(sender As Object, e As EventArgs) Handles tvPermissions.NodeStateChangingDone

		If tvPermissions.SelectedNode.StateImageIndex = Unchecked Then
			ClearActionControls()
		Else

			' With no permission rows left there is nothing to seek, so the panel is not
			' refreshed.
			If RolesXPermissionsBO.Count > 0 Then
				SetActionStatus()
			End If

		End If

	End Sub

       ''' <summary>
       ''' The base handler runs first, then the roles help topic is requested.
       ''' </summary>
       Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)
		MyBase.OnHelpRequested(hevent)

		' Call the Security Help Parent Form
		SecurityBasics.RequestSecurityHelp(Me, SecurityHelpTopics.Roles)

	End Sub

#End Region


End Class
