' Builds the security editor's navigation tree and the detail list beside it, and sets every
' visible caption from localized text. LoadTreeView refills the Preferences, Users, Roles and,
' when enabled, the Permissions and Restrictions collections for _ProjectPK. It then rebuilds the
' tree and reselects the item saved from _CurrentSecurityItem. lvDetail_Format picks a column
' layout from the type of _CurrentSecurityItem, and each layout method hands lvDetail a
' ListViewPopulationSettings naming the business object, the fields and the fill method, then
' calls lvDetail_Requery. Requery runs that fill with the project key and the optional category,
' then updates the item count or falls back to the base node when nothing comes back.
Imports System.DirectoryServices
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Security.BusinessObjects
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.Security.Cryptography

Partial Public Class SecurityDialog
    Inherits StandardForm

#Region " Tree View Methods "

    ''' <summary>
    ''' Rebuilds the whole tree from freshly loaded data for the current project. IsDelete is used
    ''' only by being passed on to SelectNode together with the item that was selected before the
    ''' rebuild.
    ''' </summary>
    Private Sub LoadTreeView(ByVal IsDelete As Boolean)
        ' Save the current node
        Dim CurrentNodeId As SecurityItem = _CurrentSecurityItem
        ' BeginUpdate here and EndUpdate at the end keep the tree from redrawing after each of the
        ' many node additions, and SelectNode also runs inside this pair.
        tvType.BeginUpdate()
        tvType.Nodes.Clear()
        ' The base and category node caches are cleared together with tvType.Nodes so they never
        ' hold nodes from the previous build.
        _SecurityBaseNodes.Clear()
        _SecurityCategoryNodes.Clear()
        ' Each collection is refilled for _ProjectPK immediately before the node that presents it
        ' is created, so every branch reflects the same reload.
        Preferences.FillAll(_ProjectPK)
        CreatePreferencesNode()

        ' Load Users
        Users.FillAll(_ProjectPK)
        CreateUsersNode()

        ' Load Roles
        Roles.FillAll(_ProjectPK)
        CreateRolesNode()

        ' Load Permission
        If Not _ShowPermissions Then
        Else
            ' Permissions are loaded and shown only when _ShowPermissions is set; otherwise the
            ' tree gets no permission branch at all.
            Permissions.FillAll(_ProjectPK)
            CreatePermissionNode()
        End If

        ' Load Restriction
        If Not _ShowRestrictionSets Then
        Else
            ' Restrictions follow the same rule, loaded and added only when _ShowRestrictionSets
            ' is set.
            Restrictions.FillAll(_ProjectPK)
            CreateRestrictionsNode()
        End If

        ' This will select the node and focus on the node
        SelectNode(CurrentNodeId, IsDelete)
        tvType.EndUpdate()
    End Sub


    ''' <summary>
    ''' Adds one child node per user to ParentNode, ordered by last name and then first name. The
    ''' sort on the shared Users collection is changed only for this walk and put back afterwards,
    ''' so other code that reads Users keeps its previous order.
    ''' </summary>
    Private Sub LoadUsers(ByVal ParentNode As TreeNode)
        Dim UserNode As TreeNode
        Dim SaveSort As String = Users.Sort
        Dim ToolTip As String

        Users.Sort = "us_LastName, us_FirstName"

        ' MoveFirst returns False on an empty collection, in which case no nodes are added and
        ' only the sort is restored.
        If Not Users.MoveFirst() Then
        Else
            Do
                ' Inactive users are skipped only while the Hide Inactive toolbar toggle is
                ' checked; otherwise every user gets a node.
                If Not (tsMain_UsersFilter.Checked AndAlso Users.us_IsInactive) Then
                    ' create a node
                    UserNode = New TreeNode
                    UserNode.Text = Users.us_DisplayName

                    ' The icon is chosen by precedence: invalid data wins over inactive, which
                    ' wins over administrator. For example, an inactive administrator with valid
                    ' data shows "User Inactive", and an administrator with invalid data shows
                    ' "User Bad". Only the invalid case tags the node as UsersInvalid; every other
                    ' case uses UsersChild with the same us_pk.
                    If Not Users.IsDataValid() Then
                        UserNode.ImageKey = "User Bad"
                        UserNode.SelectedImageKey = "User Bad"
                        UserNode.Tag = New SecurityItem(NodeType.UsersInvalid, Users.us_pk)
                    Else
                        If Users.us_IsInactive Then
                            UserNode.ImageKey = "User Inactive"
                            UserNode.SelectedImageKey = "User Inactive"
                            UserNode.Tag = New SecurityItem(NodeType.UsersChild, Users.us_pk)
                        Else
                            If Users.us_IsAdministrator Then
                                UserNode.ImageKey = "User Admin"
                                UserNode.SelectedImageKey = "User Admin"
                                UserNode.Tag = New SecurityItem(NodeType.UsersChild, Users.us_pk)
                            Else
                                UserNode.ImageKey = "User"
                                UserNode.SelectedImageKey = "User"
                                UserNode.Tag = New SecurityItem(NodeType.UsersChild, Users.us_pk)
                            End If
                        End If
                    End If

                    ' The tooltip is built from the record the collection is positioned on, so it
                    ' has to be created before MoveNext advances.
                    ToolTip = CreateUserTooltip(Users)

                    UserNode.ToolTipText = ToolTip
                    ParentNode.Nodes.Add(UserNode)
                End If
            Loop Until Not Users.MoveNext()
        End If

        Users.Sort = SaveSort
    End Sub

