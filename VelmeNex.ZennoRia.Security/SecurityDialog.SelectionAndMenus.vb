Imports VelmeNex.ZennoRia.UI

Partial Class SecurityDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    ''' <summary>
    ''' Renders the restriction context preview for the workstation in the combo box and the current
    ''' security item's pkValue. It draws onto a 289 x 124 bitmap through one Graphics object and
    ''' then hands the finished bitmap to picContext. It is rerun from
    ''' cboWorkstation_SelectedIndexChanged, so picking a workstation always redraws the image.
    ''' </summary>
    Private Sub PopulateContextImage()

        'Create the Bitmap
        Dim Map As Bitmap = New Bitmap(289, 124)

        'load the workstation into the graphics
        Dim Workstation As String = cboWorkstation.Text
        ' With no workstation text there is nothing to draw against, so the picture box is cleared
        ' and the method returns before any Graphics object is created.
        If (Workstation Is Nothing) Then
            picContext.Image = Nothing
            Return
        End If

        'get the graphics context from the map
        Using Display As Graphics = Graphics.FromImage(Map)

            'draw in the default background image
            Drawing.DrawInitialImage(Display, True)

            'draw the context into the context image
            Drawing.DrawContext(Display, Workstation, _CurrentSecurityItem.pkValue)

            'draw the grid & labels
            Drawing.DrawGrid(Display)
            ' The order of the calls matters: each call paints over the one before it. The grid
            ' and labels come after the context, so they stay visible on top of it rather than
            ' being covered.
            Drawing.DrawLabels(Display, Font, True)
        End Using

        'finally set the picturebox image
        Drawing.SetImageOnPictureBox(picContext, Map)

    End Sub

    ''' <summary>
    ''' Fills cboWorkstation with each distinct workstation named in RestrictionItems, plus the "*"
    ''' wildcard, in sorted order. It then selects the first entry, which raises
    ''' SelectedIndexChanged and redraws the context image.
    ''' </summary>
    Private Sub PopulateWorkstationCombo()

        'create the workstation collection
        Dim Workstations As New List(Of String)

        'clear out the combobox
        cboWorkstation.Items.Clear()

        'loop through the restriction sets and retrive a distinct collection of workstations
        If (RestrictionItems.MoveFirst()) Then
            ' Continue Do in a Do...Loop While jumps to the loop condition, so MoveNext still runs
            ' for a skipped duplicate. For rows naming A, B, A, the list ends up as A, B. The loop
            ' body runs once for the row MoveFirst lands on, and the loop stops when MoveNext
            ' returns False.
            Do
                If (Workstations.Contains(RestrictionItems.ri_Workstation)) Then Continue Do
                Workstations.Add(RestrictionItems.ri_Workstation)
            Loop While RestrictionItems.MoveNext
        End If

        'make sure the global wildcard is in there
        If (Workstations.Contains("*") = False) Then
            ' The wildcard is added even when no restriction row names it. The list therefore
            ' always has at least one entry, and an empty RestrictionItems still yields a one-item
            ' combo.
            Workstations.Add("*")
        End If

        'sort the workstations
        Workstations.Sort()

        'load up the workstations
        cboWorkstation.Items.AddRange(Workstations.ToArray())

        'select the first workstation in the collection
        If (Workstations.Count > 0) Then
            ' Items.Clear reset the selection to -1, so setting index 0 is a real change. That
            ' change fires cboWorkstation_SelectedIndexChanged and with it PopulateContextImage.
            cboWorkstation.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Finishes form setup that the designer does not cover. It sets minimum pane sizes on the
    ''' splitters, then hides menu and toolstrip items by matching text in their Name outside design
    ''' time, and hides restriction items when _ShowRestrictionSets is False.
    ''' </summary>
    Private Sub PostInitializeComponent()

        'set the min sizes on all splitters
        splRoles.Panel1MinSize = 175
        ' Each splitter keeps at least 175 pixels on both sides, so neither list can be dragged
        ' shut. splMain only guards its right side, at 560 pixels.
        splRoles.Panel2MinSize = 175
        splPermissions.Panel1MinSize = 175
        splPermissions.Panel2MinSize = 175
        splUsers.Panel1MinSize = 175
        splUsers.Panel2MinSize = 175
        splMain.Panel2MinSize = 560

        'get a quick reference to menu items
        Dim Item As ToolStripItem

        ' protect users from doing Bad Things until the End of Time
        ' unless they leave the application in design mode
        If (IsDesignTime = False) Then
            ' These three user delete commands are hidden in every non-design session.
            ' SetEnableStatus still toggles their Enabled flag, but Enabled does not make a hidden
            ' item visible again.
            cmType_UserDelete.Visible = False
            cmUsers_UserDelete.Visible = False
            tsMain_UserDelete.Visible = False
            ' Items are matched by a case-sensitive substring of their Name, not by an exact name.
            ' Any toolstrip item whose name contains "Project" is hidden, so renaming a control
            ' can change whether it shows.
            For Each Item In tsMain.Items
                If (Item.Name.Contains("Project") = True) Then
                    Item.Visible = False
                End If
            Next
            ' This hides every cmType item whose Name contains "Permission", including the add,
            ' copy, copy key, edit and delete commands, even though SetEnableStatus sets their
            ' Enabled state later.
            For Each Item In cmType.Items
                If (Item.Name.Contains("Permission") = True) Then
                    Item.Visible = False
                End If
            Next
            ' The main toolstrip gets the same "Permission" name filter as the context menu, so
            ' permission commands are hidden from both entry points together.
            For Each Item In tsMain.Items
                If (Item.Name.Contains("Permission") = True) Then
                    Item.Visible = False
                End If
            Next
        End If

        ' protect users from accessing restriction sets if we were told to
        If (_ShowRestrictionSets = False) Then
            ' This check is independent of design time. When restriction sets are turned off,
            ' items whose names contain "Restriction" are hidden even in design mode.
            For Each Item In cmType.Items
                If (Item.Name.Contains("Restriction") = True) Then
                    Item.Visible = False
                End If
            Next
            For Each Item In tsMain.Items
                If (Item.Name.Contains("Restriction") = True) Then
                    Item.Visible = False
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Makes the first root node the top visible node. A tree with no nodes is left untouched,
    ''' because indexing Nodes(0) on an empty collection would fail.
    ''' </summary>
    Private Sub ScrollTreeToTop(ByVal Tree As TreeView)

        'only scroll the treeview if it has at least one node
        If (Tree.Nodes.Count > 0) Then
            Tree.TopNode = Tree.Nodes(0)
        End If

    End Sub

