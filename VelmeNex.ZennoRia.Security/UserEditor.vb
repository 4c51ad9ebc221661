' Edits one security user, including the user's own settings, role memberships and per-permission
' actions, audit flags and restrictions, inside a dialog bound to UsersBO, UsersXRolesBO and
' UsersXPermissionsBO. The constructor picks one of four modes: add, edit, copy into a new user,
' or copy over an existing one. Load then builds the role and permission trees and ticks the nodes
' the user already has. Checking or unchecking a tree node adds or deletes a link row, and the
' action panel writes changes back to the checked permission rows through SaveData. The flags
' _FormLoaded, _IsClearing, _IsSaving and _IsSettingActionStatus keep control events from writing
' back while code itself is changing those controls.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Security.BusinessObjects
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.Win32

Public Class UserEditor
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    ''' <summary>
    ''' Opens the editor in plain add or edit mode: an ExistingUserPK of -1 and IsCopy False send it
    ''' to the non-copy branch, where a UserPK below 1 means a new user.
    ''' </summary>
    Public Sub New(ProjectPK As Integer, UserPK As Integer)
        Me.New(ProjectPK, UserPK, -1, False)
    End Sub

    ''' <summary>
    ''' In copy mode UserPK is the user to copy from. ExistingUserPK is the user to copy onto, and a
    ''' value below 1 means the copy becomes a new user.
    ''' </summary>
    Public Sub New(ProjectPK As Integer, UserPK As Integer, ExistingUserPK As Integer, IsCopy As Boolean)
        MyBase.New()

        InitializeComponent()

        Dim reg As New RegistryRepository
        ' When the security settings force per-user storage, the form's registry key is pointed at
        ' the current user's hive before the repository is bound to it.
        If SecurityBasics.ForceCurrentUserOnRegistrySettings Then
            Me.RegistryRepositoryKey = "HKEY_CURRENT_USER\Software\VelmeNex\Security\Editor\UserEditor"
        End If
        reg.RegistryKey = Me.RegistryRepositoryKey

        _ProjectPK = ProjectPK

        If IsCopy Then
            _IsCopy = IsCopy

            ' Copy into a fresh user: the new record starts empty, so no existing link rows need
            ' deleting before the source's links are appended.
            If ExistingUserPK < 1 Then
                UsersBO.Add()
                CopyUserDetails(UserPK, False)
            Else
                ' Copy onto an existing user: its link rows are loaded first so CopyUserDetails
                ' can delete them, leaving only the source user's roles and permissions.
                UsersBO.FillByPrimaryKey(ExistingUserPK)
                UsersXPermissionsBO.FillAllByUser(UsersBO.us_pk)
                UsersXRolesBO.FillAllByUser(UsersBO.us_pk)
                CopyUserDetails(UserPK, True)
                UsersBO.Edit()
            End If
        Else
            ' A non-copy new user is tied to the editor's project. An edited user keeps the
            ' project stored on its record.
            If UserPK < 1 Then
                UsersBO.Add()
                UsersBO.us_sproj_pk = _ProjectPK
            Else
                UsersBO.FillByPrimaryKey(UserPK)
                UsersBO.Edit()
            End If
        End If

        ' Both tables list every PermissionAction value. The second drops the ReadOnly row so
        ' permissions flagged pm_DontAllowReadOnly can offer only the remaining actions.
        _ActionSource = VelmeNex.ZennoRia.Tools.Common.BuildDataTableFromEnum(GetType(PermissionAction), System.Windows.Forms.SortOrder.Ascending)
        _ActionSourceNoReadOnly = VelmeNex.ZennoRia.Tools.Common.BuildDataTableFromEnum(GetType(PermissionAction), System.Windows.Forms.SortOrder.Ascending)
        For Each Row As DataRow In _ActionSourceNoReadOnly.Rows
            ' Removing a row while enumerating is followed at once by Exit For, so the loop never
            ' advances over the changed collection.
            If CInt(Row("Value")) = PermissionAction.ReadOnly Then
                _ActionSourceNoReadOnly.Rows.Remove(Row)
                Exit For
            End If
        Next

        SecurityDialog.SetImagesOnList(imgListMain)

        ' The administrator checkbox is hidden only when the stored value reads False. A missing
        ' value defaults to True, and text that is neither True nor False makes Boolean.Parse
        ' throw.
        If Boolean.Parse(reg.ReadString("ShowAdministratorFlag", Boolean.TrueString)) = False Then
            chkAdministrator.Visible = False
        End If

        lnkExtendedInformation.Visible = SecurityBasics.ShowExtendedInformationLink
        lnkExtendedInformation.Text = SecurityBasics.ExtendedInformationLinkText
    End Sub

