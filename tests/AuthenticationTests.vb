''' <summary>Signing in without a dialog (Login.AuthenticateUser / SetLoggedInUser) and the signed-in user's
''' permissions, on a database of their own.</summary>
<Xunit.Collection(TestDatabase.Collection)>
Public Class AuthenticationTests
    Implements IDisposable

    Private ReadOnly _Db As New TestDatabase()
    Private ReadOnly _Audits As New List(Of SecurityAuditEventArgs)

    Public Sub New()
        AddHandler SecurityBasics.SecurityAudit, AddressOf Audited
        SecurityBasics.AdministratorUserName = "admin"
        SecurityBasics.AdministratorPassword = "Adm1n#pw"
        SecurityBasics.SecurityMaintenanceUserName = "keeper"
        SecurityBasics.SecurityMaintenancePassword = "Ke3per#pw"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler SecurityBasics.SecurityAudit, AddressOf Audited
        SecurityBasics.AdministratorUserName = String.Empty
        SecurityBasics.AdministratorPassword = String.Empty
        SecurityBasics.SecurityMaintenanceUserName = String.Empty
        SecurityBasics.SecurityMaintenancePassword = String.Empty
        SecurityBasics.AllowAdministratorPasswordToLoginToUserAccounts = False
        Login.LoginSecurityKey = Nothing
        _Db.Dispose()
    End Sub

    Private Sub Audited(ByVal sender As Object, ByVal e As SecurityAuditEventArgs)
        _Audits.Add(e)
    End Sub

    Private Shared Function Authenticate(ByVal Name As String, ByVal Password As String) As Login.LoginResult
        Dim user As BusinessObjects.SFSUsersBO = Nothing
        Return Login.AuthenticateUser(Name, Password, String.Empty, user)
    End Function

    Private Shared Function StoredUser(ByVal Name As String) As BusinessObjects.SFSUsersBO
        Dim user As New BusinessObjects.SFSUsersBO()
        user.FillByUserName(Name)
        Return user
    End Function

    ' The built-in users sign in as themselves (name in any case, password exact) and hold every permission.
    <Fact>
    Public Sub BuiltInUsersSignInAsThemselves()
        Assert.Equal(Login.LoginResult.AdminLoggedOn, Login.SetLoggedInUser("ADMIN", "Adm1n#pw", ""))
        Assert.IsType(Of AdminUser)(SecurityBasics.CurrentUser)
        Assert.Equal(PermissionAction.Granted, SecurityBasics.CurrentUser.GetPermission("Anything").Action)
        Assert.Equal(Login.LoginResult.SecMaintUserLoggedOn, Login.SetLoggedInUser("keeper", "Ke3per#pw", ""))
        Assert.IsType(Of SecurityMaintenanceUser)(SecurityBasics.CurrentUser)
        Assert.Equal(Login.LoginResult.Failure, Authenticate("admin", "ADM1N#PW"))
    End Sub

    ' An account whose deactivation time has passed (by more than a day) is made inactive at sign-in, and
    ' the host hears of it through the audit event.
    <Fact>
    Public Sub PassedDeactivationTimeMakesTheUserInactive()
        Dim erin As BusinessObjects.SFSUsersBO = UserTests.NewUser("erin", "Kx9#mPq2")
        erin.us_IsDeactivationTimeSet = True
        erin.us_DeactivationTime = Date.Now.AddDays(-2)
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, erin.Save())

        Assert.Equal(Login.LoginResult.UserDeactivated, Authenticate("erin", "Kx9#mPq2"))
        Assert.True(StoredUser("erin").us_IsInactive)
        Assert.Equal(SecurityAuditAction.UserDeactivated, Assert.Single(_Audits).Action)
    End Sub

    ' The administrator's password opens a user's account only when the setting allows it.
    <Fact>
    Public Sub AdministratorPasswordOpensUserAccountsOnlyWhenAllowed()
        UserTests.SaveNewUser("gina", "Kx9#mPq2")
        Assert.Equal(Login.LoginResult.Failure, Authenticate("gina", "Adm1n#pw"))
        SecurityBasics.AllowAdministratorPasswordToLoginToUserAccounts = True
        Assert.Equal(Login.LoginResult.UserLoginWithAdminPassword, Login.SetLoggedInUser("gina", "Adm1n#pw", ""))
        Assert.IsType(Of LoggedInUser)(SecurityBasics.CurrentUser)
    End Sub

    ' With a login key, only a user granted that key may sign in.
    <Fact>
    Public Sub LoginSecurityKeyRefusesAUserWithoutIt()
        _Db.Execute("INSERT INTO SFSPermissions (pm_Key) VALUES ('App.Login')")
        Dim hank As BusinessObjects.SFSUsersBO = UserTests.SaveNewUser("hank", "Kx9#mPq2")
        UserTests.SaveNewUser("iris", "Kx9#mPq2")
        _Db.Execute("INSERT INTO SFSUsersXPermissions (up_us_pk, up_pm_pk, up_Action) VALUES (@p0, 1, 2)", hank.us_pk)
        Login.LoginSecurityKey = "App.Login"
        Assert.Equal(Login.LoginResult.Success, Authenticate("hank", "Kx9#mPq2"))
        Assert.Equal(Login.LoginResult.LoginPermissionDenied, Authenticate("iris", "Kx9#mPq2"))
    End Sub

    ' A user's own assignment replaces his roles'; the highest role action wins; a restriction item's action
    ' applies inside its days, times and workstation pattern only; an unassigned key is blocked; an
    ' administrator user is granted every key.
    <Fact>
    Public Sub SignedInUserPermissionsFollowTheRules()
        Dim host As String = System.Net.Dns.GetHostName()
        _Db.Execute("INSERT INTO SFSPermissions (pm_Key) VALUES ('Own'), ('Roles'), ('Here'), ('Elsewhere'), ('Unassigned')")
        _Db.Execute("INSERT INTO SFSRoles (rl_Role) VALUES ('Clerks'), ('Managers')")
        _Db.Execute("INSERT INTO SFSRestrictions (rs_Name) VALUES ('This host'), ('Other hosts')")
        _Db.Execute("INSERT INTO SFSRestrictionItems (ri_rs_pk, ri_Action, ri_DaysOfWeek, ri_StartTime, ri_EndTime, ri_Workstation) VALUES " &
                    "(1, 0, 127, 0, 1440, @p0), (2, 0, 127, 0, 1440, @p1)", host.Substring(0, 1) & "*", host & "?")
        ' Clerks: Own granted, Roles read-only, Here and Elsewhere granted with a blocking restriction set.
        _Db.Execute("INSERT INTO SFSRolesXPermissions (rp_rl_pk, rp_pm_pk, rp_Action, rp_Restriction) VALUES " &
                    "(1, 1, 2, 0), (1, 2, 1, 0), (1, 3, 2, 1), (1, 4, 2, 2), (2, 2, 0, 0)")
        Dim jack As BusinessObjects.SFSUsersBO = UserTests.SaveNewUser("jack", "Kx9#mPq2")
        _Db.Execute("INSERT INTO SFSUsersXRoles (ur_us_pk, ur_rl_pk) VALUES (@p0, 1), (@p0, 2)", jack.us_pk)
        _Db.Execute("INSERT INTO SFSUsersXPermissions (up_us_pk, up_pm_pk, up_Action) VALUES (@p0, 1, 0)", jack.us_pk)

        Assert.Equal(Login.LoginResult.Success, Login.SetLoggedInUser("jack", "Kx9#mPq2", ""))
        Dim action = Function(Key As String) SecurityBasics.CurrentUser.GetPermission(Key).Action
        Assert.Equal(PermissionAction.Blocked, action("own"))
        Assert.Equal(PermissionAction.ReadOnly, action("Roles"))
        Assert.Equal(PermissionAction.Blocked, action("Here"))
        Assert.Equal(PermissionAction.Granted, action("Elsewhere"))
        Assert.Equal(PermissionAction.Blocked, action("Unassigned"))

        Dim admin As BusinessObjects.SFSUsersBO = StoredUser("jack")
        admin.us_IsAdministrator = True
        admin.IgnorePasswordMinAge = True
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, admin.Save())
        Assert.Equal(Login.LoginResult.Success, Login.SetLoggedInUser("jack", "Kx9#mPq2", ""))
        Assert.Equal(PermissionAction.Granted, action("Unassigned"))
    End Sub

End Class