#Region " Selection / Visibility Routines "

    ''' <summary>
    ''' Maps the current item's type to the base node of its group, for example a RolesChild to the
    ''' RolesBase node, using _SecurityBaseNodes. That node is selected and expanded. For a type
    ''' outside these cases, such as Preferences, the selection is left unchanged and whatever node
    ''' is already selected gets expanded.
    ''' </summary>
    Private Sub SelectBaseNode()

        'select the appropriate node by security item type
        Select Case _CurrentSecurityItem.ItemType

            Case NodeType.UsersBase, NodeType.UsersChild, NodeType.UsersInvalid
                tvType.SelectedNode = _SecurityBaseNodes(NodeType.UsersBase)
            Case NodeType.RolesBase, NodeType.RolesChild
                tvType.SelectedNode = _SecurityBaseNodes(NodeType.RolesBase)
            Case NodeType.PermissionsBase, NodeType.PermissionsChild, NodeType.PermissionsCategory
                tvType.SelectedNode = _SecurityBaseNodes(NodeType.PermissionsBase)
            Case NodeType.RestrictionsBase, NodeType.RestrictionsChild
                tvType.SelectedNode = _SecurityBaseNodes(NodeType.RestrictionsBase)

        End Select

        'expand the node
        tvType.SelectedNode.Expand()

    End Sub

    ''' <summary>
    ''' Picks the node to show after an add, edit or delete. Without a delete, it searches the whole
    ''' type tree for Item. After a delete, Item is not used at all: the choice rests on
    ''' _CurrentSecurityItem's category or base group.
    ''' </summary>
    Private Sub SelectNode(ByVal Item As SecurityItem, ByVal IsDelete As Boolean)

        If (IsDelete = False) Then

            ' find the Item node and select it
            Try
                ' Each root node is searched in turn, and the True result is not used to stop the
                ' loop. If several nodes match, the last one found in root order ends up selected.
                Dim Node As TreeNode
                For Each Node In tvType.Nodes
                    ' A node whose Tag is not a SecurityItem makes the DirectCast or the ItemType
                    ' read throw inside SelectTreeviewNode. The Catch below absorbs that, so the
                    ' search simply stops and the selection stays where it was.
                    SelectTreeviewNode(Node, Item)
                Next
            Catch ex As Exception
                'For now, we can ignore an error here.
            End Try

        Else

            ' the ItemNode was just deleted
            If (_CurrentSecurityItem.Category IsNot Nothing AndAlso _SecurityCategoryNodes.ContainsKey(_CurrentSecurityItem.Category)) Then
                ' A deleted permission that belonged to a known category lands on that category's
                ' node. Otherwise the selection falls back to the group base node.
                tvType.SelectedNode = _SecurityCategoryNodes(_CurrentSecurityItem.Category)
                tvType.SelectedNode.Expand()
            Else
                SelectBaseNode()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Recursive depth-first search from SearchNode that selects the node whose tagged SecurityItem
    ''' matches Item. It returns True when SearchNode or one of its descendants matched. The type
    ''' must match first; then base types and Preferences match on type alone, categories on
    ''' Category, and child items on pkValue.
    ''' </summary>
    Private Function SelectTreeviewNode(ByVal SearchNode As TreeNode, ByVal Item As SecurityItem) As Boolean

        Dim TreeItem As SecurityItem = DirectCast(SearchNode.Tag, SecurityItem)
        Dim Result As Boolean = False

        'Check if we found it
        If (TreeItem.ItemType = Item.ItemType) Then
            Select Case Item.ItemType

                Case NodeType.UsersBase, NodeType.RolesBase, NodeType.PermissionsBase, NodeType.RestrictionsBase, NodeType.Preferences
                    tvType.SelectedNode = SearchNode
                    Result = True
                Case NodeType.PermissionsCategory
                    ' A category with a different name leaves Result False, so the search carries
                    ' on into this node's children and, back in the caller, its siblings.
                    If (TreeItem.Category.Equals(Item.Category) = False) Then Exit Select
                    tvType.SelectedNode = SearchNode
                    Result = True
                Case NodeType.UsersChild, NodeType.RolesChild, NodeType.PermissionsChild, NodeType.RestrictionsChild
                    ' Two child nodes of the same type but with different pkValue do not match.
                    ' UsersInvalid is not listed in any case, so an item of that type never
                    ' matches by itself, and only its descendants are searched.
                    If (TreeItem.pkValue = Item.pkValue) Then
                        tvType.SelectedNode = SearchNode
                        Result = True
                    End If

            End Select
        End If

        'Clean up
        TreeItem = Nothing

        'Loop through the child collection
        If (Result = False) Then

            ' Children are searched only when this node did not match, and the loop exits on the
            ' first child subtree that reports a match. In a single subtree the first match in
            ' depth-first order wins.
            Dim ChildNode As TreeNode
            For Each ChildNode In SearchNode.Nodes

                'Recurse into this function
                If (SelectTreeviewNode(ChildNode, Item) = True) Then
                    Result = True
                    Exit For
                End If

            Next

        End If

        ' False means neither this node nor anything below it matched, and the caller moves on to
        ' the next sibling.
        Return Result

    End Function

    ''' <summary>
    ''' Sets the Enabled state of every user, role, permission and restriction command on three
    ''' surfaces: the main toolstrip, the type tree's cmType menu and the per-panel menus. It
    ''' derives the states from the current item's type. The collection flags include the child
    ''' type, so Add works on a base node and on its children alike. For example, a RolesChild
    ''' enables role add, copy, edit and delete, while RolesBase enables only add. Preferences
    ''' leaves all of them disabled.
    ''' </summary>
    Private Sub SetEnableStatus()

        'set initial availability variables
        Dim IsSingleUser As Boolean = (_CurrentSecurityItem.ItemType = NodeType.UsersChild)
        Dim IsUserCollection As Boolean = (_CurrentSecurityItem.ItemType = NodeType.UsersBase OrElse _
                                           _CurrentSecurityItem.ItemType = NodeType.UsersChild OrElse _
                                           _CurrentSecurityItem.ItemType = NodeType.UsersInvalid)
        Dim IsInvalidUser As Boolean = (_CurrentSecurityItem.ItemType = NodeType.UsersInvalid)
        Dim IsSingleRole As Boolean = (_CurrentSecurityItem.ItemType = NodeType.RolesChild)
        Dim IsRoleCollection As Boolean = (_CurrentSecurityItem.ItemType = NodeType.RolesBase OrElse _
                                           _CurrentSecurityItem.ItemType = NodeType.RolesChild)
        Dim IsSinglePermission As Boolean = (_CurrentSecurityItem.ItemType = NodeType.PermissionsChild)
        Dim IsPermissionCollection As Boolean = (_CurrentSecurityItem.ItemType = NodeType.PermissionsBase OrElse _
                                                 _CurrentSecurityItem.ItemType = NodeType.PermissionsChild OrElse _
                                                 _CurrentSecurityItem.ItemType = NodeType.PermissionsCategory)
        Dim IsPermissionChild As Boolean = (_CurrentSecurityItem.ItemType = NodeType.PermissionsChild OrElse _
                                            _CurrentSecurityItem.ItemType = NodeType.PermissionsCategory)
        Dim IsSingleRestriction As Boolean = (_CurrentSecurityItem.ItemType = NodeType.RestrictionsChild)
        Dim IsRestrictionCollection As Boolean = (_CurrentSecurityItem.ItemType = NodeType.RestrictionsBase OrElse _
                                                  _CurrentSecurityItem.ItemType = NodeType.RestrictionsChild)

        ' Set the availability of the commands on both menu strips
        ' "cm" = context menu, "tsMain" is the main toolstrip
        tsMain_UsersAdd.Enabled = IsUserCollection
        ' The main toolstrip cannot delete an invalid user, but cmType and cmUsers below accept
        ' one through IsInvalidUser.
        tsMain_UserDelete.Enabled = IsSingleUser
        tsMain_UsersEdit.Enabled = IsSingleUser
        tsMain_UsersFilter.Enabled = IsUserCollection
        tsMain_RolesAdd.Enabled = IsRoleCollection
        tsMain_RolesEdit.Enabled = IsSingleRole
        tsMain_RolesDelete.Enabled = IsSingleRole
        tsMain_PermissionAdd.Enabled = IsPermissionCollection
        tsMain_PermissionEdit.Enabled = IsSinglePermission
        tsMain_PermissionDelete.Enabled = IsSinglePermission
        tsMain_RestrictionAdd.Enabled = IsRestrictionCollection
        tsMain_RestrictionDelete.Enabled = IsSingleRestriction
        tsMain_RestrictionEdit.Enabled = IsSingleRestriction

        ' User Context Menu
        cmType_UserAdd.Enabled = IsUserCollection
        cmType_UserCopy.Enabled = IsSingleUser
        ' Invalid users only get delete on this menu; copy and edit still need a valid single
        ' user.
        cmType_UserDelete.Enabled = IsSingleUser OrElse IsInvalidUser
        cmType_UserEdit.Enabled = IsSingleUser
        cmType_UserFilter.Enabled = IsUserCollection

        ' Role Context Menu
        cmType_RoleAdd.Enabled = IsRoleCollection
        cmType_RoleCopy.Enabled = IsSingleRole
        cmType_RoleEdit.Enabled = IsSingleRole
        cmType_RoleDelete.Enabled = IsSingleRole

        ' Permission Context Menu
        cmType_PermissionAdd.Enabled = IsPermissionCollection
        cmType_PermissionCopy.Enabled = IsSinglePermission
        cmType_PermissionEdit.Enabled = IsSinglePermission
        ' IsPermissionChild is true for a permission or a category. cmType_PermissionDelete_Click
        ' tells the two apart and deletes either the permission or the whole category.
        cmType_PermissionDelete.Enabled = IsPermissionChild
        cmType_PermissionCopyKey.Enabled = IsSinglePermission

        ' Restriction Menu
        cmType_RestrictionAdd.Enabled = IsRestrictionCollection
        cmType_RestrictionCopy.Enabled = IsSingleRestriction
        cmType_RestrictionDelete.Enabled = IsSingleRestriction
        cmType_RestrictionEdit.Enabled = IsSingleRestriction

        ' Set the availability of the commands on Context Menus within the panels.
        ' cm<Panel Name>_<Command> = menu variables
        cmUsers_UserAdd.Enabled = IsUserCollection
        ' Same rule as cmType_UserDelete: both a valid user and an invalid user can be deleted
        ' from the users panel menu.
        cmUsers_UserDelete.Enabled = IsSingleUser OrElse IsInvalidUser
        cmUsers_UserEdit.Enabled = IsSingleUser
        cmUsers_UserCopy.Enabled = IsSingleUser
        cmUsers_UserFilter.Enabled = IsUserCollection

        cmRoles_Add.Enabled = IsRoleCollection
        cmRoles_Copy.Enabled = IsSingleRole
        cmRoles_Delete.Enabled = IsSingleRole
        cmRoles_Edit.Enabled = IsSingleRole

        cmPermissions_Add.Enabled = IsPermissionCollection
        cmPermissions_Copy.Enabled = IsSinglePermission
        ' Unlike cmType_PermissionDelete, the permissions panel menu only deletes single
        ' permissions, never a category.
        cmPermissions_Delete.Enabled = IsSinglePermission
        cmPermissions_Edit.Enabled = IsSinglePermission

        cmRestrictions_Add.Enabled = IsRestrictionCollection
        cmRestrictions_Copy.Enabled = IsSingleRestriction
        cmRestrictions_Delete.Enabled = IsSingleRestriction
        cmRestrictions_Edit.Enabled = IsSingleRestriction

    End Sub

    ''' <summary>
    ''' Shows the right-hand page that fits the current item's type. Base and category nodes share
    ''' pnlList with a localized title and header image. Child nodes first load their related lists
    ''' into a dedicated page, and pages with a splitter then have it centred.
    ''' </summary>
    Private Sub SetRightPaneControls()

        Dim RightPanel As UI.Windows.Forms.PanelManagerPage = Nothing
        Dim RightSplitter As SplitContainer = Nothing

        'set the proper right panel and splitter controls by item type
        Select Case _CurrentSecurityItem.ItemType
            Case NodeType.UsersBase
                RightPanel = pnlList
                gfhDetail.Title = Localization.RetrieveTextValue("SFSTText - All Users")
                gfhDetail.HeaderImage = My.Resources.User_48
            Case NodeType.RolesBase
                RightPanel = pnlList
                gfhDetail.Title = Localization.RetrieveTextValue("SFSTText - All Roles")
                gfhDetail.HeaderImage = My.Resources.Role_48
            Case NodeType.PermissionsBase
                RightPanel = pnlList
                gfhDetail.Title = Localization.RetrieveTextValue("SFSTText - All Permissions")
                gfhDetail.HeaderImage = My.Resources.Permission_48
            Case NodeType.PermissionsCategory
                RightPanel = pnlList
                ' The header reads the localized label, a space, and the localized category name.
                ' When no translation exists, GetLocalizationText returns the raw category name,
                ' which was passed in as its default.
                gfhDetail.Title = Localization.RetrieveTextValue("SFSTLabel - Permission Category:") & " " & GetLocalizationText(_CurrentSecurityItem.Category, _CurrentSecurityItem.Category)
                gfhDetail.HeaderImage = My.Resources.Permission_48
            Case NodeType.RestrictionsBase
                RightPanel = pnlList
                gfhDetail.Title = Localization.RetrieveTextValue("SFSTText - All Restriction Sets")
                gfhDetail.HeaderImage = My.Resources.Restriction_48
            Case NodeType.UsersChild
                RightPanel = pnlUser
                RightSplitter = splUsers
                ' The related lists are filled before the page is activated, so it appears already
                ' populated.
                LoadUserPermissions()
                LoadUserRoles()
            Case NodeType.UsersInvalid
                ' The invalid user and preferences pages have no splitter, so RightSplitter stays
                ' Nothing and no distance is set for them.
                RightPanel = pnlInvalidUser
            Case NodeType.RolesChild
                RightPanel = pnlRole
                RightSplitter = splRoles
                LoadRolePermissions()
                LoadRoleUsers()
            Case NodeType.PermissionsChild
                RightPanel = pnlPermission
                RightSplitter = splPermissions
                LoadPermissionRoles()
                LoadPermissionUsers()
            Case NodeType.Preferences
                RightPanel = pnlPreferences
            Case NodeType.RestrictionsChild
                RightPanel = pnlRestriction
                RightSplitter = splRestrictions
                LoadRestrictionRoles()
                LoadRestrictionUsers()
        End Select

        ' A type without a case leaves both variables Nothing, so the current page and splitter
        ' stay as they were.
        If (RightPanel IsNot Nothing) Then pmRightPanels.SetActivePage(RightPanel)
        ' Convert.ToInt32 rounds halves to the even integer. A width of 700 gives 350, 701 gives
        ' 350.5 and rounds to 350, and 703 gives 351.5 and rounds to 352.
        If (RightSplitter IsNot Nothing) Then RightSplitter.SplitterDistance = Convert.ToInt32(RightSplitter.Width / 2)

    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)

        'run the standard behavior, then call our helper function
        'to launch the help system for the security dialog.
        MyBase.OnHelpRequested(hevent)
        ' This runs even when a HelpRequested handler has set Handled, so F1 on this form always
        ' opens the security overview topic.
        SecurityBasics.RequestSecurityHelp(Me, SecurityHelpTopics.Overview)

    End Sub