#Region "Enum"
    ''' <summary>
    ''' Selects which single field SaveData writes to the checked permission link rows.
    ''' </summary>
    Private Enum SetDataPiece
        Action
        AuditApp
        AuditData
        Restriction
    End Enum
#End Region  'Enum

#Region "Member Variables"
    ''' <summary>
    ''' Shared by every UserEditor instance. When set, it must return True before a save is
    ''' attempted.
    ''' </summary>
    Private Shared _ValidateCallback As ValidateHandler
    Private _ActionSource As DataTable
    Private _ActionSourceNoReadOnly As DataTable
    ''' <summary>
    ''' Stays False until the first Activated event, so control and tree events raised during
    ''' construction and Load are ignored.
    ''' </summary>
    Private _FormLoaded As Boolean = False
    ''' <summary>
    ''' Set while ClearActionControls resets the panel, so the restriction change it causes is not
    ''' saved.
    ''' </summary>
    Private _IsClearing As Boolean = False
    Private _IsCopy As Boolean = False
    ''' <summary>
    ''' Set around Save and Undo so the control events they trigger do not re-enter SaveData or
    ''' SetActionStatus.
    ''' </summary>
    Private _IsSaving As Boolean = False
    ''' <summary>
    ''' Set while SetActionStatus loads a row's values into the panel controls, so SaveData does not
    ''' write those values straight back.
    ''' </summary>
    Private _IsSettingActionStatus As Boolean = False
    Private _LastSelectedNode As TreeNode = Nothing
    Private _PermissionsLastNode As TreeNode = Nothing
    ''' <summary>
    ''' Maps pm_pk to its level-2 tree node, so SetPermissions can tick nodes from the user's link
    ''' rows without searching the tree.
    ''' </summary>
    Private _PermissionsNodes As New Dictionary(Of Integer, TreeNode)
    Private _ProjectPK As Integer = 0
    Private _RolesLastNode As TreeNode = Nothing
    ''' <summary>
    ''' Maps rl_pk to its role node, used by SetRoles.
    ''' </summary>
    Private _RolesNodes As New Dictionary(Of Integer, TreeNode)
    Private _UsersXPermissionsPK As Integer = 0
#End Region  'Member Variables

#Region "Constants"
    ''' <summary>
    ''' Values compared with TreeNode.StateImageIndex. Intermediate marks a parent whose children
    ''' are partly checked.
    ''' </summary>
    Private Const Unchecked As Integer = 0
    Private Const Checked As Integer = 1
    Private Const Intermediate As Integer = 2
#End Region  'Constants

