' Event handlers for the security editor dialog, which pairs a tree of security object kinds with
' a right-hand detail pane and list. Each tree node carries a SecurityItem in its Tag. Selecting a
' node copies that item into the shared _CurrentSecurityItem, and every later handler branches on
' it: row formatting, list selection, double-click editing and enable status. The business objects
' are filled for the project held in _ProjectPK when the parent form loads, and the detail pane
' reads the current record after navigating to the item's primary key. Toolbar clicks forward to
' Add, Edit and Delete methods that share the same current item.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.Tools
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Partial Public Class SecurityDialog
    Inherits StandardForm

#Region " Constants "

#End Region

#Region " Properties/Events "

#End Region

#Region " SecurityItem Class "

    ' ****************************************************************************************
    ' NodeType
    ' ********************************************
    ''' <summary>
    ''' Enumeration of security object types that can be selected.
    ''' </summary>
    ''' <remarks>Used to determine the security object selected in the TreeView.</remarks>
    ' ****************************************************************************************
    Private Enum NodeType
        ''' <summary>
        ''' Each value is set explicitly rather than by position, so the members can be reordered
        ''' without changing their numbers. UsersInvalid is listed with the user kinds but carries
        ''' 8, after Preferences.
        ''' </summary>
        UsersBase = 0
        UsersChild = 1
        ''' <summary>
        ''' Assigned in lvDetail_SelectedIndexChanged when the selected list row shows the "User
        ''' Bad" image. The AfterSelect and double-click handlers have no case for it.
        ''' </summary>
        UsersInvalid = 8
        RolesBase = 2
        RolesChild = 3
        PermissionsBase = 4
        PermissionsChild = 5
        ''' <summary>
        ''' Treated like PermissionsBase when rows are formatted and when the list selection
        ''' changes. The item's Category is carried through those transitions.
        ''' </summary>
        PermissionsCategory = 6
        Preferences = 7
        RestrictionsBase = 9
        RestrictionsChild = 10
    End Enum

    ' ****************************************************************************************
    ' SecurityItem Class 
    ' *******************************************************
    ''' <summary>
    ''' Object used to encapsulate the data for a security item. This class is used merely
    ''' as a container for the data.
    ''' </summary>
    ''' <remarks>Typically, this data is the primary key value and the item type.</remarks>
    ' ****************************************************************************************
    Private Structure SecurityItem

        ''' <summary>
        ''' The handlers choose their branch by this field. A default SecurityItem has 0 here, which
        ''' is UsersBase.
        ''' </summary>
        Public ItemType As NodeType
        ''' <summary>
        ''' Holds the record's primary key for child items. It is 0 for the base items built when
        ''' the list selection is cleared.
        ''' </summary>
        Public pkValue As Integer
        ''' <summary>
        ''' Only the permissions transitions in lvDetail_SelectedIndexChanged pass this on. The
        ''' two-argument constructor leaves it Nothing.
        ''' </summary>
        Public Category As String

        ''' <summary>
        ''' Me.New() first zero-initialises every field of the structure, which the language
        ''' requires before the fields are assigned in a structure constructor.
        ''' </summary>
        Public Sub New(ByVal SecurityType As NodeType, ByVal ItemPK As Integer, ByVal ItemCategory As String)
            Me.New()
            Me.ItemType = SecurityType
            Me.pkValue = ItemPK
            Me.Category = ItemCategory
        End Sub

        ''' <summary>
        ''' Builds an item with no category by passing Nothing to the three-argument constructor.
        ''' </summary>
        Public Sub New(ByVal SecurityType As NodeType, ByVal ItemPK As Integer)
            Me.New(SecurityType, ItemPK, Nothing)
        End Sub

    End Structure

#End Region

#Region " SelectControl Enumeration "

    ' ****************************************************************************************
    ' SelectControl Enumeration
    ' **************************************************
    Private Enum SelectedControl
        lvDetail
        tvType
    End Enum

#End Region

#Region " ShowProjectPropertiesDeleg "

    ' ****************************************************************************************
    ' ShowProjectPropertiesDeleg
    ' ********************************************
    ''' <summary>
    ''' Encapsulates the method used to show the project properties dialog.
    ''' </summary>
    ''' <param name="ProjectPK">The SFS_tProjects primary key value for the project to show
    ''' the properties of.</param>
    ''' <remarks>This method should exist in an application that is using the security
    ''' editor. It is used to show the project properties from within the security
    ''' editor.</remarks>
    ' ****************************************************************************************
    Public Delegate Sub ShowProjectPropertiesDeleg(ByVal ProjectPK As Integer)

#End Region

#Region " CreatePermissionEditor "

    ' ****************************************************************************************
    ' CreatePermissionEditor
    ' ********************************************
    ''' <summary>
    ''' Encapsulates the method used to create the Add/Edit permission dialog.
    ''' </summary>
    ' ****************************************************************************************
    Public Delegate Function CreatePermissionEditor(ByVal ProjectPK As Integer, ByVal ItemPK As Integer, ByVal Category As String, ByVal IsCopy As Boolean) As IPermissionForm

