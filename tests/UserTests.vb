''' <summary>Users through SFSUsersBO as the user editor, the password-change dialog and the login use it, on a
''' database of their own.</summary>
<Xunit.Collection(TestDatabase.Collection)>
Public Class UserTests
    Implements IDisposable

    Private ReadOnly _Db As New TestDatabase()

    Public Sub Dispose() Implements IDisposable.Dispose
        _Db.Dispose()
    End Sub

    ''' <summary>Adds a user as the user editor does (not saved yet).</summary>
    Friend Shared Function NewUser(ByVal Name As String, ByVal Password As String) As BusinessObjects.SFSUsersBO
        Dim user As New BusinessObjects.SFSUsersBO()
        user.Add()
        user.us_Username = Name
        user.us_FirstName = Name
        user.us_LastName = "Tester"
        user.us_PasswordPlainText = Password
        user.us_ConfirmPassword = Password
        Return user
    End Function

    Friend Shared Function SaveNewUser(ByVal Name As String, ByVal Password As String) As BusinessObjects.SFSUsersBO
        Dim user As BusinessObjects.SFSUsersBO = NewUser(Name, Password)
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, user.Save())
        Return user
    End Function

    ''' <summary>Saves users under these names (pks from 1 in their order); one may be an administrator, one inactive.</summary>
    Friend Shared Sub SaveUsers(ByVal Names As String(), ByVal Administrator As String, Optional ByVal Inactive As String = Nothing)
        For Each name As String In Names
            Dim user As BusinessObjects.SFSUsersBO = NewUser(name, "Kx9#mPq2")
            user.us_IsInactive = name = Inactive
            user.us_IsAdministrator = name = Administrator
            Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, user.Save())
        Next
    End Sub

    ''' <summary>The rules a business object's row breaks: each one's text key, else its text.</summary>
    Friend Shared Function Broken(ByVal BusinessObject As VelmeNex.ZennoRia.Business.BusinessLayer) As String()
        Return BusinessObject.BrokenRules.Select(Function(r) If(r.LocalizationKey.Length > 0, r.LocalizationKey, r.Description)).ToArray()
    End Function

    ' A saved user signs in (the name in any case) with the password kept in its encrypted us_Data. The same
    ' blob under another user's name fails its check, and that user cannot sign in with it.
    <Fact>
    Public Sub SavedUserSignsInAndABlobMovedToAnotherUserIsRefused()
        Dim alice As BusinessObjects.SFSUsersBO = SaveNewUser("alice", "Kx9#mPq2")
        SaveNewUser("bob", "Wq7$zLr4")
        Dim user As BusinessObjects.SFSUsersBO = Nothing
        Assert.Equal(Login.LoginResult.Success, Login.AuthenticateUser("ALICE", "Kx9#mPq2", "", user))
        Assert.Equal(alice.us_pk, user.us_pk)
        Assert.True(user.IsDataValid())

        _Db.Execute("UPDATE SFSUsers SET us_Data = (SELECT us_Data FROM SFSUsers WHERE us_Username = 'alice') WHERE us_Username = 'bob'")
        Dim bob As New BusinessObjects.SFSUsersBO()
        bob.FillByUserName("bob")
        Assert.False(bob.IsDataValid())
        Assert.Equal(Login.LoginResult.Failure, Login.AuthenticateUser("bob", "Kx9#mPq2", "", user))
    End Sub

    ' A password may hold the separators of the user's record, "|" and ",": the user signs in with it and keeps his
    ' flags, and after a change the history holds it whole, so it is refused when taken again.
    <Fact>
    Public Sub PasswordWithSeparatorsIsKeptWithTheFlagsAndInTheHistory()
        Dim carol As BusinessObjects.SFSUsersBO = NewUser("carol", "Kx9|mP,q2")
        carol.us_IsAdministrator = True
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, carol.Save())
        Dim user As BusinessObjects.SFSUsersBO = Nothing
        Assert.Equal(Login.LoginResult.Success, Login.AuthenticateUser("carol", "Kx9|mP,q2", "", user))
        Assert.True(user.us_IsAdministrator)

        user.Edit()
        user.IgnorePasswordMinAge = True
        user.us_PasswordPlainText = "Zt5%vBn8"
        user.us_ConfirmPassword = "Zt5%vBn8"
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, user.Save())
        user = New BusinessObjects.SFSUsersBO()
        user.FillByUserName("carol")
        user.Edit()
        user.IgnorePasswordMinAge = True
        user.us_PasswordPlainText = "Kx9|mP,q2"
        user.us_ConfirmPassword = "Kx9|mP,q2"
        user.CheckRulesOnRow(True)
        Assert.Equal({String.Format(LoginTests.Text("SFST_NewPasswordInHistory"), 10)}, Broken(user))
    End Sub

    ' The password-change dialog clears the password, calls Edit, takes the new one and its confirmation and
    ' calls CheckRulesOnRow(True): complexity, history, minimum age and minimum length each refuse with their
    ' text; a good password passes.
    <Fact>
    Public Sub PasswordRulesRefuseWithTheirTexts()
        SaveNewUser("alice", "Kx9#mPq2")
        Dim user As New BusinessObjects.SFSUsersBO()
        user.FillByUserName("alice")
        Dim check = Function(Password As String) As String()
                        user.us_PasswordPlainText = Password
                        user.us_ConfirmPassword = Password
                        user.CheckRulesOnRow(True)
                        Return Broken(user)
                    End Function
        user.Edit()
        Assert.Contains("SFST_PasswordComplexityRequirements", check("lowercase1"))

        user.IgnorePasswordMinAge = True
        Assert.Empty(check("Zt5%vBn8"))
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, user.Save())
        user.IgnorePasswordMinAge = False
        Dim rules As String() = check("Kx9#mPq2")
        Assert.Contains(String.Format(LoginTests.Text("SFST_NewPasswordInHistory"), 10), rules)
        Assert.Contains(String.Format(LoginTests.Text("SFST_MustWaitBeforePasswordChange"), VelmeNex.ZennoRia.Data.Formatting.TimeSpanToString(TimeSpan.FromDays(2))), rules)

        Dim preferences As New BusinessObjects.SFSPreferencesBO()
        preferences.FillAll(0)
        preferences.sp_PwMinLength = 10
        preferences.Save()
        user.IgnorePasswordMinAge = True
        Assert.Equal({String.Format(LoginTests.Text("SFST_PasswordMinCharacterLength"), 10)}, check("Ab1#Cd2$"))
    End Sub

    ' The users who hold a key with an action, by their own assignment or a role, and every active
    ' administrator; a user's names by key (cached until a user is saved), the built-in users' and "unknown" for keys
    ' no user has.
    <Fact>
    Public Sub HostFindsUsersByPermissionAndNamesByKey()
        SaveUsers({"amy", "ben", "cal", "dan"}, "dan")
        _Db.Execute("INSERT INTO SFSPermissions (pm_Key) VALUES ('Orders.Edit')")
        _Db.Execute("INSERT INTO SFSRoles (rl_Role) VALUES ('Clerks'), ('Temps')")
        _Db.Execute("INSERT INTO SFSRolesXPermissions (rp_rl_pk, rp_pm_pk, rp_Action) VALUES (1, 1, 2), (2, 1, 1)")
        _Db.Execute("INSERT INTO SFSUsersXRoles (ur_us_pk, ur_rl_pk) VALUES (2, 1), (3, 2)")
        _Db.Execute("INSERT INTO SFSUsersXPermissions (up_us_pk, up_pm_pk, up_Action) VALUES (1, 1, 2)")
        Dim holders As New BusinessObjects.SFSUsersBO()
        holders.FillWithAllUsersByPermissionKey("Orders.Edit", PermissionAction.Granted)
        Assert.Equal({"amy", "ben", "dan"}, holders.GetEnumerable().Cast(Of BusinessObjects.SFSUsersBO)().Select(Function(u) u.us_Username).OrderBy(Function(n) n).ToArray())
        Assert.Equal("ben", BusinessObjects.SFSUsersBO.RetrieveUserName(2))
        Assert.Equal("Tester, ben", BusinessObjects.SFSUsersBO.RetrieveFullName(2, True))
        Assert.Equal("ben Tester", BusinessObjects.SFSUsersBO.RetrieveFullName(2, False))
        Assert.Equal("Administrator", BusinessObjects.SFSUsersBO.RetrieveDisplayName(SecurityBasics.AdministratorUserPk))
        Assert.Equal("unknown", BusinessObjects.SFSUsersBO.RetrieveDisplayName(9))
    End Sub

End Class
