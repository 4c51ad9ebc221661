''' <summary>Jobs 1 and 2: signing in through the login dialog (Login.ShowLoginAndAuthUser), driven through its own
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
    ' inactive (audited), and from then on the right password gets the inactive-user message.
    <Fact>
    Public Sub RepeatedFailuresLockTheAccountOut()
        UserTests.SaveNewUser("mona", "Kx9#mPq2")
        SecurityBasics.MaximumInvalidLoginAttempts = 2
        SecurityBasics.InvalidLoginRetryDelay = TimeSpan.Zero
        Dim messages As New List(Of String)
        Dim audits As New List(Of SecurityAuditAction)
        Dim audit As EventHandler(Of SecurityAuditEventArgs) = Sub(sender, e) audits.Add(e.Action)
        AddHandler SecurityBasics.SecurityAudit, audit
        Try
            DialogCloser.Answer(Of LoginForm)(Sub() Login.ShowLoginAndAuthUser(True),
                                              Sub(form)
                                                  Dim ok As Control = form.Controls.Find("cmdOk", True)(0)
                                                  For Each password As String In {"wrong", "wrong", "Kx9#mPq2"}
                                                      DialogCloser.WaitFor(Function() ok.Enabled)
                                                      form.Username = "mona"
                                                      form.Password = password
                                                      messages.Add(DialogCloser.AnswerMessage(Sub() DialogCloser.Click(form, "cmdOk"), "cmdOK"))
                                                  Next
                                                  DialogCloser.Click(form, "cmdExit")
                                              End Sub)
        Finally
            RemoveHandler SecurityBasics.SecurityAudit, audit
        End Try
        Assert.Equal({Text("SFSM_PasswordAuthenticationFailed"), Text("SFSM_LoginAttemptsExceeded"), Text("SFSM_UserDeactivated")}, messages)
        Assert.Equal(SecurityAuditAction.UserDeactivated, Assert.Single(audits))
    End Sub

End Class
