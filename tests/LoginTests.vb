''' <summary>Signing in through the login dialog (Login.ShowLoginAndAuthUser), driven through its own
''' controls, on a database of its own.</summary>
<Collection(TestDatabase.Collection)>
Public Class LoginTests
    Implements IDisposable

    Private ReadOnly _Db As New TestDatabase()

    Public Sub Dispose() Implements IDisposable.Dispose
        SecurityBasics.AdministratorUserName = String.Empty
        SecurityBasics.AdministratorPassword = String.Empty
        SecurityBasics.InvalidLoginRetryDelay = TimeSpan.FromSeconds(5)
        SecurityBasics.MaximumInvalidLoginAttempts = 3
        SecurityBasics.PasswordMaximumAge = TimeSpan.FromDays(42)
        Login.LoginSecurityKey = String.Empty
        _Db.Dispose()
    End Sub

    Friend Shared Function Text(ByVal Key As String) As String
        Return VelmeNex.ZennoRia.UI.Localization.RetrieveTextValue(Key)
    End Function

    ' The built-in administrator gets in; with Windows authentication off there is no domain box.
    <Fact>
    Public Sub BuiltInAdministratorSignsIn()
        SecurityBasics.AdministratorUserName = "admin"
        SecurityBasics.AdministratorPassword = "Adm1n!"
        SecurityBasics.CurrentUser = Nothing
        Dim domainShown As Boolean = True
        Dim signedIn As Boolean
        DialogCloser.Answer(Of LoginForm)(Sub() signedIn = Login.ShowLoginAndAuthUser(False),
                                          Sub(form)
                                              domainShown = form.ShowDomainBox
                                              form.Username = "Admin"
                                              form.Password = "Adm1n!"
                                              DialogCloser.Click(form, "cmdOk")
                                          End Sub)
        Assert.True(signedIn)
        Assert.IsType(Of AdminUser)(SecurityBasics.CurrentUser)
        Assert.False(domainShown)
    End Sub

    ' A wrong password shows the failure message; the dialog stays, its boxes and OK disabled under a countdown
    ' until the retry delay has passed.
    <Fact>
    Public Sub WrongPasswordShowsFailureAndRetryCountdown()
        UserTests.SaveNewUser("lena", "Kx9#mPq2")
        SecurityBasics.InvalidLoginRetryDelay = TimeSpan.FromSeconds(2)
        Dim message As String = Nothing
        Dim countdown As String = Nothing
        Dim disabled, enabledAgain As Boolean
        Dim signedIn As Boolean = True
        DialogCloser.Answer(Of LoginForm)(Sub() signedIn = Login.ShowLoginAndAuthUser(True),
                                          Sub(form)
                                              Dim ok As Control = form.Controls.Find("cmdOk", True)(0)
                                              Dim delay As Control = form.Controls.Find("lblTimeout", True)(0)
                                              form.Username = "lena"
                                              form.Password = "wrong"
                                              message = DialogCloser.AnswerMessage(Sub() DialogCloser.Click(form, "cmdOk"), "cmdOK")
                                              DialogCloser.WaitFor(Function() delay.Visible)
                                              countdown = delay.Text
                                              disabled = Not ok.Enabled AndAlso Not form.Controls.Find("txtPassword", True)(0).Enabled
                                              DialogCloser.WaitFor(Function() ok.Enabled)
                                              enabledAgain = ok.Enabled
                                              DialogCloser.Click(form, "cmdExit")
                                          End Sub)
        Assert.False(signedIn)
        Assert.Equal(Text("SFSM_PasswordAuthenticationFailed"), message)
        Assert.Matches("^Retry Delay: [12] seconds$", countdown)
        Assert.True(disabled)
        Assert.True(enabledAgain)
    End Sub

    ' Failures up to the maximum lock the account: the last one shows the lock-out message and makes the user
    ' inactive (audited), and from then on the right password gets the inactive-user message. A user without the
    ' sign-in permission (LoginSecurityKey) is refused with its message.
    <Fact>
    Public Sub RefusedUsersGetTheirMessages()
        UserTests.SaveNewUser("mona", "Kx9#mPq2")
        UserTests.SaveNewUser("olga", "Kx9#mPq2")
        SecurityBasics.MaximumInvalidLoginAttempts = 2
        SecurityBasics.InvalidLoginRetryDelay = TimeSpan.Zero
        Login.LoginSecurityKey = "App.SignIn"
        Dim messages As New List(Of String)
        Dim audits As New List(Of SecurityAuditAction)
        Dim audit As EventHandler(Of SecurityAuditEventArgs) = Sub(sender, e) audits.Add(e.Action)
        AddHandler SecurityBasics.SecurityAudit, audit
        Try
            DialogCloser.Answer(Of LoginForm)(Sub() Login.ShowLoginAndAuthUser(True),
                                              Sub(form)
                                                  Dim ok As Control = form.Controls.Find("cmdOk", True)(0)
                                                  For Each attempt As String() In {({"mona", "wrong"}), ({"mona", "wrong"}), ({"mona", "Kx9#mPq2"}), ({"olga", "Kx9#mPq2"})}
                                                      DialogCloser.WaitFor(Function() ok.Enabled)
                                                      form.Username = attempt(0)
                                                      form.Password = attempt(1)
                                                      messages.Add(DialogCloser.AnswerMessage(Sub() DialogCloser.Click(form, "cmdOk"), "cmdOK"))
                                                  Next
                                                  DialogCloser.Click(form, "cmdExit")
                                              End Sub)
        Finally
            RemoveHandler SecurityBasics.SecurityAudit, audit
        End Try
        Assert.Equal({Text("SFSM_PasswordAuthenticationFailed"), Text("SFSM_LoginAttemptsExceeded"), Text("SFSM_UserDeactivated"), Text("SFSM_LoginPermissionDenied")}, messages)
        Assert.Equal(SecurityAuditAction.UserDeactivated, Assert.Single(audits))
    End Sub

    ' The prompt's type must be a form (or ILoginFormExtended) that implements ILoginForm; a factory, when set,
    ' makes the prompt in the type's place.
    <Fact>
    Public Sub PromptComesFromTheFactoryAndItsTypeMustBeALoginForm()
        Assert.Throws(Of SecurityException)(Sub() Login.LoginFormType = GetType(String))
        Assert.Throws(Of SecurityException)(Sub() Login.LoginFormType = GetType(Form))
        Assert.Equal(GetType(LoginForm), Login.LoginFormType)
        Dim made As LoginForm = Nothing
        Dim shown As LoginForm = Nothing
        Login.LoginFormFactoryCallback = Function()
                                             made = New LoginForm()
                                             Return made
                                         End Function
        Try
            DialogCloser.Answer(Of LoginForm)(Sub() Login.ShowLoginAndAuthUser(True),
                                              Sub(form)
                                                  shown = form
                                                  DialogCloser.Click(form, "cmdExit")
                                              End Sub)
        Finally
            Login.LoginFormFactoryCallback = Nothing
        End Try
        Assert.Same(made, shown)
    End Sub

    ' While the prompt is open IsLoginFormShown says so, and KillLoginForm closes it even where Exit is not
    ' allowed: the sign-in ends without a user, and the prompt it made is disposed.
    <Fact>
    Public Sub KilledPromptClosesWithoutAUser()
        SecurityBasics.CurrentUser = Nothing
        Dim shown As Boolean
        Dim signedIn As Boolean = True
        Dim prompt As LoginForm = Nothing
        DialogCloser.Answer(Of LoginForm)(Sub() signedIn = Login.ShowLoginAndAuthUser(False),
                                          Sub(form)
                                              prompt = form
                                              shown = Login.IsLoginFormShown
                                              Login.KillLoginForm()
                                          End Sub)
        Assert.True(shown)
        Assert.False(signedIn)
        Assert.False(Login.IsLoginFormShown)
        Assert.True(prompt.IsDisposed)
        Assert.Null(SecurityBasics.CurrentUser)
    End Sub

    ' A user whose "must change password" flag is set is told so and made to change it (Cancel is off): a new
    ' password that is too short is refused with its rule's text; a good one is saved with the flag cleared and
    ' signs in the next time.
    <Fact>
    Public Sub UserWhoMustChangePasswordIsMadeTo()
        Dim user As BusinessObjects.SFSUsersBO = UserTests.NewUser("nina", "Kx9#mPq2")
        user.us_UserMustChangePwNextLogin = True
        user.Save()
        Dim preferences As New BusinessObjects.SFSPreferencesBO()
        preferences.FillAll(0)
        preferences.sp_PwMinLength = 10
        preferences.Save()
        Dim message As String = Nothing
        Dim tooShort As String = Nothing
        Dim cancelEnabled As Boolean = True
        Dim signedIn As Boolean
        DialogCloser.Answer(Of LoginForm)(Sub() signedIn = Login.ShowLoginAndAuthUser(False),
                                          Sub(form)
                                              form.Username = "nina"
                                              form.Password = "Kx9#mPq2"
                                              DialogCloser.Answer(Of PasswordChangeDialog)(Sub() message = DialogCloser.AnswerMessage(Sub() DialogCloser.Click(form, "cmdOk"), "cmdOK"),
                                                                                           Sub(dialog)
                                                                                               cancelEnabled = dialog.Controls.Find("cmdCancel", True)(0).Enabled
                                                                                               ChangePassword(dialog, "Kx9#mPq2", "Zt5%vBn8")
                                                                                               tooShort = DialogCloser.ErrorText(dialog, "txtNewPassword")
                                                                                               ChangePassword(dialog, "Kx9#mPq2", "Zt5%vBn8Qw")
                                                                                           End Sub)
                                          End Sub)
        Assert.Equal(Text("SFSM_PasswordMustBeChanged"), message)
        Assert.False(cancelEnabled)
        Assert.Equal(String.Format(Text("SFST_PasswordMinCharacterLength"), 10), tooShort)
        Assert.True(signedIn)
        Assert.Equal(user.us_pk, SecurityBasics.CurrentUser.UserPK)
        Dim stored As New BusinessObjects.SFSUsersBO()
        stored.FillByUserName("nina")
        Assert.False(stored.us_UserMustChangePwNextLogin)
        Assert.Equal(Login.LoginResult.Success, Login.AuthenticateUser("nina", "Zt5%vBn8Qw", "", stored))
    End Sub

    ' A password past the maximum age must be changed after its message; one that expires within a week is
    ' offered a change with the days left, and No signs in with the password as it is.
    <Fact>
    Public Sub PasswordAgeForcesOrOffersAChange()
        UserTests.SaveNewUser("omar", "Kx9#mPq2")
        SecurityBasics.PasswordMaximumAge = TimeSpan.FromTicks(1)
        Dim expired As String = SignInAnswering("omar", "Kx9#mPq2", "cmdOK", Sub(dialog) ChangePassword(dialog, "Kx9#mPq2", "Zt5%vBn8"))
        SecurityBasics.PasswordMaximumAge = TimeSpan.FromDays(3)
        Dim willExpire As String = SignInAnswering("omar", "Zt5%vBn8", "cmdNo", Nothing)
        Assert.Equal(Text("SFSM_PasswordExpired"), expired)
        Assert.Equal(String.Format(Text("SFSM_PasswordWillExpire"), 2), willExpire)
    End Sub

    ''' <summary>Signs in through the dialog, answers the message that follows with a button and, where given, the
    ''' password-change dialog; returns the message.</summary>
    Private Shared Function SignInAnswering(ByVal Name As String, ByVal Password As String, ByVal Button As String, ByVal Change As Action(Of PasswordChangeDialog)) As String
        Dim message As String = Nothing
        Dim signedIn As Boolean
        DialogCloser.Answer(Of LoginForm)(Sub() signedIn = Login.ShowLoginAndAuthUser(False),
                                          Sub(form)
                                              form.Username = Name
                                              form.Password = Password
                                              Dim answer As Action = Sub() message = DialogCloser.AnswerMessage(Sub() DialogCloser.Click(form, "cmdOk"), Button)
                                              If Change Is Nothing Then answer() Else DialogCloser.Answer(Of PasswordChangeDialog)(answer, Change)
                                          End Sub)
        Assert.True(signedIn)
        Return message
    End Function

    ''' <summary>Fills in the password-change dialog and clicks OK.</summary>
    Friend Shared Sub ChangePassword(ByVal Dialog As PasswordChangeDialog, ByVal OldPassword As String, ByVal NewPassword As String)
        DialogCloser.Enter(Dialog, "txtOldPassword", OldPassword)
        DialogCloser.Enter(Dialog, "txtNewPassword", NewPassword)
        DialogCloser.Enter(Dialog, "txtConfirmNewPassword", NewPassword)
        DialogCloser.Click(Dialog, "cmdOK")
    End Sub

End Class
