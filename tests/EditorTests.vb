''' <summary>The user and role editors and their copy dialogs, driven through their own
''' controls as the security window opens them, on a database of their own.</summary>
<Collection(TestDatabase.Collection)>
Public Class EditorTests
    Implements IDisposable

    Private ReadOnly _Db As New TestDatabase()

    Public Sub New()
        ' Permissions in two categories (Print may not be read-only) and two roles with their permissions.
        _Db.Execute("INSERT INTO SFSPermissions (pm_Key, pm_Category, pm_DontAllowReadOnly) VALUES " &
                    "('Orders.View', 'Orders', 0), ('Orders.Edit', 'Orders', 0), ('Print', 'Printing', 1), ('Export', 'Printing', 0)")
        _Db.Execute("INSERT INTO SFSRoles (rl_Role) VALUES ('Clerks'), ('Managers')")
        _Db.Execute("INSERT INTO SFSRolesXPermissions (rp_rl_pk, rp_pm_pk, rp_Action) VALUES (1, 1, 2), (1, 2, 1), (2, 2, 2), (2, 3, 2)")
        _Db.Execute("INSERT INTO SFSRestrictions (rs_Name) VALUES ('Office hours')")
        ' The security window that opens the editors shows them restriction sets (its flags are shared).
        Using New SecurityDialog(True, True)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Db.Dispose()
    End Sub

    ''' <summary>Brings the tab of the named tree to the front and selects the node with this text, as the user
    ''' clicks them.</summary>
    Private Shared Function SelectNode(ByVal Form As Form, ByVal TreeName As String, ByVal NodeText As String) As TreeView
        Dim tree As TreeView = DialogCloser.Find(Of TreeView)(Form, TreeName)
        Dim page As Control = tree.Parent
        Do Until page Is Nothing OrElse TypeOf page Is TabPage
            page = page.Parent
        Loop
        If page IsNot Nothing Then DirectCast(page.Parent, TabControl).SelectedTab = DirectCast(page, TabPage)
        tree.SelectedNode = Nodes(tree.Nodes).First(Function(n) n.Text = NodeText)
        Return tree
    End Function

    ''' <summary>Selects the node and presses the space bar on it, as the user checks or unchecks it.</summary>
    Private Shared Sub Toggle(ByVal Form As Form, ByVal TreeName As String, ByVal NodeText As String)
        Dim tree As TreeView = SelectNode(Form, TreeName, NodeText)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {New KeyEventArgs(Keys.Space)})
    End Sub

    ''' <summary>Types a user's names, login and password (twice) into the user editor's boxes, which are open to typing.</summary>
    Private Shared Sub EnterAccount(ByVal Form As Form, ByVal First As String, ByVal Last As String, ByVal Login As String, ByVal Password As String)
        For Each box As KeyValuePair(Of String, String) In New Dictionary(Of String, String) From {
                {"txtFirstName", First}, {"txtLastName", Last}, {"txtUserName", Login}, {"txtPassword", Password}, {"txtPasswordConfirm", Password}}
            Assert.True(DialogCloser.Find(Of TextBox)(Form, box.Key).Enabled)
            DialogCloser.Enter(Form, box.Key, box.Value)
        Next
    End Sub

    ''' <summary>Picks the item with this text from the named list, open to the user, as he does.</summary>
    Private Shared Sub Choose(ByVal Form As Form, ByVal ComboName As String, ByVal ItemText As String)
        Dim list As ComboBox = DialogCloser.Find(Of ComboBox)(Form, ComboName)
        Assert.True(list.Enabled)
        list.SelectedIndex = list.FindStringExact(ItemText)
    End Sub

    Private Shared Iterator Function Nodes(ByVal Level As TreeNodeCollection) As IEnumerable(Of TreeNode)
        For Each node As TreeNode In Level
            Yield node
            For Each below As TreeNode In Nodes(node.Nodes)
                Yield below
            Next
        Next
    End Function

    ''' <summary>Answers the dialog of type T that Show brings up with Reply, once the window manager has activated it.</summary>
    Private Shared Sub Answer(Of T As Form)(ByVal Show As Action, ByVal Reply As Action(Of T))
        DialogCloser.Answer(Of T)(Show, Sub(dialog)
            DialogCloser.WaitFor(Function() Form.ActiveForm Is dialog)
            Application.DoEvents()
            Reply(dialog)
        End Sub)
    End Sub

    ''' <summary>Shows the editor as the security window does and answers it with Reply.</summary>
    Private Shared Function Edit(Of T As Form)(ByVal Editor As T, ByVal Reply As Action(Of T)) As DialogResult
        Dim result As DialogResult
        Using Editor
            Answer(Sub() result = Editor.ShowDialog(), Reply)
        End Using
        Return result
    End Function

    ''' <summary>Shows the security window, selects the node with this text in its tree and hands the click on the
    ''' named command (of its tool bar or tree menu; "double-click": a double click on the node) to Answer.</summary>
    Private Shared Sub FromWindow(ByVal NodeText As String, ByVal Command As String, ByVal Answer As Action(Of Action))
        Using window As New SecurityDialog(True, True)
            window.Show()
            Dim tree As TreeView = SelectNode(window, "tvType", NodeText)
            Dim item As ToolStripItem = If(DialogCloser.Find(Of ToolStrip)(window, "tsMain").Items(Command), tree.ContextMenuStrip.Items(Command))
            Answer(If(item Is Nothing, Sub() GetType(TreeView).GetMethod("OnNodeMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {New TreeNodeMouseClickEventArgs(tree.SelectedNode, MouseButtons.Left, 2, tree.SelectedNode.Bounds.X + 2, tree.SelectedNode.Bounds.Y + 2)}), AddressOf item.PerformClick))
        End Using
    End Sub

    Private Function Rows(ByVal Sql As String) As String
        Return If(_Db.Execute("SELECT group_concat(r, ' ') FROM (" & Sql & ")"), String.Empty).ToString()
    End Function

    ' From the security window's tool bar: a new user with his names, login and password, two
    ' roles and one permission of his own (blocked) is saved and signs in holding exactly his roles' permissions
    ' with his own in their place.
    <Fact>
    Public Sub NewUserWithRolesAndAnOverrideSignsInWithThoseRights()
        FromWindow("Users", "tsMain_UsersAdd", Sub(click) Answer(Of UserEditor)(click, Sub(form)
            EnterAccount(form, "Nina", "Berg", "nina", "Kx9#mPq2")
            Toggle(form, "tvRoles", "Clerks")
            Toggle(form, "tvRoles", "Managers")
            Toggle(form, "tvPermissions", "Orders.Edit")
            Choose(form, "cboAction", "Blocked")
            DialogCloser.Click(form, "cmdSave")
        End Sub))
        Assert.Equal(Login.LoginResult.Success, Login.SetLoggedInUser("nina", "Kx9#mPq2", ""))
        Assert.Equal(New PermissionAction() {PermissionAction.Granted, PermissionAction.Blocked, PermissionAction.Granted, PermissionAction.Blocked},
                     {"Orders.View", "Orders.Edit", "Print", "Export"}.Select(Function(k) SecurityBasics.CurrentUser.GetPermission(k).Action).ToArray())
    End Sub

    ' The account's names and options are saved; "cannot change password" sets "never expires" and clears
    ' "must change", locking both; the deactivation date and the session timeout (to fractions of a second, which a
    ' time span editor shows again) follow their boxes; saving an administrator and an inactive account is audited,
    ' between the security window's opening and its audit of the change. The user is opened by a double click in the
    ' window.
    <Fact>
    Public Sub EditedAccountIsSavedWithItsOptions()
        Dim omar As BusinessObjects.SFSUsersBO = UserTests.SaveNewUser("omar", "Kx9#mPq2")
        Dim audits As New List(Of SecurityAuditAction)
        Dim audited As EventHandler(Of SecurityAuditEventArgs) = Sub(sender, e) audits.Add(e.Action)
        Dim deactivation As Date = Date.Today.AddDays(30)
        Dim locked As Boolean
        AddHandler SecurityBasics.SecurityAudit, audited
        FromWindow("Tester, omar", "double-click", Sub(click) Answer(Of UserEditor)(click, Sub(form)
            DialogCloser.Enter(form, "txtFirstName", "Omar")
            DialogCloser.Find(Of CheckBox)(form, "chkAdministrator").Checked = True
            DialogCloser.Find(Of CheckBox)(form, "chkIsActive").Checked = True
            DialogCloser.Find(Of CheckBox)(form, "chkWindowsAuth").Checked = True
            DialogCloser.Find(Of CheckBox)(form, "chkNextLogin").Checked = True
            DialogCloser.Find(Of CheckBox)(form, "chkUserCannotChangePassword").Checked = True
            Dim neverExpires As CheckBox = DialogCloser.Find(Of CheckBox)(form, "chkPWNeverExpires")
            Dim mustChange As CheckBox = DialogCloser.Find(Of CheckBox)(form, "chkNextLogin")
            locked = neverExpires.Checked AndAlso Not neverExpires.Enabled AndAlso Not mustChange.Checked AndAlso Not mustChange.Enabled
            DialogCloser.Find(Of CheckBox)(form, "chkDeactivateAfter").Checked = True
            DialogCloser.Find(Of DateTimePicker)(form, "dtDeactivateAfter").Value = deactivation
            DialogCloser.Find(Of CheckBox)(form, "chkSessionTimout").Checked = True
            DialogCloser.Find(Of NumericUpDown)(form, "nudHours").Value = 1
            DialogCloser.Find(Of NumericUpDown)(form, "nudMinutes").Value = 45
            DialogCloser.Find(Of NumericUpDown)(form, "nudSeconds").Value = 59.5D
            DialogCloser.Click(form, "cmdSave")
        End Sub))
        RemoveHandler SecurityBasics.SecurityAudit, audited
        Assert.True(locked)
        Dim saved As New BusinessObjects.SFSUsersBO()
        saved.FillByPrimaryKey(omar.us_pk)
        Assert.Equal("Omar", saved.us_FirstName)
        Assert.True(saved.us_IsAdministrator AndAlso saved.us_IsInactive AndAlso saved.us_UseWindowsAuth AndAlso saved.us_UserCannotChangePassword AndAlso saved.us_PasswordNeverExpires)
        Assert.False(saved.us_UserMustChangePwNextLogin)
        Assert.True(saved.us_IsDeactivationTimeSet)
        Assert.Equal(deactivation, saved.us_DeactivationTime.Date)
        Assert.True(saved.us_IsSessionTimeoutSet)
        Assert.Equal(New TimeSpan(0, 1, 45, 59, 500), TimeSpan.FromTicks(saved.us_SessionTimeoutInterval))
        Dim shown As New TimeSpanEditor()
        shown.Value = saved.us_SessionTimeoutInterval
        Assert.Equal(saved.us_SessionTimeoutInterval, shown.Value)
        Assert.Equal(New List(Of SecurityAuditAction) From {SecurityAuditAction.ApplicationOpened, SecurityAuditAction.Authenticated, SecurityAuditAction.AccountInactiveSetOn, SecurityAuditAction.UserModified}, audits)
    End Sub

    ' Unchecking a role removes the user from it, checking one adds him.
    <Fact>
    Public Sub RolesCheckedAndUncheckedAreSaved()
        Dim omar As BusinessObjects.SFSUsersBO = UserTests.SaveNewUser("omar", "Kx9#mPq2")
        _Db.Execute("INSERT INTO SFSUsersXRoles (ur_us_pk, ur_rl_pk) VALUES (@p0, 1)", omar.us_pk)
        Assert.Equal(DialogResult.OK, Edit(New UserEditor(0, omar.us_pk), Sub(form)
            Toggle(form, "tvRoles", "Clerks")
            Toggle(form, "tvRoles", "Managers")
            DialogCloser.Click(form, "cmdSave")
        End Sub))
        Assert.Equal(omar.us_pk & ":2", Rows("SELECT ur_us_pk || ':' || ur_rl_pk AS r FROM SFSUsersXRoles"))
    End Sub

    ' Checking a category overrides each permission in it (granted); an action chosen on the category
    ' goes to each, read-only stored as blocked where the permission forbids it, whose own list then offers no
    ' read-only; a restriction set chosen on a permission is kept with it.
    <Fact>
    Public Sub PermissionOverridesTakeActionAndRestrictionSet()
        Dim omar As BusinessObjects.SFSUsersBO = UserTests.SaveNewUser("omar", "Kx9#mPq2")
        Dim printActions As String() = Nothing
        Assert.Equal(DialogResult.OK, Edit(New UserEditor(0, omar.us_pk), Sub(form)
            Toggle(form, "tvPermissions", "Printing")
            Choose(form, "cboAction", "Read Only")
            SelectNode(form, "tvPermissions", "Print")
            printActions = DialogCloser.Find(Of ComboBox)(form, "cboAction").Items.Cast(Of DataRowView)().Select(Function(r) r("Description").ToString()).ToArray()
            Choose(form, "cboRestriction", "Office hours")
            DialogCloser.Click(form, "cmdSave")
        End Sub))
        Assert.Equal({"Blocked", "Granted"}, printActions)
        Assert.Equal("3:0:1 4:1:0", Rows("SELECT up_pm_pk || ':' || up_Action || ':' || up_Restriction AS r FROM SFSUsersXPermissions ORDER BY up_pm_pk"))
    End Sub

    ' The editor's checks: a login name already in use and an empty last name are refused, each with its text in the
    ' alert and its mark at the box; the editor stays open and Cancel drops the changes.
    <Fact>
    Public Sub DuplicateLoginAndEmptyRequiredFieldAreRefused()
        UserTests.SaveNewUser("omar", "Kx9#mPq2")
        Dim alert As String = Nothing
        Dim marks As String() = Nothing
        Dim stayedOpen As Boolean
        Assert.Equal(DialogResult.Cancel, Edit(New UserEditor(0, -1), Sub(form)
            EnterAccount(form, "Omar", "", "OMAR", "Kx9#mPq2")
            alert = DialogCloser.AnswerMessage(Sub() DialogCloser.Click(form, "cmdSave"), "cmdOK")
            marks = {DialogCloser.ErrorText(form, "txtUserName"), DialogCloser.ErrorText(form, "txtLastName")}
            stayedOpen = form.Visible
            DialogCloser.Click(form, "cmdCancel")
        End Sub))
        Dim duplicate As String = "us_Username: " & LoginTests.Text("SFST_DuplicateEntry")
        Dim required As String = "us_LastName: " & LoginTests.Text("SFSTText - ErrorProviderRequiredFieldDescKey")
        Assert.Contains(duplicate, alert)
        Assert.Contains(required, alert)
        Assert.Equal({duplicate, required}, marks)
        Assert.True(stayedOpen)
        Assert.Equal("1", Rows("SELECT count(*) AS r FROM SFSUsers"))
    End Sub

    ' On opening: a user whose stored data fails its check is not edited: the editor says so and closes.
    <Fact>
    Public Sub CorruptedUserIsNotOpened()
        UserTests.SaveNewUser("omar", "Kx9#mPq2")
        _Db.Execute("UPDATE SFSUsers SET us_Username = 'omer'")
        Dim message As String = Nothing
        Using editor As New UserEditor(0, 1)
            message = DialogCloser.AnswerMessage(Sub() Assert.Equal(DialogResult.Cancel, editor.ShowDialog()), "cmdOK")
        End Using
        Assert.Equal(LoginTests.Text("SFSM_PasswordAuthenticationFailed"), message)
    End Sub

    ' The host's ValidateCallback gets the editor's business objects and its False keeps the user or role
    ' unsaved and the editor open; the extended-information link hands the user's key to the host.
    <Fact>
    Public Sub HostCallbacksVetoSavesAndGetTheUser()
        Dim omar As BusinessObjects.SFSUsersBO = UserTests.SaveNewUser("omar", "Kx9#mPq2")
        Dim vetoed As New List(Of String)
        Dim extended As Integer
        SecurityBasics.ShowExtendedInformationLink = True
        SecurityBasics.SetExtendedInformation = Sub(pk) extended = pk
        UserEditor.ValidateCallback = Function(users, usersXRoles, roles, usersXPermissions, permissions, restrictions)
            vetoed.Add(users.us_FirstName & usersXRoles.Count & roles.Count)
            Return False
        End Function
        RoleEditor.ValidateCallback = Function(roles, rolesXPermissions, permissions, restrictions)
            vetoed.Add(roles.rl_Role & rolesXPermissions.Count)
            Return False
        End Function
        Try
            Edit(New UserEditor(0, omar.us_pk), Sub(form)
                DialogCloser.Enter(form, "txtFirstName", "Omar")
                Toggle(form, "tvRoles", "Clerks")
                DialogCloser.Click(form, "cmdSave")
                If form.Visible Then DialogCloser.Click(form, "lnkExtendedInformation")
                DialogCloser.Click(form, "cmdCancel")
            End Sub)
            Edit(New RoleEditor(0, 1), Sub(form)
                DialogCloser.Enter(form, "txtRole", "Cashiers")
                DialogCloser.Click(form, "cmdSave")
                If form.Visible Then DialogCloser.Click(form, "cmdCancel")
            End Sub)
        Finally
            UserEditor.ValidateCallback = Nothing
            RoleEditor.ValidateCallback = Nothing
            SecurityBasics.ShowExtendedInformationLink = False
            SecurityBasics.SetExtendedInformation = Nothing
        End Try
        Assert.Equal({"Omar12", "Cashiers2"}, vetoed)
        Assert.Equal(omar.us_pk, extended)
        Assert.Equal("omar - Clerks", Rows("SELECT (SELECT us_FirstName FROM SFSUsers) || ' - ' || (SELECT rl_Role FROM SFSRoles WHERE rl_pk = 1) AS r"))
        Assert.Equal("", Rows("SELECT ur_pk AS r FROM SFSUsersXRoles"))
    End Sub

    ' From the security window's tool bar: a new role with a granted permission, a category chosen
    ' read-only (stored blocked for the permission that forbids it) and a restriction set on one permission is
    ' saved with them.
    <Fact>
    Public Sub NewRoleIsSavedWithItsPermissions()
        FromWindow("Roles", "tsMain_RolesAdd", Sub(click) Answer(Of RoleEditor)(click, Sub(form)
            DialogCloser.Enter(form, "txtRole", "Auditors")
            DialogCloser.Enter(form, "txtRoleDescription", "Read the books")
            Toggle(form, "tvPermissions", "Orders.View")
            Toggle(form, "tvPermissions", "Printing")
            Choose(form, "cboAction", "Read Only")
            SelectNode(form, "tvPermissions", "Export")
            Choose(form, "cboRestriction", "Office hours")
            DialogCloser.Click(form, "cmdSave")
        End Sub))
        Assert.Equal("Auditors: Read the books", Rows("SELECT rl_Role || ': ' || rl_Description AS r FROM SFSRoles WHERE rl_pk = 3"))
        Assert.Equal("1:2:0 3:0:0 4:1:1", Rows("SELECT rp_pm_pk || ':' || rp_Action || ':' || rp_Restriction AS r FROM SFSRolesXPermissions WHERE rp_rl_pk = 3 ORDER BY rp_pm_pk"))
    End Sub

    ' A role renamed to another role's name is refused with its text; renamed anew it is saved, and
    ' unchecking a permission takes it from the role.
    <Fact>
    Public Sub EditedRoleIsSavedUnlessItsNameIsTaken()
        Dim alert As String = Nothing
        Assert.Equal(DialogResult.OK, Edit(New RoleEditor(0, 1), Sub(form)
            DialogCloser.Enter(form, "txtRole", "managers")
            alert = DialogCloser.AnswerMessage(Sub() DialogCloser.Click(form, "cmdSave"), "cmdOK")
            DialogCloser.Enter(form, "txtRole", "Senior clerks")
            Toggle(form, "tvPermissions", "Orders.Edit")
            DialogCloser.Click(form, "cmdSave")
        End Sub))
        Assert.Contains("rl_Role: " & LoginTests.Text("SFST_DuplicateEntry"), alert)
        Assert.Equal("Senior clerks", Rows("SELECT rl_Role AS r FROM SFSRoles WHERE rl_pk = 1"))
        Assert.Equal("1", Rows("SELECT rp_pm_pk AS r FROM SFSRolesXPermissions WHERE rp_rl_pk = 1"))
    End Sub

    ''' <summary>From the security window's tree menu on the node with this text, copies into the destination Pick
    ''' chooses in the copy dialog of type T, then answers the editor with Reply.</summary>
    Private Shared Sub Copy(Of T As Form, TEditor As Form)(ByVal NodeText As String, ByVal Command As String, ByVal Pick As Action(Of T), ByVal Reply As Action(Of TEditor))
        FromWindow(NodeText, Command, Sub(click) Answer(Of TEditor)(Sub() Answer(Of T)(click, Sub(dialog)
            Pick(dialog)
            DialogCloser.Click(dialog, "cmdOK")
        End Sub), Reply))
    End Sub

    ''' <summary>In a copy dialog, chooses the existing destination listed under this name, after a turn to "Create new"
    ''' and back, as a user changing his mind does.</summary>
    Private Shared Sub PickExisting(ByVal Dialog As Form, ByVal ListName As String, ByVal Name As String)
        DialogCloser.Find(Of RadioButton)(Dialog, "rdoCopyExisting").Checked = True
        DialogCloser.Find(Of ListView)(Dialog, ListName).Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems(1).Text = Name).Selected = True
        DialogCloser.Find(Of RadioButton)(Dialog, "rdoCreateNew").Checked = True
        DialogCloser.Find(Of RadioButton)(Dialog, "rdoCopyExisting").Checked = True
        Assert.True(DialogCloser.Find(Of Button)(Dialog, "cmdOK").Enabled)
    End Sub

    ' From the security window's tree menu: a user's options, roles and own permissions are copied to a new
    ' user (with his own names, login and password) and to an existing one picked by name, whose own roles and
    ' permissions they replace.
    <Fact>
    Public Sub UserSettingsAreCopiedToNewAndExistingUsers()
        Dim source As BusinessObjects.SFSUsersBO = UserTests.NewUser("omar", "Kx9#mPq2")
        source.us_UserMustChangePwNextLogin = True
        source.us_IsSessionTimeoutSet = True
        source.us_SessionTimeoutInterval = TimeSpan.FromMinutes(5).Ticks
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, source.Save())
        UserTests.SaveNewUser("lena", "Wq7$zLr4")
        _Db.Execute("INSERT INTO SFSUsersXRoles (ur_us_pk, ur_rl_pk) VALUES (1, 1), (1, 2), (2, 1)")
        _Db.Execute("INSERT INTO SFSUsersXPermissions (up_us_pk, up_pm_pk, up_Action, up_Restriction) VALUES (1, 4, 1, 1), (2, 3, 2, 0)")
        Copy(Of UserCopyDialog, UserEditor)("Tester, omar", "cmType_UserCopy", Sub(dialog) DialogCloser.Find(Of RadioButton)(dialog, "rdoCreateNew").Checked = True,
            Sub(form)
                EnterAccount(form, "Nina", "Berg", "nina", "Zt5&vBn8")
                DialogCloser.Click(form, "cmdSave")
            End Sub)
        Dim copiedInto As Integer
        Copy(Of UserCopyDialog, UserEditor)("Tester, omar", "cmType_UserCopy", Sub(dialog) PickExisting(dialog, "lvUsers", "lena"),
            Sub(form)
                copiedInto = form.UserPK
                DialogCloser.Click(form, If(copiedInto > 0, "cmdSave", "cmdCancel"))
            End Sub)
        Assert.Equal(2, copiedInto)
        Assert.Equal("2:1 2:2 3:1 3:2", Rows("SELECT ur_us_pk || ':' || ur_rl_pk AS r FROM SFSUsersXRoles WHERE ur_us_pk > 1 ORDER BY 1"))
        Assert.Equal("2:4:1:1 3:4:1:1", Rows("SELECT up_us_pk || ':' || up_pm_pk || ':' || up_Action || ':' || up_Restriction AS r FROM SFSUsersXPermissions WHERE up_us_pk > 1 ORDER BY 1"))
        For Each name As String In {"lena", "nina"}
            Dim copy As New BusinessObjects.SFSUsersBO()
            copy.FillByUserName(name)
            Assert.True(copy.us_UserMustChangePwNextLogin AndAlso copy.us_IsSessionTimeoutSet)
            Assert.Equal(TimeSpan.FromMinutes(5).Ticks, copy.us_SessionTimeoutInterval)
        Next
        Assert.Equal(Login.LoginResult.Success, Login.AuthenticateUser("lena", "Wq7$zLr4", "", Nothing))
    End Sub

    ' From the security window's tree menu: a role's permissions are copied to a new role and to an existing
    ' one (replacing its own), where a copied permission that forbids read-only is offered no read-only and is
    ' stored blocked when its category is made read-only.
    <Fact>
    Public Sub RoleSettingsAreCopiedToNewAndExistingRoles()
        Copy(Of RoleCopyDialog, RoleEditor)("Managers", "cmType_RoleCopy", Sub(dialog) DialogCloser.Find(Of RadioButton)(dialog, "rdoCreateNew").Checked = True,
            Sub(form)
                DialogCloser.Enter(form, "txtRole", "Deputies")
                DialogCloser.Click(form, "cmdSave")
            End Sub)
        Dim printActions, copiedInto As Integer
        Copy(Of RoleCopyDialog, RoleEditor)("Managers", "cmType_RoleCopy", Sub(dialog) PickExisting(dialog, "lvRoles", "Clerks"),
            Sub(form)
                copiedInto = form.RolePK
                If copiedInto < 1 Then
                DialogCloser.Click(form, "cmdCancel")
                Return
                End If
                SelectNode(form, "tvPermissions", "Print")
                printActions = DialogCloser.Find(Of ComboBox)(form, "cboAction").Items.Count
                SelectNode(form, "tvPermissions", "Printing")
                Choose(form, "cboAction", "Read Only")
                DialogCloser.Click(form, "cmdSave")
            End Sub)
        Assert.Equal(1, copiedInto)
        Assert.Equal(2, printActions)
        Assert.Equal("1:2:2 1:3:0 3:2:2 3:3:2", Rows("SELECT rp_rl_pk || ':' || rp_pm_pk || ':' || rp_Action AS r FROM SFSRolesXPermissions WHERE rp_rl_pk <> 2 ORDER BY 1"))
        Assert.Equal("Clerks Deputies", Rows("SELECT rl_Role AS r FROM SFSRoles WHERE rl_pk <> 2 ORDER BY rl_pk"))
    End Sub

End Class