#End Region

#Region "Load Dialog"

    ''' <summary>
    ''' Sets every caption and tooltip from the localization store by key. The toolbar, the type
    ''' context menu and the per-list context menus reuse the same key for the same action, so one
    ''' translation updates all of them.
    ''' </summary>
    Private Sub LocalizeControls()

        ' Main Form
        ghMain.Title = Localization.RetrieveTextValue("SFSTText - SecurityEditorTitle")

        tsMain_UsersLabel.Text = Localization.RetrieveTextValue("SFSTLabel - Users:")
        tsMain_RolesLabel.Text = Localization.RetrieveTextValue("SFSTLabel - Roles:")
        tsMain_PermissionLabel.Text = Localization.RetrieveTextValue("SFSTLabel - Permissions:")
        tsMain_RestrictionLabel.Text = Localization.RetrieveTextValue("SFSTLabel - Restrictions:")
        tsMain_ProjectLabel.Text = Localization.RetrieveTextValue("SFSTLabel - Projects:")
        tsMain_UsersFilter.Text = Localization.RetrieveTextValue("SFSTText - Hide Inactive")

        ' Tooltips

        tsMain_UsersAdd.ToolTipText = Localization.RetrieveTextValue("SFST_TT - UserAdd")
        tsMain_UserDelete.ToolTipText = Localization.RetrieveTextValue("SFST_TT - UserDelete")
        tsMain_UsersEdit.ToolTipText = Localization.RetrieveTextValue("SFST_TT - UserEdit")
        tsMain_UsersFilter.ToolTipText = Localization.RetrieveTextValue("SFST_TT - UserFilter")
        tsMain_RolesAdd.ToolTipText = Localization.RetrieveTextValue("SFST_TT - RoleAdd")
        tsMain_RolesDelete.ToolTipText = Localization.RetrieveTextValue("SFST_TT - RoleDelete")
        tsMain_RolesEdit.ToolTipText = Localization.RetrieveTextValue("SFST_TT - RoleEdit")
        tsMain_PermissionAdd.ToolTipText = Localization.RetrieveTextValue("SFST_TT - PermissionAdd")
        tsMain_PermissionDelete.ToolTipText = Localization.RetrieveTextValue("SFST_TT - PermissionDelete")
        tsMain_PermissionEdit.ToolTipText = Localization.RetrieveTextValue("SFST_TT - PermissionEdit")
        tsMain_RestrictionAdd.ToolTipText = Localization.RetrieveTextValue("SFST_TT - RestrictionAdd")
        tsMain_RestrictionDelete.ToolTipText = Localization.RetrieveTextValue("SFST_TT - RestrictionDelete")
        tsMain_RestrictionEdit.ToolTipText = Localization.RetrieveTextValue("SFST_TT - RestrictionEdit")
        tsMain_ProjectProperties.ToolTipText = Localization.RetrieveTextValue("SFST_TT - ProjectProperties")
        tsMain_Exit.ToolTipText = Localization.RetrieveTextValue("SFST_TT - Exit")

        ' Context menu for type
        cmType_PermissionAdd.Text = Localization.RetrieveTextValue("SFST_CM - Permission New")
        cmType_PermissionCopy.Text = Localization.RetrieveTextValue("SFST_CM - Permission Copy")
        cmType_PermissionCopyKey.Text = Localization.RetrieveTextValue("SFST_CM - Permission Copy Key")
        cmType_PermissionCopyKey.ToolTipText = Localization.RetrieveTextValue("SFST_CM - Permission Copy Key_Tooltip")
        cmType_PermissionDelete.Text = Localization.RetrieveTextValue("SFST_CM - Permission Delete")
        cmType_PermissionEdit.Text = Localization.RetrieveTextValue("SFST_CM - Permission Edit")
        cmType_RestrictionAdd.Text = Localization.RetrieveTextValue("SFST_CM - Restriction New")
        cmType_RestrictionCopy.Text = Localization.RetrieveTextValue("SFST_CM - Restriction Copy")
        cmType_RestrictionDelete.Text = Localization.RetrieveTextValue("SFST_CM - Restriction Delete")
        cmType_RestrictionEdit.Text = Localization.RetrieveTextValue("SFST_CM - Restriction Edit")
        cmType_RoleAdd.Text = Localization.RetrieveTextValue("SFST_CM - Role New")
        cmType_RoleCopy.Text = Localization.RetrieveTextValue("SFST_CM - Role Copy")
        cmType_RoleDelete.Text = Localization.RetrieveTextValue("SFST_CM - Role Delete")
        cmType_RoleEdit.Text = Localization.RetrieveTextValue("SFST_CM - Role Edit")
        cmType_UserAdd.Text = Localization.RetrieveTextValue("SFST_CM - User New")
        cmType_UserCopy.Text = Localization.RetrieveTextValue("SFST_CM - User Copy")
        cmType_UserDelete.Text = Localization.RetrieveTextValue("SFST_CM - User Delete")
        cmType_UserEdit.Text = Localization.RetrieveTextValue("SFST_CM - User Edit")
        cmType_UserFilter.Text = Localization.RetrieveTextValue("SFST_CM - User Filter")

        ' Context menu for Permissions
        cmPermissions_Add.Text = Localization.RetrieveTextValue("SFST_CM - Permission New")
        cmPermissions_Copy.Text = Localization.RetrieveTextValue("SFST_CM - Permission Copy")
        cmPermissions_CopyKey.Text = Localization.RetrieveTextValue("SFST_CM - Permission Copy Key")
        cmPermissions_CopyKey.ToolTipText = Localization.RetrieveTextValue("SFST_CM - Permission Copy Key_Tooltip")
        cmPermissions_Delete.Text = Localization.RetrieveTextValue("SFST_CM - Permission Delete")
        cmPermissions_Edit.Text = Localization.RetrieveTextValue("SFST_CM - Permission Edit")

        ' Context menu for Restrictions
        cmRestrictions_Add.Text = Localization.RetrieveTextValue("SFST_CM - Restriction New")
        cmRestrictions_Copy.Text = Localization.RetrieveTextValue("SFST_CM - Restriction Copy")
        cmRestrictions_Delete.Text = Localization.RetrieveTextValue("SFST_CM - Restriction Delete")
        cmRestrictions_Edit.Text = Localization.RetrieveTextValue("SFST_CM - Restriction Edit")

        ' Context menu for Roles
        cmRoles_Add.Text = Localization.RetrieveTextValue("SFST_CM - Role New")
        cmRoles_Copy.Text = Localization.RetrieveTextValue("SFST_CM - Role Copy")
        cmRoles_Delete.Text = Localization.RetrieveTextValue("SFST_CM - Role Delete")
        cmRoles_Edit.Text = Localization.RetrieveTextValue("SFST_CM - Role Edit")

        ' Context menu for Users
        cmUsers_UserAdd.Text = Localization.RetrieveTextValue("SFST_CM - User New")
        cmUsers_UserCopy.Text = Localization.RetrieveTextValue("SFST_CM - User Copy")
        cmUsers_UserDelete.Text = Localization.RetrieveTextValue("SFST_CM - User Delete")
        cmUsers_UserEdit.Text = Localization.RetrieveTextValue("SFST_CM - User Edit")
        cmUsers_UserFilter.Text = Localization.RetrieveTextValue("SFST_CM - User Filter")


        ' PERMISSION
        ssRestrictionRoles_Label1.Text = Localization.RetrieveTextValue("SFSTLabel - Role-Permissions:")
        ssRestrictionUsers_Label1.Text = Localization.RetrieveTextValue("SFSTLabel - User-Permissions:")
        lblPermissionsRoles.Text = Localization.RetrieveTextValue("SFSTLabel - Roles:")
        lblPermissionUsers.Text = Localization.RetrieveTextValue("SFSTLabel - Users:")

        ' Items of tdwPermission and tdwRole are looked up by name, so these strings have to match
        ' the item names defined on those controls.
        tdwPermission.Items("DeniedAction").Description = Localization.RetrieveTextValue("SFSTLabel - DeniedAction")
        tdwPermission.Items("DeniedMessage").Description = Localization.RetrieveTextValue("SFSTLabel - DeniedMessage")
        tdwPermission.Items("Description").Description = Localization.RetrieveTextValue("SFSTLabel - Description:")
        tdwPermission.Items("Auditing").Description = Localization.RetrieveTextValue("SFSTLabel - Auditing:")


        ' ROLES
        lblRolePermssions.Text = Localization.RetrieveTextValue("SFSTLabel - Permissions:")
        lblRoleUsers.Text = Localization.RetrieveTextValue("SFSTLabel - Users:")

        tdwRole.Items("Description").Description = Localization.RetrieveTextValue("SFSTLabel - Description:")
        tdwRole.Items("Auditing").Description = Localization.RetrieveTextValue("SFSTLabel - Auditing:")


        ' USERS
        lblUserRoles.Text = Localization.RetrieveTextValue("SFSTLabel - Roles:")
        lblUserPermissions.Text = Localization.RetrieveTextValue("SFSTLabel - Permissions:")

        lblTitle.Text = Localization.RetrieveTextValue("SFSTText - InvalidUser")
        lblMessage.Text = Localization.RetrieveTextValue("SFSTText - ValidUser")

    End Sub

#End Region

#Region "ListView Setup Methods"

    ''' <summary>
    ''' Chooses the list layout for the selected tree item. The permissions base node and a
    ''' permission category both use the permissions layout. Child nodes and any other type leave
    ''' the list as it is, and SetEnableStatus runs in every case so command availability follows
    ''' the current selection.
    ''' </summary>
    Private Sub lvDetail_Format()
        Select Case _CurrentSecurityItem.ItemType
            Case NodeType.UsersBase
                lvDetail_FormatUsers()
            Case NodeType.RolesBase
                lvDetail_FormatRoles()
            Case NodeType.PermissionsBase, NodeType.PermissionsCategory
                lvDetail_FormatPermissions()
            Case NodeType.RestrictionsBase
                lvDetail_FormatRestrictions()
            Case NodeType.UsersChild, NodeType.RolesChild, NodeType.PermissionsChild
            Case Else
        End Select

        SetEnableStatus()
    End Sub

    ''' <summary>
    ''' Lays out five columns: an unlabeled 24-pixel lead column, then key, category, description
    ''' and created date. Each column is paired by position with an entry in FormatColumns.
    ''' </summary>
    Private Sub lvDetail_FormatPermissions()
        Dim Settings As New ListViewPopulationSettings
        Dim ColKey As String = Localization.RetrieveTextValue("SFSTText - Permission Key")
        Dim ColCategory As String = Localization.RetrieveTextValue("SFSTText - Category")
        Dim ColDescription As String = Localization.RetrieveTextValue("SFSTText - Description")
        Dim ColCreated As String = Localization.RetrieveTextValue("SFSTText - Created")

        lvDetail.BeginUpdate()
        lvDetail.Clear()
        lvDetail.Columns.Add("", 24, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColKey, 260, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColCategory, 125, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColDescription, 250, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColCreated, 140, HorizontalAlignment.Left)

        With Settings
            ' Business Object
            .BusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSPermissionsBO"

            ' Display Fields
            .DisplayFieldNames.AddRange(New String() {"pm_Key", "pm_Category", "pm_Description", _
                                                      "pm_CreatedAt"})

            ' The format entries line up one-to-one with the columns. The lead column gets an
            ' empty formatted string, key, category and description are left to be filled through
            ' an event, and "{3}" takes the fourth display field, pm_CreatedAt, for the Created
            ' column.
            .FormatColumns.Add("", ListViewColumnPopulationType.FormattedString)
            .FormatColumns.Add("", ListViewColumnPopulationType.PopulatedThroughEvent)
            .FormatColumns.Add("", ListViewColumnPopulationType.PopulatedThroughEvent)
            .FormatColumns.Add("", ListViewColumnPopulationType.PopulatedThroughEvent)
            .FormatColumns.Add("{3}", ListViewColumnPopulationType.FormattedString)

            ' The fill string gives the method name, then its parameter types after a semicolon.
            ' FillByCategory takes a String and an Int32, which matches the Requery overload that
            ' passes the category ahead of the project key. Any other item type leaves
            ' MethodToExecute unset.
            Select Case _CurrentSecurityItem.ItemType
                Case NodeType.PermissionsBase, NodeType.PermissionsChild
                    .MethodToExecute = "FillAll;System.Int32"
                Case NodeType.PermissionsCategory
                    .MethodToExecute = "FillByCategory;System.String,System.Int32"
                Case Else
            End Select
            .ValueMember = "pm_pk"
        End With

        If IsDesignTime Then
            lvDetail.ContextMenuStrip = cmPermissions
        Else
            lvDetail.ContextMenuStrip = Nothing
        End If

        ' Settings are assigned before lvDetail_Requery so the requery runs the fill just
        ' configured, and EndUpdate comes last so the cleared and refilled list paints once.
        lvDetail.PopulationDataSourceSettings = Settings
        lvDetail_Requery()
        lvDetail.EndUpdate()
    End Sub

    ''' <summary>
    ''' Lays out the restriction sets list as a lead column plus name, description and created date.
    ''' Every column here is a format string, with "{0}" to "{2}" taking rs_Name, rs_Description and
    ''' rs_CreatedAt in order, and FillAll loads every set of the project.
    ''' </summary>
    Private Sub lvDetail_FormatRestrictions()
        Dim Settings As New ListViewPopulationSettings
        Dim ColName As String = Localization.RetrieveTextValue("SFSTText - Restriction Set")
        Dim ColDescription As String = Localization.RetrieveTextValue("SFSTText - Description")
        Dim ColCreated As String = Localization.RetrieveTextValue("SFSTText - Created")

        lvDetail.BeginUpdate()
        lvDetail.Clear()
        lvDetail.Columns.Add("", 24, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColName, 125, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColDescription, 300, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColCreated, 140, HorizontalAlignment.Left)

        With Settings
            ' Business Object
            .BusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionsBO"

            ' Display Fields
            .DisplayFieldNames.AddRange(New String() {"rs_Name", "rs_Description", "rs_CreatedAt"})

            .FormatColumns.Add("", ListViewColumnPopulationType.FormattedString)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.FormattedString)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.FormattedString)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.FormattedString)

            .MethodToExecute = "FillAll;System.Int32"
            .ValueMember = "rs_pk"
        End With

        lvDetail.ContextMenuStrip = cmRestrictions

        lvDetail.PopulationDataSourceSettings = Settings
        lvDetail_Requery()
        lvDetail.EndUpdate()
    End Sub

    ''' <summary>
    ''' In the role layout, role name and description are filled through an event, while "{2}"
    ''' places the third display field, rl_CreatedAt, in the Created column.
    ''' </summary>
    Private Sub lvDetail_FormatRoles()
        Dim Settings As New ListViewPopulationSettings
        Dim ColRole As String = Localization.RetrieveTextValue("SFSTText - Role")
        Dim ColDescription As String = Localization.RetrieveTextValue("SFSTText - Description")
        Dim ColCreated As String = Localization.RetrieveTextValue("SFSTText - Created")

        lvDetail.BeginUpdate()
        lvDetail.Clear()
        lvDetail.Columns.Add("", 24, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColRole, 125, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColDescription, 300, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColCreated, 140, HorizontalAlignment.Left)

        With Settings
            ' Business Object
            .BusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSRolesBO"

            ' Display Fields
            .DisplayFieldNames.AddRange(New String() {"rl_role", "rl_description", "rl_CreatedAt"})

            .FormatColumns.Add("", ListViewColumnPopulationType.FormattedString)
            .FormatColumns.Add("", ListViewColumnPopulationType.PopulatedThroughEvent)
            .FormatColumns.Add("", ListViewColumnPopulationType.PopulatedThroughEvent)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.FormattedString)
            .MethodToExecute = "FillAll;System.Int32"
            .ValueMember = "rl_pk"
        End With

        lvDetail.ContextMenuStrip = cmRoles

        lvDetail.PopulationDataSourceSettings = Settings
        lvDetail_Requery()
        lvDetail.EndUpdate()
    End Sub

    ''' <summary>
    ''' The user list shows only full name and created date, through "{0}" and "{1}". The fill
    ''' method follows the Hide Inactive toggle, FillActiveOnly when it is checked and FillAll
    ''' otherwise, so the list agrees with the tree that LoadUsers builds under the same toggle.
    ''' </summary>
    Private Sub lvDetail_FormatUsers()
        Dim Settings As New ListViewPopulationSettings
        Dim ColName As String = Localization.RetrieveTextValue("SFSTText - User Name")
        Dim ColCreated As String = Localization.RetrieveTextValue("SFSTText - Created")


        ' Format the columns
        lvDetail.BeginUpdate()
        lvDetail.Clear()
        lvDetail.Columns.Add("", 24, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColName, 250, HorizontalAlignment.Left)
        lvDetail.Columns.Add(ColCreated, 145, HorizontalAlignment.Left)

        ' set the population settings
        With Settings
            ' BO
            .BusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersBO"

            ' Properties To Show
            .DisplayFieldNames.AddRange(New String() {"us_FullName", "us_CreatedAt"})

            ' Column Formatting
            .FormatColumns.Add("", ListViewColumnPopulationType.FormattedString)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.FormattedString)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.FormattedString)

            ' Method used to fill the list
            If tsMain_UsersFilter.Checked Then
                .MethodToExecute = "FillActiveOnly;System.Int32"
            Else
                .MethodToExecute = "FillAll;System.Int32"
            End If

            .ValueMember = "us_pk"
        End With

        ' setup for a user
        lvDetail.ContextMenuStrip = cmUsers

        lvDetail.PopulationDataSourceSettings = Settings
        lvDetail_Requery()
        lvDetail.EndUpdate()
    End Sub

    ''' <summary>
    ''' Requeries without reselecting anything; -1 is the value the other overload treats as "no
    ''' item to select".
    ''' </summary>
    Private Sub lvDetail_Requery()
        lvDetail_Requery(-1)
    End Sub

    ''' <summary>
    ''' Reruns the configured fill and reselects ItemPk when it is not -1. While lvDetail is hidden
    ''' nothing happens, and the item count is not updated either.
    ''' </summary>
    Private Sub lvDetail_Requery(ByVal ItemPk As Integer)
        If Not lvDetail.Visible Then
        Else
            ' With no category, only the project key is passed, which matches the single Int32
            ' fill methods. When a category is set, it goes first, which matches FillByCategory.
            If _CurrentSecurityItem.Category Is Nothing Then
                lvDetail.Requery(_ProjectPK)
            Else
                lvDetail.Requery(_CurrentSecurityItem.Category, _ProjectPK)
            End If

            ' An empty result sends the selection back to the base node instead of leaving an
            ' empty list in view, and in that case ItemPk is ignored.
            If lvDetail.Items.Count = 0 Then
                SelectBaseNode()
            Else
                If ItemPk <> -1 Then
                    lvDetail_SetSelected(ItemPk)
                End If
            End If

            ' The status label shows the localized prefix followed by the row count, so twelve
            ' rows end the text with " 12".
            ssLabel.Text = Localization.RetrieveTextValue("SFSTLabel - Items:") & " " & lvDetail.Items.Count.ToString
        End If
    End Sub

    ''' <summary>
    ''' Selects every item whose Tag converts to ItemPk and clears the selection on all the others.
    ''' If no Tag matches, nothing is left selected. CInt throws if a Tag cannot be converted to an
    ''' integer.
    ''' </summary>
    Private Sub lvDetail_SetSelected(ByVal ItemPk As Integer)
        Dim item As ListViewItem
        For Each item In lvDetail.Items
            If CInt(item.Tag) = ItemPk Then
                item.Selected = True
            Else
                item.Selected = False
            End If
        Next
    End Sub


#End Region

End Class
