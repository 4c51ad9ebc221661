''' <summary>Job 1: signing in through the login dialog, driven through its own controls.</summary>
Public Class LoginTests

    ' The built-in administrator gets in without the database; with Windows authentication off there is no domain box.
    <Fact>
    Public Sub BuiltInAdministratorSignsIn()
        SecurityBasics.AdministratorUserName = "admin"
        SecurityBasics.AdministratorPassword = "Adm1n!"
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

End Class