#End Region

#Region " IPermissionForm Interface "

    ' ****************************************************************************************
    ' IPermissionForm Interface
    ' **********************************************
    ''' <summary>
    ''' Required interface to be implemented by the form being used as the Add/Edit
    ''' permission dialog.
    ''' </summary>
    ''' <remarks>The methods and properties defined in this interface must be members of
    ''' the form.</remarks>
    ' ****************************************************************************************
    Public Interface IPermissionForm

        ''' <summary>
        ''' The business object property that must be implemented by the Add/Edit permission form.
        ''' </summary>
        ''' <value>SFSPermissionBO</value>
        ''' <returns>SFSPermissionBO</returns>
        ReadOnly Property PermissionsBO() As BusinessObjects.SFSPermissionsBO

    End Interface

#End Region

#Region " Form Events "

    ' ****************************************************************************************
    ' Form_Load
    ' ***********************************
    Private Sub SecurityDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
           Handles MyBase.Load

        ' The tree must be built before Nodes(1) is indexed, because that index needs at least two
        ' root nodes. Setting SelectedNode raises tvType_AfterSelect, which replaces
        ' _CurrentSecurityItem with that node's Tag. UsersBase is in place only until that handler
        ' runs.
        LoadTreeView()
        _CurrentSecurityItem.ItemType = NodeType.UsersBase
        tvType.SelectedNode = tvType.Nodes(1)

        ' Set the controls to the proper culture.
        LocalizeControls()

        ' Writes an audit entry of kind ApplicationOpened each time the dialog loads. The
        ' remaining arguments are 0 and an empty string.
        SecurityBasics.OnSecurityAuditEvent(New SecurityAuditEventArgs(SecurityAuditAction.ApplicationOpened,
                                                                          "Security editor was accessed.", 0, String.Empty))

    End Sub

#End Region

#Region " Business Object Events "

    ' ****************************************************************************************
    ' SecurityProjects_ParentFormLoading
    ' *************************************************
    Private Sub SecurityProjects_ParentFormLoading() _
            Handles SecurityProjects.ParentFormLoading

        ' SecurityProjects is filled only at design time, while Users below is filled only outside
        ' it. The two checks are opposite.
        If (IsDesignTime) Then
            SecurityProjects.FillByPrimaryKey(_ProjectPK)
        End If

    End Sub

    ' ****************************************************************************************
    ' PermissionsBO_ParentFormLoading
    ' *************************************************
    Private Sub PermissionsBO_ParentFormLoading() _
            Handles Permissions.ParentFormLoading

        ' Permissions, Preferences and Roles are filled for the whole project on every load, with
        ' no design-time check.
        Permissions.FillAll(_ProjectPK)

    End Sub

    ' ****************************************************************************************
    ' Preferences_ParentFormLoading
    ' *************************************************
    Private Sub Preferences_ParentFormLoading() _
            Handles Preferences.ParentFormLoading

        Preferences.FillAll(_ProjectPK)

    End Sub

    ' ****************************************************************************************
    ' RolesBO_ParentFormLoading
    ' ********************************************
    Private Sub RolesBO_ParentFormLoading() _
           Handles Roles.ParentFormLoading

        Roles.FillAll(_ProjectPK)

    End Sub

    ' ****************************************************************************************
    ' UsersBO_ParentFormLoading
    ' ********************************************
    Private Sub UsersBO_ParentFormLoading() _
           Handles Users.ParentFormLoading

        If (Not IsDesignTime) Then
            Users.FillAll(_ProjectPK)
        End If

    End Sub

#End Region

#Region " TreeView Events "

    ' ****************************************************************************************
    ' tvType_AfterSelect
    ' **************************************
    Private Sub tvType_AfterSelect(sender As Object, e As TreeViewEventArgs) _
            Handles tvType.AfterSelect

        ' SecurityItem is a structure, so this assignment takes an independent copy of the node's
        ' item rather than a reference to it.
        Dim SavedSecurityItem As SecurityItem
        ' Starts empty, so a DeniedActions value not handled by the Select below shows a blank
        ' denied message.
        Dim sMessage As String = String.Empty

        ' CType of a Tag that is Nothing yields a default SecurityItem (UsersBase, pk 0). A Tag of
        ' another type throws InvalidCastException.
        SavedSecurityItem = CType(e.Node.Tag, SecurityItem)
        _CurrentSecurityItem = CType(e.Node.Tag, SecurityItem)

        ' _CurrentSecurityItem is set before the right pane is rebuilt, so code run during the
        ' rebuild sees the new kind.
        SetRightPaneControls()

        ' Restores the copy, so any change to _CurrentSecurityItem made while the pane was rebuilt
        ' is discarded. For example, lvDetail_SelectedIndexChanged resetting it to a base item
        ' with pk 0 would be undone here.
        _CurrentSecurityItem = SavedSecurityItem

        ' Only the child kinds load detail here. RolesBase and PermissionsBase do nothing, and all
        ' remaining kinds fall through without a match.
        Select Case _CurrentSecurityItem.ItemType
            Case NodeType.UsersChild
                ' Each child branch first moves the business object to the item's key. The Count
                ' check skips filling the detail grid when the object holds no rows.
                Users.NavigateToPrimaryKey(_CurrentSecurityItem.pkValue)
                If (Users.Count() > 0) Then
                    grpUser.Title = Users.us_FullName
                    ' BeginUpdate and EndUpdate bracket the item assignments, so the grid is
                    ' updated once rather than per value.
                    tdwUser.BeginUpdate()
                    tdwUser.Items("UserName").Value = Users.us_Username
                    ' The grid shows "active", so it displays the negation of us_IsInactive.
                    tdwUser.Items("Active").Value = GetYesNo(Not Users.us_IsInactive)
                    tdwUser.Items("Administrator").Value = GetYesNo(Users.us_IsAdministrator)
                    tdwUser.Items("Auditing").Value = GetAuditString(Users.us_AlwaysAuditApp, Users.us_AlwaysAuditData)
                    tdwUser.Items("WindowsAuth").Value = GetYesNo(Users.us_UseWindowsAuth)
                    tdwUser.EndUpdate()
                End If

            Case NodeType.RolesChild
                Roles.NavigateToPrimaryKey(_CurrentSecurityItem.pkValue)
                If Roles.Count() > 0 Then
                    grpRole.Title = GetLocalizationText(Roles.rl_Role, Roles.rl_Role)
                    tdwRole.BeginUpdate()
                    ' A description that is empty or only whitespace shows "---" instead of a
                    ' localized text.
                    If String.IsNullOrEmpty(Roles.rl_Description.Trim()) Then
                        tdwRole.Items("Description").Value = "---"
                    Else
                        ' The localized description is flattened to one line before it is placed
                        ' in a single grid cell.
                        tdwRole.Items("Description").Value = RemoveLineBreaks(GetLocalizationDescription(Roles.rl_Role, Roles.rl_Description), False)
                    End If
                    tdwRole.Items("Auditing").Value = GetAuditString(Roles.rl_AlwaysAuditApp, Roles.rl_AlwaysAuditData)
                    tdwRole.EndUpdate()
                End If

            Case NodeType.PermissionsChild
                Permissions.NavigateToPrimaryKey(_CurrentSecurityItem.pkValue)
                If Permissions.Count() > 0 Then
                    grpPermissions.Title = GetLocalizationText(Permissions.pm_Key, Permissions.pm_Key)
                    tdwPermission.BeginUpdate()
                    ' The blocked action's enum value is shown through its display text rather
                    ' than its raw name.
                    tdwPermission.Items("DeniedAction").Value = Common.GetEnumDisplayValue(Permissions.pm_BlockedAction)
                    ' For Message and MessageKey, only a zero-length value counts as unset, so a
                    ' value of " " is shown as a custom message. For example, Message with ""
                    ' gives DefaultBlockedMsg followed by _Default. Replacement trims first: "  *
                    ' " gives "* - " followed by the localized "Replacement character" text, and a
                    ' blank value falls back to BlockedReplacementCharacter.
                    Select Case Permissions.pm_BlockedAction
                        Case DeniedActions.Message
                            If Permissions.pm_BlockedMsgOrKey.Length = 0 Then
                                sMessage = SecurityBasics.DefaultBlockedMsg & _Default
                            Else
                                sMessage = Permissions.pm_BlockedMsgOrKey
                            End If
                        Case DeniedActions.MessageKey
                            If Permissions.pm_BlockedMsgOrKey.Length = 0 Then
                                sMessage = SecurityBasics.DefaultBlockedMsgKey & _Default
                            Else
                                sMessage = Permissions.pm_BlockedMsgOrKey
                            End If
                        Case DeniedActions.None
                            sMessage = _None
                        Case DeniedActions.Replacement
                            If Permissions.pm_BlockedMsgOrKey.Trim.Length > 0 Then
                                sMessage = Permissions.pm_BlockedMsgOrKey.Trim & " - " & UI.Localization.RetrieveTextValue("SFSTText - Replacement character")
                            Else
                                sMessage = SecurityBasics.BlockedReplacementCharacter & " - " & UI.Localization.RetrieveTextValue("SFSTText - Replacement character")
                            End If
                    End Select
                    tdwPermission.Items("DeniedMessage").Value = sMessage
                    ' The permission description is shown as stored, without the localization
                    ' lookup the list rows apply to it.
                    tdwPermission.Items("Description").Value = RemoveLineBreaks(Permissions.pm_Description, False)
                    tdwPermission.Items("Auditing").Value = GetAuditString(Permissions.pm_AlwaysAuditApp, Permissions.pm_AlwaysAuditData)
                    tdwPermission.EndUpdate()
                End If

            Case NodeType.RestrictionsChild
                ' Restrictions use SeekToPrimaryKey and have no Count check before rs_Name is
                ' read. The restriction's items are then loaded by this key before the combo and
                ' context image are populated.
                Restrictions.SeekToPrimaryKey(_CurrentSecurityItem.pkValue)
                grpRestriction.Title = Restrictions.rs_Name

                ' Get the restriction items.
                RestrictionItems.FillByParentPrimaryKey(_CurrentSecurityItem.pkValue)

                ' Populate the combo box.
                PopulateWorkstationCombo()

                ' Populate the context image.
                PopulateContextImage()

            ' Base nodes need no detail fill here. Their content appears in lvDetail and is
            ' formatted by lvDetail_RowPopulating.
            Case NodeType.RolesBase

            Case NodeType.PermissionsBase

        End Select

        ' When the list is visible, lvDetail_Format handles it. Otherwise the enable state is
        ' recomputed here and the status text is cleared.
        If lvDetail.Visible Then
            lvDetail_Format()
        Else
            SetEnableStatus()
            ssLabel.Text = ""
        End If

    End Sub

    ' The following event handler is used to select the tvType node being right clicked. This would normally
    '  be done by default, but the NodeRightClick event is not firing for some reason.
    ' ****************************************************************************************
    ' tvType_MouseDown
    ' **************************************
    Private Sub tvType_MouseDown(sender As Object, e As MouseEventArgs) _
            Handles tvType.MouseDown

        Dim tnSelected As TreeNode

        ' GetNodeAt returns Nothing over empty space, and the selection is then left as it was.
        ' Assigning SelectedNode raises tvType_AfterSelect, so the current item follows the
        ' clicked node.
        If e.Button = MouseButtons.Right Then
            tnSelected = tvType.GetNodeAt(e.Location)
            If tnSelected IsNot Nothing Then
                tvType.SelectedNode = tnSelected
            End If
        End If

    End Sub

    ' ****************************************************************************************
    ' tvType_NodeMouseDoubleClick
    ' ********************************************
    Private Sub tvType_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) _
            Handles tvType.NodeMouseDoubleClick

        ' The branch uses _CurrentSecurityItem, already set by the click's selection, rather than
        ' e.Node. RolesBase and PermissionsBase are listed but do nothing. Permissions open for
        ' editing only at design time.
        If tvType.GetNodeAt(e.Location) IsNot Nothing Then
            Select Case _CurrentSecurityItem.ItemType
                Case NodeType.RolesBase
                Case NodeType.PermissionsBase
                Case NodeType.PermissionsChild
                    If IsDesignTime Then
                        EditPermission()
                    End If
                Case NodeType.RolesChild
                    EditRole()
                Case NodeType.UsersChild
                    EditUser()
                Case NodeType.RestrictionsChild
                    EditRestriction()
            End Select
        End If

    End Sub

#End Region

#Region " ListView Events "

    ' ****************************************************************************************
    ' lvDetail_RowPopulating
    ' **********************************************
    Private Sub lvDetail_RowPopulating(ByVal e As RowPopulatingEventArgs) _
           Handles lvDetail.RowPopulating

        ' Rows are formatted by the kind of the selected tree node. Each branch casts
        ' e.BusinessObject to that kind's business object type, so the list must hold rows of that
        ' type.
        Select Case _CurrentSecurityItem.ItemType
            Case NodeType.PermissionsBase, NodeType.PermissionsCategory
                e.ImageKey = "Permission"
                ' Columns 1 to 3 receive the localized key, category and one-line description.
                ' Column 0 is not touched.
                e.Values.ItemByColumnIndex(1).DisplayValue = GetLocalizationText(CType(e.BusinessObject, BusinessObjects.SFSPermissionsBO).pm_Key, CType(e.BusinessObject, BusinessObjects.SFSPermissionsBO).pm_Key)
                e.Values.ItemByColumnIndex(2).DisplayValue = GetLocalizationText(CType(e.BusinessObject, BusinessObjects.SFSPermissionsBO).pm_Category, CType(e.BusinessObject, BusinessObjects.SFSPermissionsBO).pm_Category)
                e.Values.ItemByColumnIndex(3).DisplayValue = RemoveLineBreaks(GetLocalizationDescription(CType(e.BusinessObject, BusinessObjects.SFSPermissionsBO).pm_Key,
                                                   CType(e.BusinessObject, BusinessObjects.SFSPermissionsBO).pm_Description), False)

            Case NodeType.RolesBase
                e.ImageKey = "Role"
                e.Values.ItemByColumnIndex(1).DisplayValue = GetLocalizationText(CType(e.BusinessObject, BusinessObjects.SFSRolesBO).rl_Role,
                                                   CType(e.BusinessObject, BusinessObjects.SFSRolesBO).rl_Role)
                e.Values.ItemByColumnIndex(2).DisplayValue = GetLocalizationDescription(CType(e.BusinessObject, BusinessObjects.SFSRolesBO).rl_Role,
                                                   CType(e.BusinessObject, BusinessObjects.SFSRolesBO).rl_Description)

            ' An invalid row gets "User Bad" regardless of its flags. Otherwise inactive takes
            ' precedence over administrator, so an inactive administrator shows "User Inactive".
            Case NodeType.UsersBase
                With CType(e.BusinessObject, BusinessObjects.SFSUsersBO)
                    If .IsDataValid Then
                        If .us_IsInactive Then
                            e.ImageKey = "User Inactive"
                        ElseIf .us_IsAdministrator Then
                            e.ImageKey = "User Admin"
                        Else
                            e.ImageKey = "User"
                        End If
                    Else
                        e.ImageKey = "User Bad"
                    End If
                End With

            ' Restriction rows get only an image key. Their values are left as populated.
            Case NodeType.RestrictionsBase
                e.ImageKey = "Restriction"

        End Select

    End Sub

    ' ****************************************************************************************
    ' lvDetail_SelectedIndexChanged
    ' ***********************************************
    Private Sub lvDetail_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
           Handles lvDetail.SelectedIndexChanged

        ' With a row selected, the current item becomes a child item whose key is the row's Tag
        ' converted by CInt. A user row showing "User Bad" becomes UsersInvalid instead of
        ' UsersChild. Permissions keep the current Category. Kinds not listed, such as
        ' restrictions, leave the current item unchanged.
        If lvDetail.SelectedItems.Count > 0 Then
            Select Case _CurrentSecurityItem.ItemType
                Case NodeType.UsersBase, NodeType.UsersChild
                    If lvDetail.SelectedItems(0).ImageKey.Equals("User Bad") Then
                        _CurrentSecurityItem = New SecurityItem(NodeType.UsersInvalid, CInt(lvDetail.SelectedItems(0).Tag))
                    Else
                        _CurrentSecurityItem = New SecurityItem(NodeType.UsersChild, CInt(lvDetail.SelectedItems(0).Tag))
                    End If
                Case NodeType.RolesBase, NodeType.RolesChild
                    _CurrentSecurityItem = New SecurityItem(NodeType.RolesChild, CInt(lvDetail.SelectedItems(0).Tag))
                Case NodeType.PermissionsBase, NodeType.PermissionsChild, NodeType.PermissionsCategory
                    _CurrentSecurityItem = New SecurityItem(NodeType.PermissionsChild, CInt(lvDetail.SelectedItems(0).Tag), _CurrentSecurityItem.Category)
            End Select
        Else
            ' Set the base node.
            Select Case _CurrentSecurityItem.ItemType
                ' With nothing selected, the item reverts to its base kind with key 0. Permissions
                ' keep their Category so the category context survives.
                Case NodeType.UsersBase, NodeType.UsersChild
                    _CurrentSecurityItem = New SecurityItem(NodeType.UsersBase, 0)
                Case NodeType.RolesBase, NodeType.RolesChild
                    _CurrentSecurityItem = New SecurityItem(NodeType.RolesBase, 0)
                Case NodeType.PermissionsBase, NodeType.PermissionsChild, NodeType.PermissionsCategory
                    _CurrentSecurityItem = New SecurityItem(NodeType.PermissionsBase, 0, _CurrentSecurityItem.Category)
            End Select
        End If

        ' Runs after both branches, so the enable state always reflects the item just chosen.
        SetEnableStatus()

    End Sub

#End Region

#Region " Menu Strip - File Menu - Related Code "

    ' ****************************************************************************************
    ' tsMain_Exit_Click
    ' ***********************************
    Private Sub tsMain_Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_Exit.Click

        ' The dialog closes only when the confirmation returns Yes. DialogResult is set to OK
        ' before Close, so the caller sees OK for this path.
        If MessageForm.ShowMessageByKey("SFSM_ConfirmExit") = MessageFunctionType.Yes Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

#End Region

#Region " Toolbar - Permission - Related Code "

    ' ****************************************************************************************
    ' tsMain_PermissionAdd_Click
    ' **************************************
    Private Sub tsMain_PermissionAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_PermissionAdd.Click

        ' The toolbar handlers only forward to the shared Add, Edit and Delete methods, which act
        ' on _CurrentSecurityItem.
        AddPermission()

    End Sub

    ' ****************************************************************************************
    ' tsMain_PermissionDelete_Click
    ' **************************************
    Private Sub tsMain_PermissionDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_PermissionDelete.Click

        DeletePermission()

    End Sub

    ' ****************************************************************************************
    ' tsMain_PermissionEdit_Click
    ' *************************************
    Private Sub tsMain_PermissionEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_PermissionEdit.Click

        ' Unlike a double-click on a permission node, this path calls EditPermission without an
        ' IsDesignTime check.
        EditPermission()

    End Sub

#End Region

#Region " Toolbar - Project - Related Code "

    ' ****************************************************************************************
    ' tsMain_ProjectProperties_Click
    ' ******************************************
    Private Sub tsMain_ProjectProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_ProjectProperties.Click

        ' The delegate is optional. When the hosting application supplied none, the button does
        ' nothing.
        If _ProjectProperties IsNot Nothing Then
            _ProjectProperties.Invoke(_ProjectPK)
        End If

    End Sub

#End Region

#Region " Toolbar - Restriction - Related Code "

    ' ****************************************************************************************
    ' tsMain_RestrictionAdd_Click
    ' **************************************
    Private Sub tsMain_RestrictionAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_RestrictionAdd.Click

        ' Restrictions are reached from the toolbar here. A double-click on a restriction node
        ' also calls EditRestriction.
        AddRestriction()

    End Sub

    ' ****************************************************************************************
    ' tsMain_RestrictionDelete_Click
    ' **************************************
    Private Sub tsMain_RestrictionDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_RestrictionDelete.Click

        DeleteRestriction()

    End Sub

    ' ****************************************************************************************
    ' tsMain_RestrictionEdit_Click
    ' *************************************
    Private Sub tsMain_RestrictionEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_RestrictionEdit.Click

        EditRestriction()

    End Sub

#End Region

#Region " Toolbar - Role - Related Code "

    ' ****************************************************************************************
    ' tsMain_RolesAdd_Click
    ' *********************************
    Private Sub tsMain_RolesAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
           Handles tsMain_RolesAdd.Click

        ' Role editing is also reached by double-clicking a role node in the tree.
        AddRole()

    End Sub

    ' ****************************************************************************************
    ' tsMain_RolesDelete_Click
    ' *********************************
    Private Sub tsMain_RolesDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
           Handles tsMain_RolesDelete.Click

        DeleteRole()

    End Sub

    ' ****************************************************************************************
    ' tsMain_RolesEdit_Click
    ' **********************************
    Private Sub tsMain_RolesEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
           Handles tsMain_RolesEdit.Click

        EditRole()

    End Sub

#End Region

#Region " Toolbar - User - Related Code "

    ' ****************************************************************************************
    ' tsMain_UsersAdd_Click
    ' *********************************
    Private Sub tsMain_UsersAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_UsersAdd.Click

        ' User editing is also reached by double-clicking a user node. A UsersInvalid item is not
        ' handled by that double-click path.
        AddUser()

    End Sub

    ' ****************************************************************************************
    ' tsMain_UserDelete_Click
    ' ********************************
    Private Sub tsMain_UserDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
           Handles tsMain_UserDelete.Click

        DeleteUser()

    End Sub

    ' ****************************************************************************************
    ' tsMain_UserEdit_Click
    ' *********************************
    Private Sub tsMain_UsersEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
           Handles tsMain_UsersEdit.Click

        EditUser()

    End Sub

    ' ****************************************************************************************
    ' tsMain_UsersFilter_Click
    ' **********************************
    Private Sub tsMain_UsersFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tsMain_UsersFilter.Click

        ' The toolbar button's state is copied to both context-menu filter items before
        ' FilterUsers runs, so all three toggles agree when filtering is applied.
        cmType_UserFilter.Checked = tsMain_UsersFilter.Checked
        cmUsers_UserFilter.Checked = tsMain_UsersFilter.Checked
        FilterUsers()

    End Sub

#End Region

End Class