#Region "Functions"
    Public ReadOnly Property IsDesignTime As Boolean
        Get
            ' True whenever a positive project key was supplied to the constructor.
            Return (_ProjectPK > 0)
        End Get
    End Property
    Public ReadOnly Property UserPK As Integer
        Get
            Return UsersBO.us_pk
        End Get
    End Property
    ''' <summary>
    ''' Creates a link row for the permission with Granted as the default action, which is why a
    ''' newly ticked node shows the Granted icon.
    ''' </summary>
    Private Sub AddUsersXPermissions(ItemPk As Integer)
        UsersXPermissionsBO.NewRow()
        UsersXPermissionsBO.up_us_pk = UsersBO.us_pk
        UsersXPermissionsBO.up_pm_pk = ItemPk
        UsersXPermissionsBO.up_Action = PermissionAction.Granted
    End Sub

    Private Sub AddUsersXRoles(ItemPk As Integer)
        UsersXRolesBO.NewRow()
        UsersXRolesBO.ur_us_pk = UsersBO.us_pk
        UsersXRolesBO.ur_rl_pk = ItemPk
    End Sub

    ''' <summary>
    ''' Copies the source user's flags, timeouts and project, but no name or password fields. Each
    ''' source role and permission link then becomes a new row carrying the same role or permission
    ''' key and settings.
    ''' </summary>
    Private Sub CopyUserDetails(UserPK As Integer, DeleteCurrentRecords As Boolean)
        ' Every current link row of the target is deleted first, so the target ends with exactly
        ' the source's links rather than a merge of both sets.
        If DeleteCurrentRecords Then
            UsersXPermissionsBO.ShowDeletedRows = True
            If UsersXPermissionsBO.MoveFirst() Then
                Do
                    UsersXPermissionsBO.DeleteCurrentRow(True)
                Loop While UsersXPermissionsBO.MoveNext()
            End If
            UsersXPermissionsBO.ShowDeletedRows = False

            UsersXRolesBO.ShowDeletedRows = True
            If UsersXRolesBO.MoveFirst() Then
                Do
                    UsersXRolesBO.DeleteCurrentRow(True)
                Loop While UsersXRolesBO.MoveNext()
            End If
            UsersXRolesBO.ShowDeletedRows = False
        End If

        Using sourceUsers As New SFSUsersBO
            sourceUsers.FillByPrimaryKey(UserPK)
            UsersBO.us_AlwaysAuditApp = sourceUsers.us_AlwaysAuditApp
            UsersBO.us_AlwaysAuditData = sourceUsers.us_AlwaysAuditData
            UsersBO.us_DeactivationTime = sourceUsers.us_DeactivationTime
            UsersBO.us_IsAdministrator = sourceUsers.us_IsAdministrator
            UsersBO.us_IsDeactivationTimeSet = sourceUsers.us_IsDeactivationTimeSet
            UsersBO.us_IsInactive = sourceUsers.us_IsInactive
            UsersBO.us_IsSessionTimeoutSet = sourceUsers.us_IsSessionTimeoutSet
            UsersBO.us_PasswordNeverExpires = sourceUsers.us_PasswordNeverExpires
            UsersBO.us_SessionTimeoutInterval = sourceUsers.us_SessionTimeoutInterval
            UsersBO.us_sproj_pk = sourceUsers.us_sproj_pk
            UsersBO.us_UserCannotChangePassword = sourceUsers.us_UserCannotChangePassword
            UsersBO.us_UserMustChangePwNextLogin = sourceUsers.us_UserMustChangePwNextLogin
            UsersBO.us_UseWindowsAuth = sourceUsers.us_UseWindowsAuth
        End Using

        Using sourceUsersXRoles As New SFSUsersXRolesBO
            sourceUsersXRoles.FillAllByUser(UserPK)
            If sourceUsersXRoles.MoveFirst() Then
                Do
                    UsersXRolesBO.NewRow()
                    UsersXRolesBO.ur_rl_pk = sourceUsersXRoles.ur_rl_pk
                Loop While sourceUsersXRoles.MoveNext()
            End If
        End Using

        Using sourceUsersXPermissions As New SFSUsersXPermissionsBO
            sourceUsersXPermissions.FillAllByUser(UserPK)
            If sourceUsersXPermissions.MoveFirst() Then
                Do
                    UsersXPermissionsBO.NewRow()
                    UsersXPermissionsBO.up_Action = sourceUsersXPermissions.up_Action
                    UsersXPermissionsBO.up_AlwaysAuditApp = sourceUsersXPermissions.up_AlwaysAuditApp
                    UsersXPermissionsBO.up_AlwaysAuditData = sourceUsersXPermissions.up_AlwaysAuditData
                    UsersXPermissionsBO.up_pm_pk = sourceUsersXPermissions.up_pm_pk
                    UsersXPermissionsBO.up_Restriction = sourceUsersXPermissions.up_Restriction
                Loop While sourceUsersXPermissions.MoveNext()
            End If
        End Using
    End Sub

    Private Sub ClearActionControls()
        _IsClearing = True
        pnlPermissionInfo.Enabled = False
        cboWorkstation.Items.Clear()
        cboRestriction.SelectedValue = 0
        cboAction.SelectedIndex = 0
        chkPermAuditApp.Checked = False
        chkPermAuditData.Checked = False
        picContext.Image = Nothing
        _IsClearing = False
    End Sub

    ''' <summary>
    ''' Builds one level-1 node per distinct category in the project. Category nodes carry Tag 0
    ''' because they do not stand for a single permission.
    ''' </summary>
    Private Sub CreatePermissionCategoryNodes(ParentNode As TreeNode)
        Dim sourcePermissions As New SFSPermissionsBO
        sourcePermissions.FillDistinctCategories(_ProjectPK)
        If sourcePermissions.MoveFirst Then
            Do
                Dim oNode As New TreeNode
                ' When no localized text exists for the category, the raw category name is used as
                ' the label.
                oNode.Text = SecurityDialog.GetLocalizationText(sourcePermissions.pm_Category, sourcePermissions.pm_Category)
                oNode.ImageKey = "Permission Category"
                oNode.SelectedImageKey = oNode.ImageKey
                oNode.Tag = 0
                oNode.StateImageIndex = Unchecked
                ParentNode.Nodes.Add(oNode)
                CreatePermissionChildrenNodes(oNode, sourcePermissions.pm_Category)
            Loop While sourcePermissions.MoveNext()
        End If

        sourcePermissions.Dispose()
    End Sub

    ''' <summary>
    ''' Adds a level-2 node for each permission in the category, with the permission key in Tag, and
    ''' records it in _PermissionsNodes. A pm_pk that appears twice would make Dictionary.Add throw.
    ''' </summary>
    Private Sub CreatePermissionChildrenNodes(ParentNode As TreeNode, Category As String)
        Dim sourcePermissions As New SFSPermissionsBO
        sourcePermissions.FillByCategory(Category, _ProjectPK)
        If sourcePermissions.MoveFirst Then
            Do
                Dim oNode As New TreeNode
                oNode.Text = SecurityDialog.GetLocalizationText(sourcePermissions.pm_Key, sourcePermissions.pm_Key)
                oNode.ToolTipText = SecurityDialog.RemoveLineBreaks(sourcePermissions.pm_Description, True)
                oNode.Tag = sourcePermissions.pm_pk
                oNode.StateImageIndex = Unchecked
                oNode.ImageKey = "Permission"
                oNode.SelectedImageKey = oNode.ImageKey

                ParentNode.Nodes.Add(oNode)
                _PermissionsNodes.Add(sourcePermissions.pm_pk, oNode)
            Loop While sourcePermissions.MoveNext()
        End If

        sourcePermissions.Dispose()
    End Sub

    ''' <summary>
    ''' Unlike the permission loaders, this fills and keeps the form's RolesBO, the same object
    ''' later passed to the validate callback. Role nodes sit at level 1 under the root.
    ''' </summary>
    Private Sub CreateRolesNodes(ParentNode As TreeNode)
        Dim sourceRoles As SFSRolesBO = RolesBO
        sourceRoles.FillAll(_ProjectPK)
        If sourceRoles.MoveFirst Then
            Do
                Dim oNode As New TreeNode
                oNode.Text = SecurityDialog.GetLocalizationText(sourceRoles.rl_Role, sourceRoles.rl_Role)
                oNode.ImageKey = "Role"
                oNode.SelectedImageKey = oNode.ImageKey
                oNode.Tag = sourceRoles.rl_pk
                oNode.StateImageIndex = Unchecked
                ParentNode.Nodes.Add(oNode)
                _RolesNodes.Add(sourceRoles.rl_pk, oNode)
            Loop While sourceRoles.MoveNext()
        End If
    End Sub

    ''' <summary>
    ''' Finds the first link row for the permission and deletes it, so unticking a node removes the
    ''' user's grant. Nothing happens when no row matches.
    ''' </summary>
    Private Sub DeleteUsersXPermissions(ItemPk As Integer)
        If UsersXPermissionsBO.Seek("up_pm_pk=" & ItemPk.ToString) Then
            UsersXPermissionsBO.DeleteCurrentRow()
        End If
    End Sub

    Private Sub DeleteUsersXRoles(ItemPk As Integer)
        ' Matches both the user and the role, so only this user's membership in that role is
        ' removed.
        Dim filter As String = "ur_us_pk=" & UsersBO.us_pk.ToString & " AND ur_rl_pk=" & ItemPk.ToString
        If UsersXRolesBO.Seek(filter) Then
            UsersXRolesBO.DeleteCurrentRow()
        End If
    End Sub

    ''' <summary>
    ''' Returns the pm_pk of the first checked permission found depth first under SearchNode, or 0
    ''' if there is none. A level-2 node counts only if it is fully Checked. The root and category
    ''' nodes are searched only when not Unchecked. For example, a half-checked category whose
    ''' second child (pk 17) is the first checked one returns 17.
    ''' </summary>
    Private Function FindTopSelectedPK(SearchNode As TreeNode) As Integer
        Dim topPK As Integer = 0

        If SearchNode.Level = 2 Then
            If SearchNode.StateImageIndex = Checked Then
                topPK = CInt(SearchNode.Tag)
            End If
        ElseIf SearchNode.Level = 0 OrElse SearchNode.Level = 1 Then
            If SearchNode.StateImageIndex <> Unchecked Then
                For Each srchnd As TreeNode In SearchNode.Nodes
                    topPK = FindTopSelectedPK(srchnd)
                    If topPK > 0 Then
                        Exit For
                    End If
                Next
            End If
        End If

        Return topPK
    End Function

    ''' <summary>
    ''' Rebuilds the permission tree with root, categories and permissions, then ticks the user's
    ''' existing permissions. With no categories in the project, the root shows a message and the
    ''' tree is disabled.
    ''' </summary>
    Private Sub LoadPermissions()
        tvPermissions.BeginUpdate()
        tvPermissions.Nodes.Clear()

        Dim rootNode As New TreeNode(Localization.RetrieveTextValue("SFSTText - Permissions"))
        rootNode.ImageKey = "Permissions"
        rootNode.SelectedImageKey = rootNode.ImageKey
        rootNode.Tag = 0
        rootNode.StateImageIndex = Unchecked
        tvPermissions.Nodes.Add(rootNode)

        CreatePermissionCategoryNodes(rootNode)
        ' Nodes(0) is the root just added, so this counts the categories created.
        If tvPermissions.Nodes(0).Nodes.Count = 0 Then
            rootNode.Text = Localization.RetrieveTextValue("SFST_MSG - PermissionDoesNotExist")
            tvPermissions.Enabled = False
        Else
            SetPermissions()
            rootNode.Expand()
        End If

        tvPermissions.EndUpdate()
    End Sub

    ''' <summary>
    ''' Same pattern as LoadPermissions, but roles hang directly under the root, so ExpandAll shows
    ''' every role.
    ''' </summary>
    Private Sub LoadRoles()
        tvRoles.BeginUpdate()
        tvRoles.Nodes.Clear()

        Dim rootNode As New TreeNode(Localization.RetrieveTextValue("SFSTText - Roles"))
        rootNode.ImageKey = "Roles"
        rootNode.SelectedImageKey = rootNode.ImageKey
        rootNode.Tag = 0
        rootNode.StateImageIndex = Unchecked
        tvRoles.Nodes.Add(rootNode)

        CreateRolesNodes(rootNode)
        If tvRoles.Nodes(0).Nodes.Count = 0 Then
            rootNode.Text = Localization.RetrieveTextValue("SFST_MSG - RoleDoesNotExist")
            tvRoles.Enabled = False
        Else
            SetRoles()
            rootNode.ExpandAll()
        End If

        tvRoles.EndUpdate()
    End Sub

    Private Sub localizeControls()
        pgUserInfo.Text = Localization.RetrieveTextValue("SFSTText - User Information")
        pgRoles.Text = Localization.RetrieveTextValue("SFSTText - Roles")
        pgPermissions.Text = Localization.RetrieveTextValue("SFSTText - Permissions")
    End Sub

    ''' <summary>
    ''' The data source is cleared before the display member is reset, so the combo can be rebound
    ''' to a different table without a member mismatch.
    ''' </summary>
    Private Sub PopulateActionCombo()
        cboAction.DataSource = Nothing
        cboAction.DisplayMember = String.Empty

        ' Only a real permission node (level 2) whose permission disallows ReadOnly gets the
        ' reduced list. Root and category selections always show every action.
        If tvPermissions.SelectedNode.Level = 2 AndAlso Permissions.SeekToPrimaryKey(tvPermissions.SelectedNode.Tag) AndAlso Permissions.pm_DontAllowReadOnly Then
            cboAction.DataSource = _ActionSourceNoReadOnly
        Else
            cboAction.DataSource = _ActionSource
        End If

        cboAction.DisplayMember = "Description"
    End Sub

    ''' <summary>
    ''' Draws the action, the chosen workstation and the current restriction into a 289 by 124
    ''' bitmap. The layers go down in order: background for the action, context, grid, then labels.
    ''' </summary>
    Private Sub PopulateContextImage()
        Dim theBMP As New Bitmap(289, 124)
        Dim currentWS As String = cboWorkstation.Text

        ' With no workstation text there is nothing to draw, so any previous image is cleared
        ' instead.
        If currentWS Is Nothing Then
            picContext.Image = Nothing
            Return
        End If

        Using gr As Graphics = Graphics.FromImage(theBMP)
            Drawing.DrawInitialImage(gr, UsersXPermissionsBO.up_Action)
            Drawing.DrawContext(gr, currentWS, UsersXPermissionsBO.up_Restriction)
            Drawing.DrawGrid(gr)
            Drawing.DrawLabels(gr, Font)
        End Using
        Drawing.SetImageOnPictureBox(picContext, theBMP)
    End Sub

    ''' <summary>
    ''' Lists each distinct workstation in the loaded restriction items, plus "*", sorted. For
    ''' example, items WS2, WS1, WS2 give the three entries WS1, WS2 and "*" in sorted order.
    ''' </summary>
    Private Sub PopulateWorkStationCombo()
        Dim workstations As New List(Of String)

        cboWorkstation.Items.Clear()

        'Add all workstations specified in the RestrictionItemsBO for this restriction
        If RestrictionItems.MoveFirst Then
            Do
                If Not workstations.Contains(RestrictionItems.ri_Workstation) Then workstations.Add(RestrictionItems.ri_Workstation)
            Loop While RestrictionItems.MoveNext()
        End If

        'Be sure to add "*" to the list because this is the most common (ie. All workstations).
        If Not workstations.Contains("*") Then workstations.Add("*")

        'Sort the list
        workstations.Sort()

        'Add the items to the combobox
        cboWorkstation.Items.AddRange(workstations.ToArray)

        'Select the first item in the combobox if there are items available
        If workstations.Count > 0 Then
            ' Because "*" is always added, the list has at least one entry, so an item is always
            ' selected and the context image is redrawn.
            cboWorkstation.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Writes one panel value to the user's link rows. On a level-2 node it writes only if the node
    ''' is Checked. On the root or a category it recurses, so a change made while a parent is
    ''' selected reaches every checked permission beneath it.
    ''' </summary>
    Private Sub SaveData(Node As TreeNode, SetPiece As SetDataPiece)
        If _IsSettingActionStatus Then Return
        If Node.Level = 2 Then
            If Node.StateImageIndex <> Checked Then Return

            ' Positions the link rows on this permission's row so the assignments below update
            ' that row.
            UsersXPermissionsBO.Seek("up_pm_pk=" & Node.Tag.ToString)
            Select Case SetPiece
                Case SetDataPiece.Action
                    Permissions.SeekToPrimaryKey(Node.Tag)
                    ' A ReadOnly choice on a permission that disallows it is stored as Blocked
                    ' rather than ReadOnly.
                    If Permissions.pm_DontAllowReadOnly AndAlso CInt(cboAction.SelectedValue) = PermissionAction.ReadOnly Then
                        UsersXPermissionsBO.up_Action = PermissionAction.Blocked
                    Else
                        UsersXPermissionsBO.up_Action = CType(CInt(cboAction.SelectedValue), PermissionAction)
                    End If

                    SetNodeIcon(Node, UsersXPermissionsBO.up_Action)
                    ' The context image is redrawn only for the selected node, not for each node
                    ' reached by recursion from a parent.
                    If Node Is tvPermissions.SelectedNode Then PopulateContextImage()
                Case SetDataPiece.AuditApp
                    UsersXPermissionsBO.up_AlwaysAuditApp = chkPermAuditApp.Checked
                Case SetDataPiece.AuditData
                    UsersXPermissionsBO.up_AlwaysAuditData = chkPermAuditData.Checked
                Case SetDataPiece.Restriction
                    UsersXPermissionsBO.up_Restriction = CInt(cboRestriction.SelectedValue)
            End Select
            Return
        End If

        For Each srchnd As TreeNode In Node.Nodes
            SaveData(srchnd, SetPiece)
        Next
    End Sub

    ''' <summary>
    ''' Loads the panel from the link row of the first checked permission under the selected node,
    ''' so selecting a category shows the settings of its first checked child. It skips while
    ''' loading, saving or clearing.
    ''' </summary>
    Private Sub SetActionStatus()
        If _IsSaving OrElse Not _FormLoaded OrElse _IsClearing Then Return

        _IsSettingActionStatus = True

        ' The action list is rebuilt first, so assigning SelectedValue below finds the matching
        ' row in the source that fits this permission.
        PopulateActionCombo()

        pnlPermissionInfo.Enabled = True

        Dim topPK As Integer
        topPK = FindTopSelectedPK(tvPermissions.SelectedNode)
        UsersXPermissionsBO.Seek("up_pm_pk=" & topPK.ToString)
        cboAction.SelectedValue = UsersXPermissionsBO.up_Action
        cboRestriction.SelectedValue = UsersXPermissionsBO.up_Restriction
        chkPermAuditApp.Checked = UsersXPermissionsBO.up_AlwaysAuditApp
        chkPermAuditData.Checked = UsersXPermissionsBO.up_AlwaysAuditData
        PopulateContextImage()

        _IsSettingActionStatus = False
    End Sub

    ''' <summary>
    ''' Only permission nodes get action icons. An unchecked node always reverts to the plain
    ''' Permission icon, whatever Action is passed.
    ''' </summary>
    Private Sub SetNodeIcon(Node As TreeNode, Action As PermissionAction)
        If Node Is Nothing OrElse Node.Level <> 2 Then Return

        If Node.StateImageIndex = Unchecked Then
            Node.ImageKey = "Permission"
            Node.SelectedImageKey = "Permission"
        Else
            Select Case Action
                Case PermissionAction.Granted
                    Node.ImageKey = "Granted"
                    Node.SelectedImageKey = "Granted"
                Case PermissionAction.Blocked
                    Node.ImageKey = "Blocked"
                    Node.SelectedImageKey = "Blocked"
                Case PermissionAction.ReadOnly
                    Node.ImageKey = "ReadOnly"
                    Node.SelectedImageKey = "ReadOnly"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Ticks the tree node for each of the user's permission links and sets its icon. Links to
    ''' permissions that have no node in this tree are skipped.
    ''' </summary>
    Private Sub SetPermissions()
        Dim SetNode As TreeNode = Nothing
        If UsersXPermissionsBO.MoveFirst Then
            Do
                If _PermissionsNodes.TryGetValue(UsersXPermissionsBO.up_pm_pk, SetNode) Then
                    tvPermissions.SetNodeState(SetNode, True)
                    SetNodeIcon(SetNode, UsersXPermissionsBO.up_Action)
                End If
            Loop While UsersXPermissionsBO.MoveNext()
        End If
    End Sub

    ''' <summary>
    ''' Unlike SetPermissions, a link to a role that has no node in the tree makes the dictionary
    ''' indexer throw KeyNotFoundException.
    ''' </summary>
    Private Sub SetRoles()
        If UsersXRolesBO.MoveFirst Then
            Do
                tvRoles.SetNodeState(_RolesNodes(UsersXRolesBO.ur_rl_pk), True)
            Loop While UsersXRolesBO.MoveNext()
        End If
    End Sub
