''' <summary>Jobs 12, 17-20, 26, 27, 32-37, 41-45: the security editor (SecurityDialog) in runtime mode and in design-time
''' mode, driven through its own tree, list, tool bar, menus and buttons under Xvfb, on a database of its own.</summary>
<Collection(TestDatabase.Collection)>
Public Class SecurityDialogTests
    Implements IDisposable

    Private ReadOnly _Db As New TestDatabase()
    Private _Dialog As SecurityDialog

    Public Sub Dispose() Implements IDisposable.Dispose
        _Dialog?.Dispose()
        ' A design-time editor marks the whole process as design time (a Shared flag it only ever sets): clear it.
        GetType(SecurityDialog).GetField("_IsDesignTime", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
        _Db.Dispose()
    End Sub

    ''' <summary>Users bob (1), alice (2), carol (3, inactive) and dave (4, administrator); permissions Orders.View (1),
    ''' Orders.Edit (2) and Reports.Run (3, blocked with the default message); roles Clerks (1), Managers (2) and Temps (3);
    ''' the restriction set Office hours (1) with an item for every workstation and one for PC1.</summary>
    Private Sub Seed()
        For Each name As String In {"bob", "alice", "carol", "dave"}
            Dim user As BusinessObjects.SFSUsersBO = UserTests.NewUser(name, "Kx9#mPq2")
            user.us_IsInactive = name = "carol"
            user.us_IsAdministrator = name = "dave"
            Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, user.Save())
        Next
        _Db.Execute("INSERT INTO SFSPermissions (pm_Key, pm_Category, pm_Description, pm_BlockedAction) VALUES ('Orders.View', 'Orders', 'See orders', 0), ('Orders.Edit', 'Orders', 'Change orders', 0), ('Reports.Run', 'Reports', 'Run reports', 1)")
        _Db.Execute("INSERT INTO SFSRestrictions (rs_Name, rs_Description) VALUES ('Office hours', 'Weekdays')")
        _Db.Execute("INSERT INTO SFSRestrictionItems (ri_rs_pk, ri_Action, ri_DaysOfWeek, ri_StartTime, ri_EndTime, ri_Workstation) VALUES (1, 2, 62, 480, 1020, '*'), (1, 1, 62, 480, 720, 'PC1')")
        _Db.Execute("INSERT INTO SFSRoles (rl_Role, rl_Description) VALUES ('Clerks', 'Front desk'), ('Managers', ''), ('Temps', 'Seasonal staff')")
        _Db.Execute("INSERT INTO SFSRolesXPermissions (rp_rl_pk, rp_pm_pk, rp_Action, rp_Restriction) VALUES (1, 1, 2, 0), (1, 2, 1, 0), (2, 2, 2, 0), (2, 3, 0, 1), (3, 2, 0, 0)")
        _Db.Execute("INSERT INTO SFSUsersXRoles (ur_us_pk, ur_rl_pk) VALUES (2, 3), (2, 2), (2, 1), (1, 1), (1, 2), (3, 1), (4, 2)")
        _Db.Execute("INSERT INTO SFSUsersXPermissions (up_us_pk, up_pm_pk, up_Action, up_Restriction) VALUES (1, 3, 2, 1)")
    End Sub

    Private Sub Open(ByVal Dialog As SecurityDialog)
        _Dialog = Dialog
        _Dialog.Show()
        Application.DoEvents()
    End Sub

    Private Function Find(Of T As Control)(ByVal Name As String) As T
        Return DirectCast(_Dialog.Controls.Find(Name, True).Single(), T)
    End Function

    Private Shared Function Text(ByVal Key As String) As String
        Return LoginTests.Text(Key)
    End Function

    ''' <summary>Selects the tree node found by its texts from the root, as a click on it does.</summary>
    Private Sub SelectNode(ByVal ParamArray Path() As String)
        Dim nodes As TreeNodeCollection = Find(Of TreeView)("tvType").Nodes
        Dim node As TreeNode = Nothing
        For Each nodeText As String In Path
            node = nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = nodeText)
            nodes = node.Nodes
        Next
        Find(Of TreeView)("tvType").SelectedNode = node
    End Sub

    ''' <summary>The nodes of a tree below a parent (Nothing: the roots) as "text [image]", children indented.</summary>
    Private Function Nodes(ByVal TreeName As String, Optional ByVal Parent As TreeNode = Nothing) As String()
        Dim list As New List(Of String)
        Dim add As Action(Of TreeNodeCollection, String) = Sub(children, indent)
                                                                For Each node As TreeNode In children
                                                                    list.Add(indent & node.Text & " [" & node.ImageKey & "]")
                                                                    add(node.Nodes, indent & "  ")
                                                                Next
                                                            End Sub
        add(If(Parent Is Nothing, Find(Of TreeView)(TreeName).Nodes, Parent.Nodes), String.Empty)
        Return list.ToArray()
    End Function

    ''' <summary>The rows of the list pane: its first columns after the image column, joined by " | ", and the image.</summary>
    Private Function Rows(ByVal Columns As Integer) As String()
        Return Find(Of ListView)("lvDetail").Items.Cast(Of ListViewItem)().Select(Function(i) String.Join(" | ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Take(Columns).Select(Function(s) s.Text)) & " [" & i.ImageKey & "]").ToArray()
    End Function

    Private Function ToolItem(ByVal Name As String) As ToolStripItem
        Return Find(Of ToolStrip)("tsMain").Items(Name)
    End Function

    Private Function MenuItem(ByVal Name As String) As ToolStripItem
        Return Find(Of TreeView)("tvType").ContextMenuStrip.Items(Name)
    End Function

    Private Function StatusText(ByVal StripName As String, ByVal ParamArray LabelNames() As String) As String
        Return String.Join("/", LabelNames.Select(Function(n) Find(Of StatusStrip)(StripName).Items(n).Text.Trim()))
    End Function

    Private Function Detail(ByVal WindowName As String, ByVal ItemName As String) As String
        Return Find(Of VelmeNex.ZennoRia.UI.Windows.Forms.ThemedDetailWindow)(WindowName).Items(ItemName).Value
    End Function

    Private Function Scalar(ByVal Sql As String) As Long
        Return CLng(_Db.Execute(Sql))
    End Function

    ' Job 12 and 17: the runtime editor opens (audited) on All Users; each base node and category shows its list with
    ' its count, a picked row becomes the current item, and the design-time commands are hidden.
    <Fact>
    Public Sub RuntimeEditorOpensOnAllUsersAndListsEachBranch()
        Seed()
        Dim audits As New List(Of SecurityAuditAction)
        Dim audit As EventHandler(Of SecurityAuditEventArgs) = Sub(sender, e) audits.Add(e.Action)
        AddHandler SecurityBasics.SecurityAudit, audit
        Try
            Open(New SecurityDialog())
        Finally
            RemoveHandler SecurityBasics.SecurityAudit, audit
        End Try
        Assert.Equal(SecurityAuditAction.ApplicationOpened, Assert.Single(audits))
        Assert.Equal({Text("SFSTText - Global Preferences"), Text("SFSTText - Users"), Text("SFSTText - Roles"), Text("SFSTText - Permissions"), Text("SFSTText - Restriction Sets")},
                     Find(Of TreeView)("tvType").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Equal(Text("SFSTText - All Users"), Find(Of VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader)("gfhDetail").Title)
        Assert.Equal({"Tester, alice [User]", "Tester, bob [User]", "Tester, dave [User Admin]"}, Rows(1))
        Assert.Equal(Text("SFSTLabel - Items:") & " 3", StatusText("ssMain", "ssLabel"))

        SelectNode(Text("SFSTText - Roles"))
        Assert.Equal({"Clerks | Front desk [Role]", "Managers |  [Role]", "Temps | Seasonal staff [Role]"}, Rows(2))
        Assert.False(ToolItem("tsMain_RolesEdit").Enabled)
        Find(Of ListView)("lvDetail").Items(2).Selected = True
        Assert.True(ToolItem("tsMain_RolesEdit").Enabled)
        SelectNode(Text("SFSTText - Permissions"), "Orders")
        Assert.Equal(Text("SFSTLabel - Permission Category:") & " Orders", Find(Of VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader)("gfhDetail").Title)
        Assert.Equal({"Orders.Edit | Orders | Change orders [Permission]", "Orders.View | Orders | See orders [Permission]"}, Rows(3))
        SelectNode(Text("SFSTText - Restriction Sets"))
        Assert.Equal({"Office hours | Weekdays [Restriction]"}, Rows(2))
        Assert.Equal(Text("SFSTLabel - Items:") & " 1", StatusText("ssMain", "ssLabel"))

        Assert.False(ToolItem("tsMain_PermissionAdd").Available)
        Assert.False(ToolItem("tsMain_UserDelete").Available)
        Assert.False(MenuItem("cmType_PermissionCopyKey").Available)
    End Sub

    ' Job 18: Hide Inactive (checked at first) hides the inactive user in the tree and the list; unchecking it shows
    ' him, and the two menu items follow the tool bar button.
    <Fact>
    Public Sub HideInactiveUsersTogglesThemInTreeAndList()
        Seed()
        Open(New SecurityDialog())
        Dim usersNode As TreeNode = Find(Of TreeView)("tvType").Nodes(1)
        Assert.DoesNotContain("Tester, carol [User Inactive]", Nodes("tvType", usersNode))
        ToolItem("tsMain_UsersFilter").PerformClick()
        usersNode = Find(Of TreeView)("tvType").Nodes(1)
        Assert.Contains("Tester, carol [User Inactive]", Nodes("tvType", usersNode))
        Assert.Contains("Tester, carol [User Inactive]", Rows(1))
        Assert.False(DirectCast(MenuItem("cmType_UserFilter"), ToolStripMenuItem).Checked)
        MenuItem("cmType_UserFilter").PerformClick()
        Assert.True(DirectCast(ToolItem("tsMain_UsersFilter"), ToolStripButton).Checked)
        Assert.Equal({"Tester, alice [User]", "Tester, bob [User]", "Tester, dave [User Admin]"}, Rows(1))
    End Sub

    ' Job 19: a user's details, roles and permissions: inherited ones take the highest action of the user's roles
    ' (alice's Orders.Edit: blocked, granted, read-only in her three roles), an override replaces the inherited entry in
    ' the combined branch, also where the host gives the key and its category texts of their own (bob's Reports.Run).
    <Fact>
    Public Sub UserPaneShowsRolesAndInheritedOverriddenAndCombinedPermissions()
        Seed()
        Open(New SecurityDialog())
        SelectNode(Text("SFSTText - Users"), "Tester, alice")
        Assert.Equal({"alice", Text("SFSTText - Yes"), Text("SFSTText - No")}, {"UserName", "Active", "Administrator"}.Select(Function(i) Detail("tdwUser", i)))
        Assert.Equal({"Clerks [Role]", "Managers [Role]", "Temps [Role]"}, Nodes("tvUsersRoles"))
        Assert.Equal("3", Find(Of StatusStrip)("ssUserRoles").Items("lblUserRolesAssigned").Text)
        Dim branches As TreeNodeCollection = Find(Of TreeView)("tvUsersPermissions").Nodes
        Assert.Equal({"Orders [Permission Category]", "  Orders.Edit [Granted]", "  Orders.View [Granted]", "Reporting [Permission Category]", "  Run reports [Blocked]"}, Nodes(Nothing, branches(0)))
        Assert.Equal(Nodes(Nothing, branches(0)), Nodes(Nothing, branches(2)))
        Assert.Equal("2/1/0", StatusText("ssUserPermissions", "lblUserPermissionGranted", "lblUserPermissionsDenied", "lblUserPermissionsReadOnly"))

        SelectNode(Text("SFSTText - Users"), "Tester, bob")
        branches = Find(Of TreeView)("tvUsersPermissions").Nodes
        Assert.Equal({"Reporting [Permission Category]", "  Run reports [Granted]"}, Nodes(Nothing, branches(1)))
        Assert.Equal({"Orders [Permission Category]", "  Orders.Edit [Granted]", "  Orders.View [Granted]", "Reporting [Permission Category]", "  Run reports [Granted]"}, Nodes(Nothing, branches(2)))
        Assert.Equal("3/0/0", StatusText("ssUserPermissions", "lblUserPermissionGranted", "lblUserPermissionsDenied", "lblUserPermissionsReadOnly"))
    End Sub

    ' Job 27: a role's description ("---" for none) and auditing, its permissions by category with their counts, and
    ' its users with the administrator's image.
    <Fact>
    Public Sub RolePaneShowsPermissionsAndUsers()
        Seed()
        Open(New SecurityDialog())
        SelectNode(Text("SFSTText - Roles"), "Managers")
        Assert.Equal("---", Detail("tdwRole", "Description"))
        Assert.Equal({"Orders [Permission Category]", "  Orders.Edit [Granted]", "Reporting [Permission Category]", "  Run reports [Blocked]"}, Nodes("tvRolesPermissions"))
        Assert.Equal("1/1/0", StatusText("ssRolePermissions", "lblRolePermissionsGranted", "lblRolePermissionsDenied", "lblRolePermissionsReadOnly"))
        Assert.Equal({"Tester, alice [User]", "Tester, bob [User]", "Tester, dave [User Admin]"}, Nodes("tvRolesUsers"))
        Assert.Equal("3", Find(Of StatusStrip)("ssRoleUsers").Items("lblRoleUsersAssigned").Text)
        SelectNode(Text("SFSTText - Roles"), "Temps")
        Assert.Equal("Seasonal staff", Detail("tdwRole", "Description"))
        Assert.Equal({"Tester, alice [User]"}, Nodes("tvRolesUsers"))
    End Sub

    ' Job 33: a permission's roles with their actions, and its users, one node each with the highest action of their
    ' roles (alice and bob are in several) and a user's override first under him; counts by action.
    <Fact>
    Public Sub PermissionPaneShowsItsRolesAndUsers()
        Seed()
        Open(New SecurityDialog())
        SelectNode(Text("SFSTText - Permissions"), "Orders", "Orders.Edit")
        Assert.Equal({"Clerks [ReadOnly]", "Managers [Granted]", "Temps [Blocked]"}, Nodes("tvPermissionsRoles"))
        Assert.Equal("1/1/1", StatusText("ssPermissionRoles", "lblPermissionRolesGranted", "lblPermissionRolesDenied", "lblPermissionRolesReadOnly"))
        Dim role As String = Text("SFSTLabel - Role:") & " "
        Assert.Equal({"Tester, bob [Granted]", "  " & role & "Clerks [ReadOnly]", "  " & role & "Managers [Granted]",
                      "Tester, alice [Granted]", "  " & role & "Clerks [ReadOnly]", "  " & role & "Managers [Granted]", "  " & role & "Temps [Blocked]",
                      "Tester, carol [ReadOnly]", "  " & role & "Clerks [ReadOnly]", "Tester, dave [Granted]", "  " & role & "Managers [Granted]"}, Nodes("tvPermissionsUsers"))
        Assert.Equal("3/0/1", StatusText("ssPermissionUsers", "lblPermissionUsersGranted", "lblPermissionUsersDenied", "lblPermissionUsersReadOnly"))

        SelectNode(Text("SFSTText - Permissions"), "Reporting", "Run reports")
        Assert.Equal(SecurityBasics.DefaultBlockedMsg & Text("SFSTText - Default"), Detail("tdwPermission", "DeniedMessage"))
        Assert.Equal({"Tester, bob [Granted]", "  " & Text("SFSTText - User Override") & " [Granted]", "  " & role & "Managers [Blocked]",
                      "Tester, alice [Blocked]", "  " & role & "Managers [Blocked]", "Tester, dave [Blocked]", "  " & role & "Managers [Blocked]"}, Nodes("tvPermissionsUsers"))
    End Sub

End Class
