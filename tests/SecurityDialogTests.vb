''' <summary>The security editor (SecurityDialog) in runtime mode and in design-time
''' mode, driven through its own tree, list, tool bar, menus and buttons under Xvfb, on a database of its own.</summary>
<Collection(TestDatabase.Collection)>
Public Class SecurityDialogTests
    Implements IDisposable

    Private ReadOnly _Db As New TestDatabase()
    Private _Dialog As SecurityDialog

    Public Sub Dispose() Implements IDisposable.Dispose
        _Dialog?.Dispose()
        SecurityBasics.MaximumInvalidLoginAttempts = 3
        ' A design-time editor marks the whole process as design time (a Shared flag it only ever sets): clear it.
        GetType(SecurityDialog).GetField("_IsDesignTime", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
        _Db.Dispose()
    End Sub

    ''' <summary>Users bob (1), alice (2), carol (3, inactive) and dave (4, administrator); permissions Orders.View (1),
    ''' Orders.Edit (2) and Reports.Run (3, blocked with the default message); roles Clerks (1), Managers (2) and Temps (3);
    ''' the restriction set Office hours (1) with an item for every workstation and one for PC1.</summary>
    Private Sub Seed()
        UserTests.SaveUsers({"bob", "alice", "carol", "dave"}, "dave", "carol")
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
        Return DialogCloser.Find(Of T)(_Dialog, Name)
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

    ''' <summary>The security audit events that Work raises.</summary>
    Private Shared Function Audits(ByVal Work As Action) As List(Of SecurityAuditAction)
        Dim raised As New List(Of SecurityAuditAction)
        Dim audit As EventHandler(Of SecurityAuditEventArgs) = Sub(sender, e) raised.Add(e.Action)
        AddHandler SecurityBasics.SecurityAudit, audit
        Try
            Work()
        Finally
            RemoveHandler SecurityBasics.SecurityAudit, audit
        End Try
        Return raised
    End Function

    ' The runtime editor opens (audited) on All Users; each base node and category shows its list with
    ' its count, a picked row becomes the current item, and the design-time commands are hidden.
    <Fact>
    Public Sub RuntimeEditorOpensOnAllUsersAndListsEachBranch()
        Seed()
        Assert.Equal(SecurityAuditAction.ApplicationOpened, Assert.Single(Audits(Sub() Open(New SecurityDialog()))))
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

    ' Hide Inactive (checked at first) hides the inactive user in the tree and the list; unchecking it shows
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

    ' A user's details, roles and permissions: inherited ones take the highest action of the user's roles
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

    ' A role's description ("---" for none) and auditing, its permissions by category with their counts, and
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

    ' A permission's roles with their actions, and its users, one node each with the highest action of their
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

    ' A restriction set's workstations ("*" added) and weekly picture, the role and user permissions that use
    ' it; a user whose data is corrupted shows the corrupted-user image there.
    <Fact>
    Public Sub RestrictionPaneShowsWorkstationsPictureAndWhoUsesIt()
        Seed()
        _Db.Execute("UPDATE SFSUsers SET us_Data = 'corrupted' WHERE us_Username = 'bob'")
        Open(New SecurityDialog())
        SelectNode(Text("SFSTText - Restriction Sets"), "Office hours")
        Dim workstations As ComboBox = Find(Of ComboBox)("cboWorkstation")
        Assert.Equal({"*", "PC1"}, workstations.Items.Cast(Of String)())
        Assert.Equal("*", workstations.Text)
        Dim picture As PictureBox = Find(Of PictureBox)("picContext")
        Dim everywhere As System.Drawing.Image = picture.Image
        workstations.SelectedIndex = 1
        Assert.NotSame(everywhere, picture.Image)
        Assert.Equal({"Managers [Role]", "  Reports [Permission Category]", "    Reports.Run [Blocked]"}, Nodes("tvRestrictionRoles"))
        Assert.Equal("1", StatusText("ssRestrictionRoles", "ssRestrictionRoles_Count"))
        Assert.Equal({"Tester, bob [User Bad]", "  Reports [Permission Category]", "    Reports.Run [Granted]"}, Nodes("tvRestrictionUsers"))
        Assert.True(Find(Of TreeView)("tvRestrictionUsers").ImageList.Images.ContainsKey("User Bad"))
    End Sub

    ' A user whose data does not decrypt shows as corrupted, with only Delete enabled; Delete is hidden
    ' at run time, and a design-time editor deletes him with his roles.
    <Fact>
    Public Sub CorruptedUserIsRecognisedAndDeletedInDesignTime()
        Seed()
        _Db.Execute("UPDATE SFSUsers SET us_Data = 'corrupted' WHERE us_Username = 'bob'")
        Open(New SecurityDialog())
        SelectNode(Text("SFSTText - Users"), "Tester, bob")
        Assert.True(Find(Of Panel)("pnlInvalidUser").Visible)
        Assert.Equal(Text("SFSTText - InvalidUser"), Find(Of Label)("lblTitle").Text)
        Assert.True(MenuItem("cmType_UserDelete").Enabled)
        Assert.False(MenuItem("cmType_UserDelete").Available)
        Assert.False(MenuItem("cmType_UserEdit").Enabled)
        _Dialog.Close()

        _Db.Execute("INSERT INTO SFSProjects (sproj_Name, sproj_SecurityKey) VALUES ('Shop', 'shop seed')")
        _Db.Execute("UPDATE SFSUsers SET us_sproj_pk = 1 WHERE us_Username = 'bob'")
        Open(New SecurityDialog(1, Nothing, Nothing))
        SelectNode(Text("SFSTText - Users"), "Tester, bob")
        DialogCloser.AnswerMessage(Sub() MenuItem("cmType_UserDelete").PerformClick(), "cmdYes")
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM SFSUsers WHERE us_Username = 'bob'"))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM SFSUsersXRoles WHERE ur_us_pk = 1"))
        Assert.Empty(Find(Of TreeView)("tvType").Nodes(1).Nodes)
    End Sub

    ' Delete on a selected role or restriction set asks first; No keeps it, Yes removes it from the
    ' database and the tree, a set with its items, and the permissions that named the set are left without one.
    <Fact>
    Public Sub DeletingARoleOrARestrictionSetRemovesIt()
        Seed()
        Open(New SecurityDialog())
        SelectNode(Text("SFSTText - Roles"), "Temps")
        Assert.Equal(Text("SFSTText - AutoDeleteMessageKey"), DialogCloser.AnswerMessage(Sub() ToolItem("tsMain_RolesDelete").PerformClick(), "cmdNo"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM SFSRoles WHERE rl_Role = 'Temps'"))
        DialogCloser.AnswerMessage(Sub() ToolItem("tsMain_RolesDelete").PerformClick(), "cmdYes")
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM SFSRoles WHERE rl_Role = 'Temps'"))
        Assert.Equal({"Clerks [Role]", "Managers [Role]"}, Nodes("tvType", Find(Of TreeView)("tvType").Nodes(2)))
        SelectNode(Text("SFSTText - Restriction Sets"), "Office hours")
        DialogCloser.AnswerMessage(Sub() MenuItem("cmType_RestrictionDelete").PerformClick(), "cmdYes")
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM SFSRestrictions"))
        Assert.Equal(0L, Scalar("SELECT (SELECT COUNT(*) FROM SFSRestrictionItems) + (SELECT COUNT(*) FROM SFSUsersXPermissions WHERE up_Restriction <> 0) + (SELECT COUNT(*) FROM SFSRolesXPermissions WHERE rp_Restriction <> 0)"))
        Assert.Empty(Find(Of TreeView)("tvType").Nodes(4).Nodes)
    End Sub

    ' From the Restriction Sets node: the set added there is listed at once and selected.
    <Fact>
    Public Sub AddedRestrictionSetIsListedAtOnce()
        Open(New SecurityDialog())
        SelectNode(Text("SFSTText - Restriction Sets"))
        DialogCloser.Answer(Of RestrictionEditor)(Sub() ToolItem("tsMain_RestrictionAdd").PerformClick(), Sub(editor)
            DialogCloser.Enter(editor, "txtName", "Weekends")
            DialogCloser.Click(editor, "cmdSave")
        End Sub)
        Assert.Equal({"Weekends |  [Restriction]"}, Rows(2))
        Assert.Equal(Text("SFSTLabel - Items:") & " 1", StatusText("ssMain", "ssLabel"))
        Assert.True(Find(Of ListView)("lvDetail").Items(0).Selected)
    End Sub

    ' Edit, change, Save stores the preferences and publishes them (audited); Cancel after a change shows and
    ' leaves the stored ones.
    <Fact>
    Public Sub PreferencesAreEditedSavedAndCancelled()
        Open(New SecurityDialog())
        SelectNode(Text("SFSTText - Global Preferences"))
        Dim attempts As NumericUpDown = Find(Of NumericUpDown)("NumericUpDown3")
        Dim saved As List(Of SecurityAuditAction) = Audits(Sub()
                                                               DialogCloser.Click(_Dialog, "cmdPrefsEdit")
                                                               attempts.Value = 7
                                                               Find(Of NumericUpDown)("nudMinLength").Value = 9
                                                               DialogCloser.Click(_Dialog, "cmdPrefsSave")
                                                           End Sub)
        Assert.Equal(SecurityAuditAction.SecurityConfigurationChange, Assert.Single(saved))
        Assert.Equal(7L, Scalar("SELECT sp_MaxInvalidLoginAttempts FROM SFSPreferences"))
        Assert.Equal(9L, Scalar("SELECT sp_PwMinLength FROM SFSPreferences"))
        Assert.Equal(7, SecurityBasics.MaximumInvalidLoginAttempts)

        DialogCloser.Click(_Dialog, "cmdPrefsEdit")
        attempts.Value = 2
        DialogCloser.Click(_Dialog, "cmdPrefsCancel")
        Assert.Equal(7D, attempts.Value)
        Assert.Equal(7L, Scalar("SELECT sp_MaxInvalidLoginAttempts FROM SFSPreferences"))
        Assert.True(Find(Of Button)("cmdPrefsEdit").Enabled)
    End Sub

    ' Exit asks first (No stays, Yes closes with OK); F1 asks the host for the overview help topic.
    <Fact>
    Public Sub ExitAsksFirstAndF1RequestsHelp()
        Open(New SecurityDialog())
        Dim topics As New List(Of SecurityHelpTopics)
        Dim help As SecurityBasics.SecurityHelpRequestedEventHandler = Sub(owner, topic) topics.Add(topic)
        AddHandler SecurityBasics.SecurityHelpRequested, help
        Try
            ' F1 reaches the form as HelpRequested through the message loop's key handling (WM_HELP on Windows, the form
            ' stand-in's command key under Mono), which the test's DoEvents pumping does not run: the test calls the handler.
            GetType(Form).GetMethod("OnHelpRequested", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(_Dialog, {New HelpEventArgs(System.Drawing.Point.Empty)})
        Finally
            RemoveHandler SecurityBasics.SecurityHelpRequested, help
        End Try
        Assert.Equal(SecurityHelpTopics.Overview, Assert.Single(topics))

        Assert.Equal(Text("SFSM_ConfirmExit"), DialogCloser.AnswerMessage(Sub() ToolItem("tsMain_Exit").PerformClick(), "cmdNo"))
        Assert.True(_Dialog.Visible)
        DialogCloser.AnswerMessage(Sub() ToolItem("tsMain_Exit").PerformClick(), "cmdYes")
        Assert.False(_Dialog.Visible)
        Assert.Equal(DialogResult.OK, _Dialog.DialogResult)
    End Sub

    ''' <summary>A design-time editor of project 1 (made here) whose permission editor is the test's
    ''' SecurityDialogPermissionEditor; each call to the editor delegate is noted ("project/item/category/copy") and
    ''' makes the next change of Changes.</summary>
    Private Sub OpenDesignTime(ByVal Calls As List(Of String), ByVal Changes As Queue(Of Action(Of BusinessObjects.SFSPermissionsBO)), Optional ByVal Properties As SecurityDialog.ShowProjectPropertiesDeleg = Nothing)
        _Db.Execute("INSERT INTO SFSProjects (sproj_Name, sproj_SecurityKey) VALUES ('Shop', 'shop seed')")
        _Db.Execute("INSERT INTO SFSPermissions (pm_sproj_pk, pm_Key, pm_Category) VALUES (1, 'Stock.View', 'Stock'), (1, 'Stock.Count', 'Stock'), (1, 'Till.Open', 'Till')")
        _Db.Execute("INSERT INTO SFSRoles (rl_sproj_pk, rl_Role) VALUES (1, 'Staff')")
        _Db.Execute("INSERT INTO SFSRolesXPermissions (rp_rl_pk, rp_pm_pk, rp_Action) VALUES (1, 1, 2), (1, 2, 2)")
        _Db.Execute("INSERT INTO SFSUsersXPermissions (up_us_pk, up_pm_pk) VALUES (1, 1)")
        Open(New SecurityDialog(1, Properties, Function(project, item, category, copy)
                                                   Calls.Add(project & "/" & item & "/" & category & "/" & copy)
                                                   Return New SecurityDialogPermissionEditor(item, Changes.Dequeue())
                                               End Function))
    End Sub

    ' In design time the project's editor shows the permission commands; New, Edit and Copy open the
    ' host's editor with the project, the permission (-1 for a new one), the category and the copy flag, and the saved
    ' permission shows in the tree, a new category with it; Project Properties calls the host with the project.
    <Fact>
    Public Sub DesignTimeAddsEditsAndCopiesPermissionsThroughTheHostsEditor()
        Dim calls As New List(Of String)
        Dim changes As New Queue(Of Action(Of BusinessObjects.SFSPermissionsBO))
        Dim shown As New List(Of Integer)
        OpenDesignTime(calls, changes, Sub(project) shown.Add(project))
        Assert.True(ToolItem("tsMain_PermissionAdd").Available)
        ToolItem("tsMain_ProjectProperties").PerformClick()
        Assert.Equal({1}, shown)

        SelectNode(Text("SFSTText - Permissions"), "Till")
        changes.Enqueue(Sub(p)
                            p.pm_sproj_pk = 1
                            p.pm_Key = "Till.Close"
                            p.pm_Category = "Cash"
                        End Sub)
        ToolItem("tsMain_PermissionAdd").PerformClick()
        Assert.Equal("1/-1/Till/False", calls.Last())
        Assert.Equal({"Cash [Permission Category]", "  Till.Close [Permission]", "Stock [Permission Category]", "  Stock.Count [Permission]", "  Stock.View [Permission]", "Till [Permission Category]", "  Till.Open [Permission]"},
                     Nodes("tvType", Find(Of TreeView)("tvType").Nodes(3)))

        SelectNode(Text("SFSTText - Permissions"), "Cash", "Till.Close")
        changes.Enqueue(Sub(p) p.pm_Description = "Close the till")
        ToolItem("tsMain_PermissionEdit").PerformClick()
        Assert.Equal("1/4//False", calls.Last())
        Assert.Equal("Close the till", CStr(_Db.Execute("SELECT pm_Description FROM SFSPermissions WHERE pm_pk = 4")))

        SelectNode(Text("SFSTText - Permissions"), "Cash", "Till.Close")
        changes.Enqueue(Sub(p)
                            Dim description As String = p.pm_Description
                            p.Add()
                            p.pm_sproj_pk = 1
                            p.pm_Key = "Till.Count"
                            p.pm_Category = "Cash"
                            p.pm_Description = description
                        End Sub)
        MenuItem("cmType_PermissionCopy").PerformClick()
        Assert.Equal("1/4/Cash/True", calls.Last())
        Assert.Equal("Close the till", CStr(_Db.Execute("SELECT pm_Description FROM SFSPermissions WHERE pm_Key = 'Till.Count'")))
        Assert.Equal({"Cash [Permission Category]", "  Till.Close [Permission]", "  Till.Count [Permission]"}, Nodes("tvType", Find(Of TreeView)("tvType").Nodes(3)).Take(3))
    End Sub

    ' In design time a permission's key is copied to the clipboard, a permission is deleted with its
    ' links to roles and users, and a whole category after its question is answered Yes.
    <Fact>
    Public Sub DesignTimeCopiesAKeyAndDeletesAPermissionAndACategory()
        OpenDesignTime(New List(Of String), New Queue(Of Action(Of BusinessObjects.SFSPermissionsBO)))
        SelectNode(Text("SFSTText - Permissions"), "Stock", "Stock.View")
        MenuItem("cmType_PermissionCopyKey").PerformClick()
        Assert.Equal("Stock.View", Clipboard.GetText())

        DialogCloser.AnswerMessage(Sub() ToolItem("tsMain_PermissionDelete").PerformClick(), "cmdYes")
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM SFSPermissions WHERE pm_Key = 'Stock.View'"))
        Assert.Equal(0L, Scalar("SELECT (SELECT COUNT(*) FROM SFSRolesXPermissions WHERE rp_pm_pk = 1) + (SELECT COUNT(*) FROM SFSUsersXPermissions WHERE up_pm_pk = 1)"))
        Assert.Equal({"Stock [Permission Category]", "  Stock.Count [Permission]", "Till [Permission Category]", "  Till.Open [Permission]"}, Nodes("tvType", Find(Of TreeView)("tvType").Nodes(3)))

        SelectNode(Text("SFSTText - Permissions"), "Stock")
        Dim question As String = DialogCloser.AnswerMessage(Sub() MenuItem("cmType_PermissionDelete").PerformClick(), "cmdYes")
        Assert.Equal(String.Format(Text("SFSM_PermissionCategoryDelete"), "Stock", 1), question)
        Assert.Equal("Till.Open", CStr(_Db.Execute("SELECT group_concat(pm_Key) FROM SFSPermissions")))
        Assert.Equal({"Till [Permission Category]", "  Till.Open [Permission]"}, Nodes("tvType", Find(Of TreeView)("tvType").Nodes(3)))
    End Sub

End Class