#End Region  'Functions

#Region "Callbacks"
    ''' <summary>
    ''' Assigned once for all editors. A null value lets every save proceed without validation.
    ''' </summary>
    Public Shared Property ValidateCallback As ValidateHandler
        Get
            Return _ValidateCallback
        End Get
        Set(value As ValidateHandler)
            _ValidateCallback = value
        End Set
    End Property
#End Region  'Callbacks

#Region "Events Handled"
    Private Sub lnkExtendedInformation_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkExtendedInformation.LinkClicked
        If Not SecurityBasics.SetExtendedInformation Is Nothing Then
            SecurityBasics.SetExtendedInformation.Invoke(UsersBO.us_pk)
        End If
    End Sub
#Region "PermissionsPanel"
    Private Sub cboAction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAction.SelectedIndexChanged
        ' Ignored while the panel is being filled, so only a user's choice is saved. The panel is
        ' then reloaded to show the stored action, which may have been turned into Blocked.
        If _IsSaving OrElse Not _FormLoaded OrElse _IsSettingActionStatus Then Exit Sub

        SaveData(tvPermissions.SelectedNode, SetDataPiece.Action)
        SetActionStatus()
    End Sub

    Private Sub cboRestriction_ListPopulating(e As ListPopulatingEventArgs) Handles cboRestriction.ListPopulating
        ' Supplies the project key as the first query parameter, so only this project's
        ' restriction sets are listed.
        e.Parameters(0).Value = _ProjectPK
    End Sub

    Private Sub cboRestriction_ParentFormLoading() Handles cboRestriction.ParentFormLoading
        cboRestriction.TopMostItem.TopMostDescription = Localization.RetrieveTextValue("SFSTText - None")
    End Sub

    Private Sub cboRestriction_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboRestriction.SelectedValueChanged
        If Not _FormLoaded OrElse _IsClearing Then Exit Sub

        SaveData(tvPermissions.SelectedNode, SetDataPiece.Restriction)
        ' Loads the items of the newly chosen restriction, so the workstation list and context
        ' image reflect it.
        RestrictionItems.FillByParentPrimaryKey(UsersXPermissionsBO.up_Restriction)
        PopulateWorkStationCombo()
        PopulateContextImage()
    End Sub

    Private Sub cboWorkStation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboWorkstation.SelectedIndexChanged
        PopulateContextImage()
    End Sub

    Private Sub chkPermAuditApp_CheckedChanged(sender As Object, e As EventArgs) Handles chkPermAuditApp.CheckedChanged
        SaveData(tvPermissions.SelectedNode, SetDataPiece.AuditApp)
    End Sub

    Private Sub chkPermAuditData_CheckedChanged(sender As Object, e As EventArgs) Handles chkPermAuditData.CheckedChanged
        SaveData(tvPermissions.SelectedNode, SetDataPiece.AuditData)
    End Sub
#End Region
    ''' <summary>
    ''' _IsSaving keeps control events raised by Undo from writing back. The dialog closes only if
    ''' the undo succeeded.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        _IsSaving = True
        If Undo() = SaveUndoResult.Success Then DialogResult = DialogResult.Cancel
        _IsSaving = False
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' The callback sees every bound business object and can veto the save by returning False.
        ' Nothing is changed or closed in that case.
        If _ValidateCallback Is Nothing OrElse _ValidateCallback.Invoke(UsersBO, UsersXRolesBO, RolesBO, UsersXPermissionsBO, Permissions, RestrictionItems) Then
            _IsSaving = True
            If Me.Save = SaveUndoResult.Success Then
                ' Audit events are raised only after a successful save: one if the user is an
                ' administrator and one if the account is inactive.
                If CBool(UsersBO.us_IsAdministrator) Then
                    SecurityBasics.OnSecurityAuditEvent(New SecurityAuditEventArgs(SecurityAuditAction.Authenticated, UsersBO.us_DisplayName & " (" & UsersBO.us_Username & ") has been granted full administrative permissions.  This user will be granted any permission within the application.", UsersBO.us_pk, UsersBO.us_Username))
                End If
                If CBool(UsersBO.us_IsInactive) Then
                    SecurityBasics.OnSecurityAuditEvent(New SecurityAuditEventArgs(SecurityAuditAction.AccountInactiveSetOn, UsersBO.us_DisplayName & " (" & UsersBO.us_Username & ") has been made inactive and will no longer be accessible.", UsersBO.us_pk, UsersBO.us_Username))
                End If

                DialogResult = DialogResult.OK
            End If
            _IsSaving = False
        End If
    End Sub

    Private Sub chkDeactivateAfter_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeactivateAfter.CheckedChanged
        dtDeactivateAfter.Enabled = chkDeactivateAfter.Checked
    End Sub

    Private Sub chkSessionTimout_CheckedChanged(sender As Object, e As EventArgs) Handles chkSessionTimout.CheckedChanged
        tsSessionTimeout.Enabled = chkSessionTimout.Checked
    End Sub

    ''' <summary>
    ''' A user who cannot change the password is forced to a non-expiring password with no
    ''' next-login change, and those two boxes are locked. Events during save or undo are ignored,
    ''' so rebinding does not re-force them.
    ''' </summary>
    Private Sub chkUserCannotChangePassword_CheckedChanged(sender As Object, e As EventArgs) Handles chkUserCannotChangePassword.CheckedChanged
        If _IsSaving Then Exit Sub

        If chkUserCannotChangePassword.Checked Then
            chkPWNeverExpires.Checked = True
            chkPWNeverExpires.Enabled = False
            chkNextLogin.Checked = False
            chkNextLogin.Enabled = False
        Else
            chkPWNeverExpires.Enabled = True
            chkNextLogin.Enabled = True
        End If
    End Sub

    Private Sub Permissions_ParentFormLoading() Handles Permissions.ParentFormLoading
        Permissions.FillAll(_ProjectPK)
    End Sub

    ''' <summary>
    ''' Returning to a tab focuses its tree and restores the node last selected there.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tcUsers.SelectedIndexChanged
        If tcUsers.SelectedTab Is pgRoles Then
            tvRoles.Select()
            If Not _RolesLastNode Is Nothing Then tvRoles.SelectedNode = _RolesLastNode
        ElseIf tcUsers.SelectedTab Is pgPermissions Then
            tvPermissions.Select()
            If Not _PermissionsLastNode Is Nothing Then tvPermissions.SelectedNode = _PermissionsLastNode
        End If
    End Sub

    ''' <summary>
    ''' A checked or partly checked node fills the action panel from its link row. An unchecked
    ''' node, or no selection, empties and disables the panel.
    ''' </summary>
    Private Sub tvPermissions_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvPermissions.AfterSelect
        If Not tvPermissions.SelectedNode Is Nothing Then
            If e.Node.StateImageIndex = 1 OrElse e.Node.StateImageIndex = 2 Then
                SetActionStatus()
                Return
            End If
        End If
        ClearActionControls()
    End Sub

    ''' <summary>
    ''' Selects the node under the pointer on any mouse press, so the panel follows the node clicked
    ''' even before AfterSelect would otherwise fire.
    ''' </summary>
    Private Sub tvPermissions_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvPermissions.MouseDown
        ' Get the node at the current mouse pointer location.
        _LastSelectedNode = tvPermissions.GetNodeAt(e.Location)

        ' Set the node as the selected node.
        If Not _LastSelectedNode Is Nothing Then tvPermissions.SelectedNode = _LastSelectedNode
    End Sub

    ''' <summary>
    ''' Only permission nodes (level 2) change link rows. Root and category state changes arrive
    ''' here too but are ignored, with their children reporting separately.
    ''' </summary>
    Private Sub tvPermissions_NodeStateChanged(ByVal sender As Object, ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.TreeNodeEventArgs) Handles tvPermissions.NodeStateChanged
        If Not _FormLoaded Then Exit Sub
        If e.Node.Level <> 2 Then Exit Sub

        Select Case e.Node.StateImageIndex
            Case Unchecked
                DeleteUsersXPermissions(CInt(e.Node.Tag))
                SetNodeIcon(e.Node, PermissionAction.Granted)
            Case Checked
                AddUsersXPermissions(CInt(e.Node.Tag))
                ' The new row's default Granted action sets the icon.
                SetNodeIcon(e.Node, UsersXPermissionsBO.up_Action)
        End Select
    End Sub

    ''' <summary>
    ''' Runs once a batch of node state changes has finished, so the panel is refreshed a single
    ''' time rather than once per child node.
    ''' </summary>
    Private Sub tvPermissions_NodeStateChangingDone(sender As Object, e As System.EventArgs) Handles tvPermissions.NodeStateChangingDone
        If tvPermissions.SelectedNode.StateImageIndex = Unchecked Then
            ClearActionControls()
        Else
            If UsersXPermissionsBO.Count > 0 Then
                SetActionStatus()
            End If
        End If
    End Sub

#Region "RolesPanel"
    Private Sub tvRoles_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvRoles.AfterSelect
        _RolesLastNode = tvRoles.SelectedNode
    End Sub

    ''' <summary>
    ''' Every non-root node is a role, so any level above 0 adds or removes a membership row.
    ''' </summary>
    Private Sub tvRoles_NodeStateChanged(ByVal sender As Object, ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.TreeNodeEventArgs) Handles tvRoles.NodeStateChanged
        If Not _FormLoaded Then Exit Sub
        If e.Node.Level = 0 Then Exit Sub

        Select Case e.Node.StateImageIndex
            Case Unchecked
                DeleteUsersXRoles(CInt(e.Node.Tag))
            Case Checked
                AddUsersXRoles(CInt(e.Node.Tag))
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Entering the password box clears any validation error shown for it.
    ''' </summary>
    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
        SetErrorProvider(txtPassword, String.Empty)
    End Sub

    ''' <summary>
    ''' Load runs before Activated, so SetActionStatus at the end of Load returns early. The tick
    ''' events raised while the trees are loaded are also ignored, and do not add duplicate link
    ''' rows.
    ''' </summary>
    Private Sub UserEditor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not _FormLoaded Then
            txtFirstName.Focus()
            _FormLoaded = True
        End If
    End Sub

    Private Sub UserEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Load
        ' On invalid data the user sees a message, edits are undone and the dialog result is set
        ' to Cancel, but loading still goes on.
        If Not UsersBO.IsDataValid Then
            ShowMessageByKey("SFSM_PasswordAuthenticationFailed")
            UsersBO.Undo(BusinessUndoType.All)
            DialogResult = DialogResult.Cancel
        End If


        If Not SecurityDialog.ShowRestrictionSets Then grpRestriction.Enabled = False

        With ghMain
            ' The header reads Add or Edit depending on whether the constructor started a new
            ' record, followed by the user's full name.
            If UsersBO.EditingState = BusinessEditingState.Adding Then
                .Title = Localization.RetrieveTextValue("SFSTText - AddUser")
            Else
                .Title = Localization.RetrieveTextValue("SFSTText - EditUser")
            End If

            .Title &= " - " & UsersBO.us_FullName
            .DetailText = Localization.RetrieveTextValue("SFSTText - UserDetailText")
        End With

        ' Roles and permissions are loaded only after the link rows are available, so existing
        ' memberships and grants can be ticked.
        LoadRoles()
        LoadPermissions()
        SetActionStatus()

        localizeControls()
    End Sub

    ''' <summary>
    ''' In copy mode the constructor has already built these link rows, so the fill is skipped to
    ''' keep the copied rows.
    ''' </summary>
    Private Sub UsersXPermissionsBO_ParentFormLoading() Handles UsersXPermissionsBO.ParentFormLoading
        If Not _IsCopy Then UsersXPermissionsBO.FillAllByUser(UsersBO.us_pk)
    End Sub

    Private Sub UsersXRolesBO_ParentFormLoading() Handles UsersXRolesBO.ParentFormLoading
        If Not _IsCopy Then UsersXRolesBO.FillAllByUser(UsersBO.us_pk)
    End Sub
#End Region  'Events Handled

#Region "Events Overridden"
    ''' <summary>
    ''' The base handler runs first, then the security help for users is opened.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        MyBase.OnHelpRequested(hevent)

        SecurityBasics.RequestSecurityHelp(Me, SecurityHelpTopics.Users)
    End Sub
#End Region  'Events Overridden

    ''' <summary>
    ''' A return value of False cancels the save. The arguments are the form's own business objects,
    ''' so the handler sees the unsaved edits.
    ''' </summary>
    Public Delegate Function ValidateHandler(users As SFSUsersBO, usersXRoles As SFSUsersXRolesBO, roles As SFSRolesBO, usersXPermissions As SFSUsersXPermissionsBO, permissions As SFSPermissionsBO, restrictions As SFSRestrictionItemsBO) As Boolean
End Class
