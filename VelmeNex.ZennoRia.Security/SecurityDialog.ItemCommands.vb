' Builds the security tree for users, roles, restriction sets, permissions grouped by category and
' global preferences, and runs the add, copy, edit and delete commands for those items through
' modal editor forms. When an editor returns OK, the command stores the affected item in
' _CurrentSecurityItem, rebuilds the tree with LoadTreeView and selects the saved row in the
' detail list. All constructors chain into the five-argument one, which records the project
' context and the permission-editor delegate. Permission commands work only when that delegate was
' supplied. _IsDesignTime and _ShowRestrictionSets are Shared, so every instance sees the values
' set by the last constructor.
Imports System.Text

Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Localization
Imports VelmeNex.ZennoRia.Tools
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Utilities
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Partial Public Class SecurityDialog
    Inherits ZennoRia.UI.Windows.Forms.StandardForm

    ''' <summary>
    ''' Opens the dialog with no project (PK 0) and no delegates, showing both the permissions and
    ''' the restriction-set sections.
    ''' </summary>
    Sub New()
        Me.New(0, Nothing, Nothing, True, True)
    End Sub

    ''' <summary>
    ''' Opens the dialog with no project, and the caller chooses which of the two optional sections
    ''' appear.
    ''' </summary>
    Sub New(ByVal ShowPermissions As Boolean, ByVal ShowRestrictionSets As Boolean)
        Me.New(0, Nothing, Nothing, ShowPermissions, ShowRestrictionSets)
    End Sub

    ''' <summary>
    ''' Opens the dialog scoped to a project, with both optional sections shown.
    ''' </summary>
    Sub New(ByVal ProjectPK As Integer, ByVal ShowProjectProperties As ShowProjectPropertiesDeleg, ByVal CreatePermEditor As CreatePermissionEditor)

        Me.New(ProjectPK, ShowProjectProperties, CreatePermEditor, True, True)

    End Sub

    ''' <summary>
    ''' Every other constructor ends here. The designer controls must exist before the title, the
    ''' registry key and the image list are touched, so InitializeComponent runs first.
    ''' </summary>
    Sub New(ByVal ProjectPK As Integer, ByVal ShowProjectProperties As ShowProjectPropertiesDeleg, ByVal CreatePermEditor As CreatePermissionEditor, ByVal ShowPermissions As Boolean, ByVal ShowRestrictionSets As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'This call allows the screem to retain information between users if ForceCurrentUserOnRegistrySettings is true
        If Security.SecurityBasics.ForceCurrentUserOnRegistrySettings = True Then RegistryRepositoryKey = "HKEY_CURRENT_USER\Software\VelmeNex\ZennoRiaSecurity\SecurityDialog"

        ' A Nothing delegate is stored as is, and CreatePermissionForm then throws for every
        ' permission add, copy or edit.
        _ProjectPK = ProjectPK
        _ProjectProperties = ShowProjectProperties
        _ProjectPermissions = CreatePermEditor

        ' Only a positive project PK loads the project row. It passes the row's security key to
        ' SecurityBasics for user authentication and turns the title into "Title - [ProjectName]".
        If ProjectPK > 0 Then
            Using Project As New VelmeNex.ZennoRia.Security.BusinessObjects.SFSProjectsBO()
                Project.FillByPrimaryKey(ProjectPK)
                Security.SecurityBasics.SetSecurityKeyAndVectorForUserAuthentication(Project.sproj_SecurityKey)
                ghMain.Title &= " - [" & Project.sproj_Name & "]"
            End Using

            ' This field is Shared, so once any dialog is built for a project the flag reads True
            ' for all instances. This constructor never sets it back to False.
            _IsDesignTime = True

        End If

        ' _ShowRestrictionSets is Shared, so the flag passed to the newest dialog also changes
        ' what ShowRestrictionSets reports for dialogs already open.
        _ShowPermissions = ShowPermissions
        _ShowRestrictionSets = ShowRestrictionSets

        PostInitializeComponent()

        SetImagesOnList(imgListMain)

    End Sub

    ''' <summary>
    ''' Reports the Shared flag that the project constructor path sets. It is available without an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property IsDesignTime() As Boolean
        Get
            Return _IsDesignTime
        End Get
    End Property

    ''' <summary>
    ''' Maps category to key to tree node, with both levels sorted by ordinal string order of their
    ''' keys.
    ''' </summary>
    Private _CombinedPermissions As New SortedDictionary(Of String, SortedDictionary(Of String, TreeNode))


    Public ReadOnly Property ProjectPK() As Integer
        Get
            Return _ProjectPK
        End Get
    End Property

    ''' <summary>
    ''' The value comes from whichever constructor ran last, not from a particular instance.
    ''' </summary>
    Public Shared ReadOnly Property ShowRestrictionSets() As Boolean
        Get
            Return _ShowRestrictionSets
        End Get
    End Property

    ''' <summary>
    ''' Holds one root node per section type. Dictionary.Add throws on a duplicate key, so the
    ''' dictionary must be empty before the Create...Node methods run again.
    ''' </summary>
    Private _SecurityBaseNodes As New Dictionary(Of NodeType, TreeNode)
    ''' <summary>
    ''' Maps a raw (unlocalized) permission category name to its tree node. It is filled during
    ''' CreatePermissionCategoryNodes and follows the same no-duplicate rule.
    ''' </summary>
    Private _SecurityCategoryNodes As New Dictionary(Of String, TreeNode)
    ''' <summary>
    ''' The localized texts are read once, when the instance is created.
    ''' </summary>
    Private ReadOnly _None As String = RetrieveTextValue("SFSTText - None")
    Private ReadOnly _Default As String = RetrieveTextValue("SFSTText - Default")
    Private Shared _IsDesignTime As Boolean

    ''' <summary>
    ''' Compares the underlying numeric values of the enum, so "higher" follows the order in which
    ''' PermissionAction members are numbered.
    ''' </summary>
    Private Function ActionIsHigher(ByVal Action1 As PermissionAction, ByVal Action2 As PermissionAction) As Boolean
        Return Action1 > Action2
    End Function

    ''' <summary>
    ''' Creates the inner dictionary the first time a category appears. For an existing key it
    ''' removes the old entry before adding the new one, so the newest node replaces the previous
    ''' node instead of Add throwing.
    ''' </summary>
    Private Sub AddNodeToDictionary(ByVal Category As String, ByVal Key As String, ByVal Node As TreeNode)

        If Not _CombinedPermissions.ContainsKey(Category) Then _CombinedPermissions.Add(Category, New SortedDictionary(Of String, TreeNode))

        If _CombinedPermissions(Category).ContainsKey(Key) Then _CombinedPermissions(Category).Remove(Key)
        _CombinedPermissions(Category).Add(Key, Node)

    End Sub

    ''' <summary>
    ''' Item PK -1 opens the editor for a new permission in the current item's category. The form is
    ''' closed and disposed whether or not the user confirmed.
    ''' </summary>
    Private Sub AddPermission()
        Dim frmPermission As IPermissionForm = Me.CreatePermissionForm(_ProjectPK, -1, _CurrentSecurityItem.Category, False)
        If DirectCast(frmPermission, Form).ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The tree node's ItemType is kept, and the new PK and category come from the saved
            ' row. CreatePermissionCategoryNodes reads _CurrentSecurityItem during the rebuild to
            ' decide which category to expand.
            _CurrentSecurityItem = New SecurityItem(CType(tvType.SelectedNode.Tag, SecurityItem).ItemType, frmPermission.PermissionsBO.pm_pk, frmPermission.PermissionsBO.pm_Category)
            LoadTreeView()
            lvDetail_SetSelected(frmPermission.PermissionsBO.pm_pk)
        End If
        DirectCast(frmPermission, Form).Close()
        DirectCast(frmPermission, Form).Dispose()

    End Sub


    ''' <summary>
    ''' PK -1 means a new restriction set. The Using block disposes the editor even when ShowDialog
    ''' does not return OK.
    ''' </summary>
    Private Sub AddRestriction()

        Using frmRestriction As New RestrictionEditor(_ProjectPK, -1)
            If frmRestriction.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                _CurrentSecurityItem = New SecurityItem(CType(tvType.SelectedNode.Tag, SecurityItem).ItemType, frmRestriction.Restrictions.rs_pk)
                LoadTreeView()
                Me.lvDetail_SetSelected(frmRestriction.Restrictions.rs_pk)
            End If
            frmRestriction.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Creates a role through RoleEditor with PK -1. On OK it rebuilds the tree and selects the new
    ''' role's row, then closes and disposes the editor in every case.
    ''' </summary>
    Private Sub AddRole()
        Dim frmRole As New RoleEditor(_ProjectPK, -1)
        If frmRole.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            _CurrentSecurityItem = New SecurityItem(CType(tvType.SelectedNode.Tag, SecurityItem).ItemType, frmRole.RolesBO.rl_pk)
            LoadTreeView()
            Me.lvDetail_SetSelected(frmRole.RolesBO.rl_pk)

        End If
        frmRole.Close()
        frmRole.Dispose()
    End Sub

    ''' <summary>
    ''' Creates a user, then raises a security audit event before the tree is reloaded and the new
    ''' user is selected.
    ''' </summary>
    Private Sub AddUser()

        Dim frmUser As New UserEditor(_ProjectPK, -1)
        If frmUser.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            _CurrentSecurityItem = New SecurityItem(CType(tvType.SelectedNode.Tag, SecurityItem).ItemType, frmUser.UsersBO.us_pk)
            Dim auditType As SecurityAuditAction = SecurityAuditAction.UserAdded
            ' In verbose mode the audit event also carries the user's sorted role names and
            ' allowed and denied permission keys. Otherwise it carries only the name, PK and
            ' username.
            If Security.SecurityBasics.SecurityAuditEventsAsVerbose Then
                CreateVerboseAuditRecord(auditType, frmUser)
            Else
                ' The description reads "DisplayName (Username)", for example a display name "Ana"
                ' and username "ana01" give "Ana (ana01)".
                Security.SecurityBasics.OnSecurityAuditEvent(New SecurityAuditEventArgs(auditType, frmUser.UsersBO.us_DisplayName & " (" & frmUser.UsersBO.us_Username & ")", frmUser.UsersBO.us_pk, frmUser.UsersBO.us_Username))
            End If
            LoadTreeView()
            lvDetail_SetSelected(frmUser.UsersBO.us_pk)
        End If
        frmUser.Close()
        frmUser.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a tree node for a user or role permission row. Column names are formed by prefixing
    ''' the modifier letter, so a user row reads "up_Action" and a role row reads "rp_Action". The
    ''' image and the tooltip lines follow the action.
    ''' </summary>
    Private Function CreatePermissionNode(ByVal NodeTitle As String, ByVal Perm As BusinessLayer, ByVal IsUserPermission As Boolean) As TreeNode

        Dim currenSecurityItem As New TreeNode(NodeTitle)
        Dim ModifierType As Char
        Dim sb As New StringBuilder(256)

        ' The flag picks between the two column prefixes, 'u' for a user permission and 'r' for a
        ' role permission.
        If IsUserPermission Then ModifierType = "u"c Else ModifierType = "r"c

        sb = New StringBuilder(256)
        sb.Append(RetrieveTextValue("SFSTLabel - Action:"))
        sb.AppendLine(Common.GetEnumDisplayValue(CType(Perm.Item(ModifierType & "p_Action"), PermissionAction)))

        Select Case CType(Perm.Item(ModifierType & "p_Action"), PermissionAction)

            ' Only Blocked adds a tooltip line with the quoted blocked message or key, taken from
            ' the pm_BlockedMsgOrKey column.
            Case PermissionAction.Blocked
                currenSecurityItem.ImageKey = "Blocked"
                currenSecurityItem.SelectedImageKey = "Blocked"

                If CType(Perm.Item(ModifierType & "p_Action"), PermissionAction) = PermissionAction.Blocked Then
                    sb.Append(RetrieveTextValue(("SFSTLabel  - Blocked Msg or Key:")) & " '")
                    sb.Append(CStr(Perm.Item("pm_BlockedMsgOrKey")))
                    sb.AppendLine("'")
                End If

            ' Any action not listed in this Select gets no image keys and keeps the tree's default
            ' image.
            Case PermissionAction.Granted
                currenSecurityItem.ImageKey = "Granted"
                currenSecurityItem.SelectedImageKey = "Granted"

            Case PermissionAction.ReadOnly
                currenSecurityItem.ImageKey = "ReadOnly"
                currenSecurityItem.SelectedImageKey = "ReadOnly"

        End Select

        ' A null rs_Name means no restriction set is attached, and the localized "None" text is
        ' shown instead.
        sb.Append(RetrieveTextValue(("SFSTText - Restriction Set")) & " ")
        If Perm.CurrentRow.IsNull("rs_Name") Then
            sb.Append(_None)
        Else
            sb.Append(CStr(Perm.Item("rs_Name")))
        End If

        currenSecurityItem.ToolTipText = sb.ToString
        Return currenSecurityItem

    End Function


    ''' <summary>
    ''' Adds one child node per permission in the category. When the category has no rows MoveFirst
    ''' is False and nothing is added. Each tag stores the permission PK and the category for later
    ''' commands.
    ''' </summary>
    Private Sub CreatePermissionChildrenNodes(ByVal ParentNode As TreeNode, ByVal Category As String)
        Dim currentSecurityItem As TreeNode
        Dim Perms As New VelmeNex.ZennoRia.Security.BusinessObjects.SFSPermissionsBO()
        Perms.FillByCategory(Category, _ProjectPK)
        If Perms.MoveFirst Then
            Do
                currentSecurityItem = New TreeNode
                currentSecurityItem.Text = GetLocalizationText(Perms.pm_Key, Perms.pm_Key)
                ' The tooltip has four parts: the localized key, the denied action, the deny
                ' message, and the description with its line breaks removed.
                Dim sb As New StringBuilder(512)
                sb.AppendLine(GetLocalizationText(Perms.pm_Key, Perms.pm_Key))
                sb.Append(RetrieveTextValue("SFSTLabel - DeniedAction") & " ")
                sb.AppendLine(Common.GetEnumDisplayValue(Perms.pm_BlockedAction))
                sb.Append(RetrieveTextValue("SFSTLabel - Deny Message:") & " ")
                sb.AppendLine(Perms.pm_BlockedMsgOrKey)
                sb.Append(RetrieveTextValue("SFSTLabel - Description:") & " ")
                sb.Append(RemoveLineBreaks(Perms.pm_Description, True))

                currentSecurityItem.ToolTipText = sb.ToString
                currentSecurityItem.ImageKey = "Permission"
                currentSecurityItem.SelectedImageKey = currentSecurityItem.ImageKey
                currentSecurityItem.Tag = New SecurityItem(NodeType.PermissionsChild, Perms.pm_pk, Category)
                ParentNode.Nodes.Add(currentSecurityItem)
            Loop While Perms.MoveNext
        End If

    End Sub

    ''' <summary>
    ''' Adds one node per distinct permission category, registers it in _SecurityCategoryNodes and
    ''' fills its children right away. Perms is disposed only after the loop ends.
    ''' </summary>
    Private Sub CreatePermissionCategoryNodes(ByVal ParentNode As TreeNode)
        Dim currentSecurityItem As TreeNode

        Dim Perms As New VelmeNex.ZennoRia.Security.BusinessObjects.SFSPermissionsBO()
        Perms.FillDistinctCategories(_ProjectPK)
        If Perms.MoveFirst Then
            Do
                currentSecurityItem = New TreeNode
                currentSecurityItem.Text = GetLocalizationText(Perms.pm_Category, Perms.pm_Category)

                currentSecurityItem.ImageKey = "Permission Category"
                currentSecurityItem.SelectedImageKey = currentSecurityItem.ImageKey
                currentSecurityItem.Tag = New SecurityItem(NodeType.PermissionsCategory, 0, Perms.pm_Category)

                ParentNode.Nodes.Add(currentSecurityItem)
                ' The dictionary key is the raw category name, not the localized text shown on the
                ' node.
                _SecurityCategoryNodes.Add(Perms.pm_Category, currentSecurityItem)
                CreatePermissionChildrenNodes(currentSecurityItem, Perms.pm_Category)

                ' Expands the category only when the current item is a category and its Category
                ' equals this node's displayed (localized) text.
                If _CurrentSecurityItem.ItemType = NodeType.PermissionsCategory AndAlso currentSecurityItem.Text.Equals(_CurrentSecurityItem.Category) Then
                    currentSecurityItem.Expand()
                End If

            Loop While Perms.MoveNext
        End If
        Perms.Dispose()

    End Sub

    ''' <summary>
    ''' The permission editor comes only from the delegate passed to the constructor. Without that
    ''' delegate every caller gets an exception instead of a form.
    ''' </summary>
    Private Function CreatePermissionForm(ByVal ProjectPK As Integer, ByVal ItemPK As Integer, ByVal Category As String, ByVal IsCopy As Boolean) As IPermissionForm
        Dim frmPermission As IPermissionForm
        If _ProjectPermissions IsNot Nothing Then
            frmPermission = _ProjectPermissions.Invoke(ProjectPK, ItemPK, Category, IsCopy)
        Else
            Throw New Exception("Could not create permission editor.")
        End If
        Return frmPermission
    End Function

    ''' <summary>
    ''' Wrapping the calls in BeginUpdate and EndUpdate stops the tree from redrawing between the
    ''' collapse and the scroll to the top.
    ''' </summary>
    Private Sub CollapseTree(ByVal Tree As TreeView)
        Tree.BeginUpdate()
        Tree.CollapseAll()
        ScrollTreeToTop(Tree)
        Tree.EndUpdate()
    End Sub


    ''' <summary>
    ''' Opens the permission editor with the source PK and IsCopy True. On OK the saved copy's PK
    ''' and category become the current item.
    ''' </summary>
    Private Sub CopyPermission()

        Dim frmPermEdit As IPermissionForm = Me.CreatePermissionForm(_ProjectPK, _CurrentSecurityItem.pkValue, _CurrentSecurityItem.Category, True)
        If DirectCast(frmPermEdit, Form).ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            _CurrentSecurityItem = New SecurityItem(CType(Me.tvType.SelectedNode.Tag, SecurityItem).ItemType, frmPermEdit.PermissionsBO.pm_pk, frmPermEdit.PermissionsBO.pm_Category)
            LoadTreeView()
            lvDetail_SetSelected(frmPermEdit.PermissionsBO.pm_pk)
        End If
        DirectCast(frmPermEdit, Form).Close()
        DirectCast(frmPermEdit, Form).Dispose()

    End Sub

    ''' <summary>
    ''' Positions the form-level Permissions object on the current PK and puts that row's key on the
    ''' clipboard.
    ''' </summary>
    Private Sub CopyPermissionKey()
        Permissions.SeekToPrimaryKey(_CurrentSecurityItem.pkValue)
        Clipboard.SetText(Permissions.pm_Key)

    End Sub


    ''' <summary>
    ''' The third argument, True, opens RestrictionEditor in copy mode for the current set. The new
    ''' set's PK is selected after the reload.
    ''' </summary>
    Private Sub CopyRestriction()

        Using frmRestriction As New RestrictionEditor(_ProjectPK, _CurrentSecurityItem.pkValue, True)
            If frmRestriction.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                _CurrentSecurityItem = New SecurityItem(CType(tvType.SelectedNode.Tag, SecurityItem).ItemType, frmRestriction.Restrictions.rs_pk)
                LoadTreeView()
                Me.lvDetail_SetSelected(frmRestriction.Restrictions.rs_pk)

            End If
            frmRestriction.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Copying takes two dialogs: RoleCopyDialog first picks a role, with the selected node's text
    ''' as its starting name. Then RoleEditor gets the source PK, the picked role PK and the copy
    ''' flag. Cancelling the first dialog skips the editor.
    ''' </summary>
    Private Sub CopyRole()

        Using frmRoleCopyDialog As New RoleCopyDialog(_ProjectPK, tvType.SelectedNode.Text)
            If frmRoleCopyDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Using frmRole As New RoleEditor(_ProjectPK, _CurrentSecurityItem.pkValue, frmRoleCopyDialog.SelectedRolePK, True)
                    If frmRole.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        ' The current item is a RolesChild carrying the new role's PK. The detail
                        ' list is requeried before the tree is rebuilt.
                        _CurrentSecurityItem = New SecurityItem(NodeType.RolesChild, frmRole.RolePK)
                        lvDetail_Requery(frmRole.RolePK)
                        LoadTreeView()
                    End If
                    frmRole.Close()
                End Using
            End If
            frmRoleCopyDialog.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Follows the same two-step flow as CopyRole, with UserCopyDialog and UserEditor.
    ''' </summary>
    Private Sub CopyUser()

        Using frmUserCopy As New UserCopyDialog(_ProjectPK, tvType.SelectedNode.Text)
            If frmUserCopy.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Using frmUser As New UserEditor(_ProjectPK, _CurrentSecurityItem.pkValue, frmUserCopy.SelectedUserPK, True)
                    If frmUser.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        _CurrentSecurityItem = New SecurityItem(NodeType.UsersChild, frmUser.UserPK)
                        lvDetail_Requery(frmUser.UserPK)
                        LoadTreeView()
                    End If
                    frmUser.Close()
                End Using
            End If
            frmUserCopy.Close()
        End Using

    End Sub

    ''' <summary>
    ''' The Users root is filled with its children before it is added to the tree and registered
    ''' under UsersBase. ExpandAll then opens every level.
    ''' </summary>
    Private Sub CreateUsersNode()
        Dim UsersNode As New TreeNode(RetrieveTextValue("SFSTText - Users"))

        UsersNode.ImageKey = "Users"
        UsersNode.SelectedImageKey = UsersNode.ImageKey
        UsersNode.Tag = New SecurityItem(NodeType.UsersBase, 0)

        LoadUsers(UsersNode)

        tvType.Nodes.Add(UsersNode)
        _SecurityBaseNodes.Add(NodeType.UsersBase, UsersNode)
        UsersNode.ExpandAll()

    End Sub

    ''' <summary>
    ''' Builds the Restriction Sets root the same way as the Users root, registered under
    ''' RestrictionsBase and fully expanded.
    ''' </summary>
    Private Sub CreateRestrictionsNode()

        Dim RestrictionsNode As New TreeNode(RetrieveTextValue("SFSTText - Restriction Sets"))

        RestrictionsNode.ImageKey = "Restrictions"
        RestrictionsNode.SelectedImageKey = RestrictionsNode.ImageKey
        RestrictionsNode.Tag = New SecurityItem(NodeType.RestrictionsBase, 0)

        LoadRestrictions(RestrictionsNode)

        tvType.Nodes.Add(RestrictionsNode)
        _SecurityBaseNodes.Add(NodeType.RestrictionsBase, RestrictionsNode)
        RestrictionsNode.ExpandAll()

    End Sub

    ''' <summary>
    ''' Expand opens only the first level, so categories are visible while their permissions stay
    ''' collapsed, unless the category matched the current item.
    ''' </summary>
    Private Sub CreatePermissionNode()
        Dim PermissionNode As New TreeNode(RetrieveTextValue("SFSTText - Permissions"))

        PermissionNode.ImageKey = "Permissions"
        PermissionNode.SelectedImageKey = PermissionNode.ImageKey
        PermissionNode.Tag = New SecurityItem(NodeType.PermissionsBase, 0)

        CreatePermissionCategoryNodes(PermissionNode)

        tvType.Nodes.Add(PermissionNode)
        _SecurityBaseNodes.Add(NodeType.PermissionsBase, PermissionNode)
        PermissionNode.Expand()

    End Sub

    ''' <summary>
    ''' The preferences node has no children and is not added to _SecurityBaseNodes.
    ''' </summary>
    Private Sub CreatePreferencesNode()
        Dim PreferencesNode As New TreeNode

        PreferencesNode.Text = RetrieveTextValue("SFSTText - Global Preferences")
        PreferencesNode.ImageKey = "Preferences"
        PreferencesNode.SelectedImageKey = "Preferences"
        PreferencesNode.Tag = New SecurityItem(NodeType.Preferences, 0, Nothing)

        tvType.Nodes.Add(PreferencesNode)
    End Sub

    ''' <summary>
    ''' Builds the Roles root the same way as the Users root, registered under RolesBase and fully
    ''' expanded.
    ''' </summary>
    Private Sub CreateRolesNode()
        Dim RolesNode As New TreeNode(RetrieveTextValue("SFSTText - Roles"))

        RolesNode.ImageKey = "Roles"
        RolesNode.SelectedImageKey = RolesNode.ImageKey
        RolesNode.Tag = New SecurityItem(NodeType.RolesBase, 0)

        LoadRoles(RolesNode)

        tvType.Nodes.Add(RolesNode)
        _SecurityBaseNodes.Add(NodeType.RolesBase, RolesNode)
        RolesNode.ExpandAll()

    End Sub

    ''' <summary>
    ''' When the user's data is invalid, a single validity message replaces the Active and
    ''' Administrator lines. Active is shown as the inverse of us_IsInactive.
    ''' </summary>
    Private Function CreateUserTooltip(ByVal User As Security.BusinessObjects.SFSUsersBO) As String
        Dim sb As New StringBuilder(256)
        sb.Append(RetrieveTextValue("SFSTLabel - User Name: "))
        sb.AppendLine(User.us_Username)
        If Not User.IsDataValid Then
            sb.Append(RetrieveTextValue("SFSTText - ValidUser"))
        Else
            sb.Append(RetrieveTextValue("SFSTLabel - Active:") & " ")
            sb.AppendLine(GetYesNo(Not User.us_IsInactive))
            sb.Append(RetrieveTextValue("SFSTLabel - Administrator:") & " ")
            sb.Append(GetYesNo(User.us_IsAdministrator))
        End If
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Build a list of current user's roles and permissions
    ''' </summary>
    ''' <param name="auditType">Type of event to write</param>
    ''' <param name="editor">The editor holding module level dcls for the user being -- added / updated</param>
    Private Sub CreateVerboseAuditRecord(ByVal auditType As SecurityAuditAction, ByVal editor As UserEditor)
        'create name value list for permission roles.
        Dim roleList As New List(Of String)
        Dim permAllowList As New List(Of String)
        Dim permDenyList As New List(Of String)
        ' Loads every role and permission with FillAll(0), then resolves the editor's links by PK.
        ' A link whose PK is not found is skipped silently.
        Using Roles As New Security.BusinessObjects.SFSRolesBO
            Using Perm As New Security.BusinessObjects.SFSPermissionsBO
                Roles.FillAll(0)
                Perm.FillAll(0)
                For Each usrxrol As Security.BusinessObjects.SFSUsersXRolesBO In editor.UsersXRolesBO.GetEnumerable
                    If Roles.SeekToPrimaryKey(usrxrol.ur_rl_pk) Then
                        roleList.Add(Roles.rl_Role)
                    End If
                Next
                For Each usrxPerm As Security.BusinessObjects.SFSUsersXPermissionsBO In editor.UsersXPermissionsBO.GetEnumerable
                    If Perm.SeekToPrimaryKey(usrxPerm.up_pm_pk) Then
                        ' An up_Action of 0 counts as a denial. Any other value goes to the allow
                        ' list.
                        If usrxPerm.up_Action = 0 Then
                            permDenyList.Add(Perm.pm_Key)
                        Else
                            permAllowList.Add(Perm.pm_Key)
                        End If
                    End If
                Next
            End Using
        End Using
        ' Sorting makes the audit lists alphabetical whatever order the links were stored in.
        roleList.Sort()
        permDenyList.Sort()
        permAllowList.Sort()
        Security.SecurityBasics.OnSecurityAuditEvent(New SecurityAuditEventArgs(auditType, _
                                                                          editor.UsersBO.us_DisplayName & " (" & editor.UsersBO.us_Username & ")", _
                                                                          editor.UsersBO.us_pk, _
                                                                          editor.UsersBO.us_Username, _
                                                                          roleList.ToArray, _
                                                                          permDenyList.ToArray, _
                                                                          permAllowList.ToArray))
    End Sub


    ''' <summary>
    ''' Suppresses the automatic delete prompt and shows its own message with the category and the
    ''' child-node count. It then deletes every permission in the category and saves once.
    ''' </summary>
    Private Sub DeletePermissionCategory()
        Dim currentNode As TreeNode = tvType.SelectedNode

        Dim Perm As New Security.BusinessObjects.SFSPermissionsBO()
        ' The local variable keeps the caller's setting so that it can be restored at the end, on
        ' both the Yes and the No path.
        Dim _AutoShowDeleteConfirmation As Boolean = AutoShowDeleteConfirmation
        AutoShowDeleteConfirmation = False

        If ShowMessageByKey("SFSM_PermissionCategoryDelete", _
                            _CurrentSecurityItem.Category, _
                            currentNode.Nodes.Count) = Messaging.MessageFunctionType.Yes Then

            Perm.FillByCategory(currentNode.Text, _ProjectPK)
            ' The loop ends only when MoveFirst finds no row, so it depends on DeleteCurrentRow
            ' taking each row out of the set that MoveFirst walks.
            While Perm.MoveFirst
                Perm.DeleteCurrentRow()
            End While
            Perm.Save()
            LoadTreeView(True)
            lvDetail_Requery()
        End If
        AutoShowDeleteConfirmation = _AutoShowDeleteConfirmation

    End Sub


    ''' <summary>
    ''' Positions on the current permission and deletes it. The tree and the list are reloaded
    ''' whatever DeleteCurrentRow returns.
    ''' </summary>
    Private Sub DeletePermission()

        Permissions.SeekToPrimaryKey(_CurrentSecurityItem.pkValue)
        Permissions.DeleteCurrentRow(False)
        LoadTreeView(True)
        lvDetail_Requery()

    End Sub

    ''' <summary>
    ''' The tree is reloaded only when DeleteCurrentRow returns a positive count. A result of zero
    ''' leaves the tree unchanged.
    ''' </summary>
    Private Sub DeleteRole()

        Roles.SeekToPrimaryKey(_CurrentSecurityItem.pkValue)

        If Roles.DeleteCurrentRow(False) > 0 Then LoadTreeView(True)

    End Sub

    ''' <summary>
    ''' Works like DeleteRole: the tree is rebuilt only when the user delete reports at least one
    ''' row.
    ''' </summary>
    Private Sub DeleteUser()
        Users.SeekToPrimaryKey(_CurrentSecurityItem.pkValue)

        If Users.DeleteCurrentRow(False) > 0 Then LoadTreeView(True)

    End Sub

    ''' <summary>
    ''' Works like DeleteRole for the current restriction set.
    ''' </summary>
    Private Sub DeleteRestriction()

        Restrictions.SeekToPrimaryKey(_CurrentSecurityItem.pkValue)
        If Restrictions.DeleteCurrentRow(False) > 0 Then LoadTreeView(True)

    End Sub


    ''' <summary>
    ''' Passes Nothing as the category. On OK the category is read back from the saved row, so a
    ''' category changed in the editor is followed.
    ''' </summary>
    Private Sub EditPermission()


        Dim frmPermEdit As IPermissionForm = Me.CreatePermissionForm(_ProjectPK, _CurrentSecurityItem.pkValue, Nothing, False)
        If DirectCast(frmPermEdit, Form).ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            _CurrentSecurityItem = New SecurityItem(CType(Me.tvType.SelectedNode.Tag, SecurityItem).ItemType, frmPermEdit.PermissionsBO.pm_pk, frmPermEdit.PermissionsBO.pm_Category)
            LoadTreeView()
            lvDetail_SetSelected(frmPermEdit.PermissionsBO.pm_pk)
        End If
        DirectCast(frmPermEdit, Form).Close()
        DirectCast(frmPermEdit, Form).Dispose()

    End Sub


    ''' <summary>
    ''' Edits the current restriction set. On OK the saved PK becomes the current item and is
    ''' selected after the reload.
    ''' </summary>
    Private Sub EditRestriction()

        Using frmRestriction As New RestrictionEditor(_ProjectPK, _CurrentSecurityItem.pkValue)
            If frmRestriction.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                _CurrentSecurityItem = New SecurityItem(CType(tvType.SelectedNode.Tag, SecurityItem).ItemType, frmRestriction.Restrictions.rs_pk)
                LoadTreeView()
                Me.lvDetail_SetSelected(frmRestriction.Restrictions.rs_pk)
            End If
            frmRestriction.Close()
        End Using

    End Sub


    ''' <summary>
    ''' Edits the current role. The editor is closed and disposed whether or not the user confirmed.
    ''' </summary>
    Private Sub EditRole()
        Dim frmRole As New RoleEditor(_ProjectPK, _CurrentSecurityItem.pkValue)
        If frmRole.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            _CurrentSecurityItem = New SecurityItem(CType(Me.tvType.SelectedNode.Tag, SecurityItem).ItemType, frmRole.RolesBO.rl_pk)
            LoadTreeView()
            lvDetail_SetSelected(frmRole.RolesBO.rl_pk)
        End If
        frmRole.Close()
        frmRole.Dispose()
    End Sub


End Class