#End Region

#Region " Shared Routines "

    ''' <summary>
    ''' Used to retrieve the localized text (labels within a UI, etc).
    ''' </summary>
    ''' <param name="baseKey">The text key to search for</param>
    ''' <param name="defaultValue">The default value to return if a match is not found</param>
    Public Shared Function GetLocalizationText(ByVal baseKey As String, ByVal defaultValue As String) As String

        ' The default is set before the Try, so any failure inside returns it unchanged.
        Dim result As String = defaultValue
        Try
            ' The lookup key is LOCALIZATION_DESCRIPTION_PREFIX followed by baseKey. At design
            ' time the lookup still runs, but its result is thrown away and the default is
            ' returned, so designers see the literal default text.
            Dim tempText As String = Localization.RetrieveTextValue(LOCALIZATION_DESCRIPTION_PREFIX & baseKey, defaultValue)
            result = If(IsDesignTime = True, defaultValue, tempText)
        Catch ex As System.Exception
            result = defaultValue
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Used to retrieve the localized description (tooltips, etc).
    ''' </summary>
    ''' <param name="baseKey">The text key to search for</param>
    ''' <param name="defaultValue">The default value to return if a match is not found</param>
    Public Shared Function GetLocalizationDescription(ByVal baseKey As String, ByVal defaultValue As String) As String

        Dim result As String = defaultValue
        Try
            ' Built like GetLocalizationText with the same prefix, plus
            ' LOCALIZATION_DESCRIPTION_MODIFIER as a suffix. The same baseKey therefore reaches a
            ' separate description entry, and the same design-time and failure fallbacks apply.
            Dim tempText As String = Localization.RetrieveTextValue(LOCALIZATION_DESCRIPTION_PREFIX & baseKey & LOCALIZATION_DESCRIPTION_MODIFIER, defaultValue)
            result = If(IsDesignTime = True, defaultValue, tempText)
        Catch ex As System.Exception
            result = defaultValue
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Rewrites runs of CRLF pairs. With Shorten True, "A\r\n\r\nB" becomes "A\r\nB", a single
    ''' newline. With Shorten False it becomes "A / B" on one line. A lone \n or \r is not matched
    ''' and stays as it is, and Regex.Replace throws on a Nothing Input.
    ''' </summary>
    Public Shared Function RemoveLineBreaks(ByVal Input As String, ByVal Shorten As Boolean) As String

        ' The + makes a whole run of consecutive CRLFs count as one match, so one replacement
        ' covers blank lines as well.
        Dim cLINE_BREAK_PATTERN As String = "(\r\n)+"

        If (Shorten = True) Then
            Return System.Text.RegularExpressions.Regex.Replace(Input, cLINE_BREAK_PATTERN, vbNewLine)
        Else
            Return System.Text.RegularExpressions.Regex.Replace(Input, cLINE_BREAK_PATTERN, " / ")
        End If

    End Function

    Public Shared Sub SetImagesOnList(ByVal List As ImageList)

        ' Clearing first leaves one image per key when the same ImageList is set up again. Nodes
        ' and list items look these images up by the string keys added here, so a renamed key
        ' stops their icon from showing.
        List.Images.Clear()
        List.Images.Add("User", My.Resources.User_16)
        List.Images.Add("Users", My.Resources.Users_16)
        List.Images.Add("User Inactive", My.Resources.UserRestricted_16)
        List.Images.Add("User Bad", My.Resources.UserBad_16)
        List.Images.Add("Preferences", My.Resources.Preferences_16)
        List.Images.Add("Role", My.Resources.Role_16)
        List.Images.Add("Roles", My.Resources.Roles_16)
        List.Images.Add("Permission", My.Resources.Permission_16)
        List.Images.Add("Permission Category", My.Resources.PermissionCategory_16)
        List.Images.Add("Permissions", My.Resources.Permissions_16)
        List.Images.Add("Restriction", My.Resources.Restriction_16)
        List.Images.Add("Restrictions", My.Resources.Restrictions_16)
        List.Images.Add("Granted", My.Resources.Granted_16)
        List.Images.Add("Blocked", My.Resources.Blocked_16)
        List.Images.Add("ReadOnly", My.Resources.ReadOnly_16)
        List.Images.Add("User Admin", My.Resources.User_Admin_16)

    End Sub

#End Region

#Region " Event Handlers "

    Private Sub cboWorkstation_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cboWorkstation.SelectedIndexChanged

        ' The new workstation changes the context drawn, so the preview is rebuilt from scratch.
        PopulateContextImage()

    End Sub

    Private Sub cmdPermUsersCollapse_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdPermUsersCollapse.Click

        ' Collapses the tree of users shown on the permission page.
        CollapseTree(tvPermissionsUsers)

    End Sub

    Private Sub cmdPermUsersExpand_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdPermUsersExpand.Click

        ExpandTree(tvPermissionsUsers)

    End Sub

    Private Sub cmdPrefsCancel_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdPrefsCancel.Click

        ' Discards the edits to every preferences row. The buttons then return to their idle
        ' state, where only Edit is available.
        Preferences.Undo(Business.BusinessUndoType.AllRows)

        'Configure the buttons.  Undo only functions if we are currently
        'in edit.
        cmdPrefsEdit.Enabled = True
        ' Save and Cancel are only meaningful while an edit is open, so they are disabled until
        ' Edit is pressed again.
        cmdPrefsSave.Enabled = False
        cmdPrefsCancel.Enabled = False

    End Sub

    Private Sub cmdPrefsEdit_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdPrefsEdit.Click

        'edit the preferences
        Preferences.Edit()

        'Configure the buttons.  Either a save or cancel will
        'require the object to go into detectable mode.
        cmdPrefsEdit.Enabled = False
        ' While an edit is open, Edit stays disabled so it cannot start a second edit, and Save
        ' and Cancel become the only ways out.
        cmdPrefsSave.Enabled = True
        cmdPrefsCancel.Enabled = True

    End Sub

    Private Sub cmdPrefsSave_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdPrefsSave.Click

        'save the preferences
        If (Preferences.Save() = Data.SaveUndoResult.Success) Then

            'Configure the buttons.
            cmdPrefsEdit.Enabled = True
            ' The buttons reset only on a successful save. Any other SaveUndoResult leaves the
            ' edit open, so the user can retry the save or cancel.
            cmdPrefsSave.Enabled = False
            cmdPrefsCancel.Enabled = False

            ' Outside design time, the stored security preferences are reloaded so the new
            ' settings take effect, and a configuration-change audit event is raised.
            If (IsDesignTime = False) Then

                'reload the preferences
                BusinessObjects.SFSPreferencesBO.RetrieveSecurityPreferences()

                'Add the audit event to the audit log
                SecurityBasics.OnSecurityAuditEvent(New SecurityAuditEventArgs( _
                    SecurityAuditAction.SecurityConfigurationChange, _
                    "Global security settings were modified.", _
                    0, _
                    String.Empty))

            End If

        End If

    End Sub

    Private Sub cmdRolePermsCollapse_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdRolePermsCollapse.Click

        ' Collapses the permissions tree on the role page.
        CollapseTree(tvRolesPermissions)

    End Sub

    Private Sub cmdRolePermsExpand_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdRolePermsExpand.Click

        ExpandTree(tvRolesPermissions)

    End Sub

    Private Sub cmdUserPermsCollapse_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdUserPermsCollapse.Click

        CollapseTree(tvUsersPermissions)

    End Sub

    Private Sub cmdUserPermsExpand_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdUserPermsExpand.Click

        ' Expands the permissions tree on the user page.
        ExpandTree(tvUsersPermissions)

    End Sub

    Private Sub cmPermissions_Add_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmPermissions_Add.Click

        ' The panel menu commands call the same routines as the matching cmType and toolstrip
        ' commands, so all entry points act alike.
        AddPermission()

    End Sub

    Private Sub cmPermissions_Copy_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmPermissions_Copy.Click

        CopyPermission()

    End Sub

    Private Sub cmPermissions_CopyKey_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmPermissions_CopyKey.Click

        ' This copies the permission key through the same routine that cmType_PermissionCopyKey
        ' uses.
        CopyPermissionKey()

    End Sub

    Private Sub cmPermissions_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmPermissions_Delete.Click

        DeletePermission()

    End Sub

    Private Sub cmPermissions_Edit_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmPermissions_Edit.Click

        EditPermission()

    End Sub

    Private Sub cmRestrictions_Add_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmRestrictions_Add.Click

        AddRestriction()

    End Sub

    Private Sub cmRestrictions_Copy_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmRestrictions_Copy.Click

        CopyRestriction()

    End Sub

    Private Sub cmRestrictions_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmRestrictions_Delete.Click

        DeleteRestriction()

    End Sub

    Private Sub cmRestrictions_Edit_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmRestrictions_Edit.Click

        EditRestriction()

    End Sub

    Private Sub cmRoles_Add_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmRoles_Add.Click

        AddRole()

    End Sub

    Private Sub cmRoles_Copy_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmRoles_Copy.Click

        CopyRole()

    End Sub

    Private Sub cmRoles_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmRoles_Delete.Click

        DeleteRole()

    End Sub

    Private Sub cmRoles_Edit_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmRoles_Edit.Click

        EditRole()

    End Sub

    Private Sub cmType_PermissionAdd_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_PermissionAdd.Click

        AddPermission()

    End Sub

    Private Sub cmType_PermissionCopy_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_PermissionCopy.Click

        CopyPermission()

    End Sub

    Private Sub cmType_PermissionCopyKey_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_PermissionCopyKey.Click

        CopyPermissionKey()

    End Sub

    Private Sub cmType_PermissionDelete_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_PermissionDelete.Click

        ' The type tree menu serves both a permission and a category, so the item type decides
        ' which delete runs. Any other type does nothing, which fits SetEnableStatus enabling this
        ' item only for those two types.
        If (_CurrentSecurityItem.ItemType = NodeType.PermissionsChild) Then
            DeletePermission()
        ElseIf (_CurrentSecurityItem.ItemType = NodeType.PermissionsCategory) Then
            DeletePermissionCategory()
        End If

    End Sub

    Private Sub cmType_PermissionEdit_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_PermissionEdit.Click

        EditPermission()

    End Sub

    Private Sub cmType_RestrictionAdd_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_RestrictionAdd.Click

        AddRestriction()

    End Sub

    Private Sub cmType_RestrictionCopy_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_RestrictionCopy.Click

        CopyRestriction()

    End Sub

    Private Sub cmType_RestrictionDelete_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_RestrictionDelete.Click

        ' Restriction commands on the type tree go to the same routines as the panel menu
        ' restriction commands.
        DeleteRestriction()

    End Sub

    Private Sub cmType_RestrictionEdit_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_RestrictionEdit.Click

        EditRestriction()

    End Sub

    Private Sub cmType_RoleAdd_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_RoleAdd.Click

        AddRole()

    End Sub

    Private Sub cmType_RoleCopy_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_RoleCopy.Click

        CopyRole()

    End Sub

    Private Sub cmType_RoleDelete_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_RoleDelete.Click

        DeleteRole()

    End Sub

    Private Sub cmType_RoleEdit_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_RoleEdit.Click

        EditRole()

    End Sub

    Private Sub cmType_UserAdd_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_UserAdd.Click

        ' Adds a user, exactly as cmUsers_UserAdd does.
        AddUser()

    End Sub

    Private Sub cmType_UserCopy_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_UserCopy.Click

        CopyUser()

    End Sub

    Private Sub cmType_UserDelete_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
        Handles cmType_UserDelete.Click

        ' This runs only when the item is visible, which PostInitializeComponent allows just in
        ' design time.
        DeleteUser()

    End Sub

    Private Sub cmType_UserEdit_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmType_UserEdit.Click

        EditUser()

    End Sub

    Private Sub cmType_UserFilter_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmType_UserFilter.Click

        'sync the toggle buttons
        tsMain_UsersFilter.Checked = cmType_UserFilter.Checked
        ' The clicked item's Checked state is copied to the toolstrip button, and from there to
        ' the panel menu, so all three filter toggles agree before FilterUsers runs.
        cmUsers_UserFilter.Checked = tsMain_UsersFilter.Checked
        FilterUsers()

    End Sub

    Private Sub cmUsers_UserAdd_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmUsers_UserAdd.Click

        AddUser()

    End Sub

    Private Sub cmUsers_UserCopy_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmUsers_UserCopy.Click

        CopyUser()

    End Sub

    Private Sub cmUsers_UserDelete_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmUsers_UserDelete.Click

        DeleteUser()

    End Sub

    Private Sub cmUsers_UserEdit_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmUsers_UserEdit.Click

        EditUser()

    End Sub

    Private Sub cmUsers_UserFilter_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmUsers_UserFilter.Click

        'sync the toggle buttons
        tsMain_UsersFilter.Checked = cmUsers_UserFilter.Checked
        ' This mirrors cmType_UserFilter_Click with the source reversed: the panel menu's state is
        ' spread to the other two toggles before the list is filtered.
        cmType_UserFilter.Checked = tsMain_UsersFilter.Checked
        FilterUsers()

    End Sub

    Private Sub grpRestriction_Resize(ByVal sender As Object, ByVal e As EventArgs) _
        Handles grpRestriction.Resize

        'center the context image on the screen
        Dim NewLeft As Integer = Convert.ToInt32((grpRestriction.Width - picContext.Width) / 2)
        ' All three controls share one left edge, found by centring picContext. For a group 400
        ' wide, (400 - 289) / 2 = 55.5, which Convert.ToInt32 rounds to the even 56.
        picContext.Left = NewLeft
        cboWorkstation.Left = NewLeft
        Label7.Left = NewLeft

    End Sub

    Private Sub lvDetail_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) _
        Handles lvDetail.DoubleClick

        'edit the item associated with the currently selected (double-clicked) node
        Select Case _CurrentSecurityItem.ItemType

            ' Double-click edits users and roles from a base or child node. Invalid users,
            ' restrictions and preferences have no case here, so double-clicking them does
            ' nothing.
            Case NodeType.UsersBase, NodeType.UsersChild
                EditUser()
            Case NodeType.RolesBase, NodeType.RolesChild
                EditRole()
            Case NodeType.PermissionsBase, NodeType.PermissionsChild, NodeType.PermissionsCategory
                ' Users Should NOT edit the permissions names in the database directly, should use
                ' the "Manage Permissions..." option from the main menu.
                If (IsDesignTime = True) Then
                    EditPermission()
                End If

        End Select

    End Sub

#End Region

End Class
