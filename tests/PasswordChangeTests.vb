''' <summary>A user changes his own password in the password-change dialog (Login.ShowPasswordChangeForm),
''' driven through its own controls, on a database of its own.</summary>
<Collection(TestDatabase.Collection)>
Public Class PasswordChangeTests
    Implements IDisposable

    Private ReadOnly _Db As New TestDatabase()

    Public Sub Dispose() Implements IDisposable.Dispose
        _Db.Dispose()
    End Sub

    ' The dialog shows the user's name; a wrong old password and a confirmation that differs are each marked at
    ' their box with their text and keep the dialog open; a good change closes it, and once the caller has saved,
    ' the new password signs in and the old one no longer does.
    <Fact>
    Public Sub UserChangesOwnPassword()
        UserTests.SaveNewUser("dave", "Kx9#mPq2")
        Dim preferences As New BusinessObjects.SFSPreferencesBO()
        preferences.FillAll(0)
        preferences.sp_PwMinAge = 0
        preferences.Save()
        Dim user As New BusinessObjects.SFSUsersBO()
        user.FillByUserName("dave")
        Dim nameShown As String = Nothing
        Dim oldError As String = Nothing
        Dim confirmError As String = Nothing
        Dim changed As Boolean
        DialogCloser.Answer(Of PasswordChangeDialog)(Sub() changed = Login.ShowPasswordChangeForm(user),
                                                     Sub(dialog)
                                                         nameShown = dialog.Controls.Find("txtUserName", True)(0).Text
                                                         DialogCloser.Enter(dialog, "txtOldPassword", "wrong")
                                                         DialogCloser.Enter(dialog, "txtNewPassword", "Zt5%vBn8")
                                                         DialogCloser.Enter(dialog, "txtConfirmNewPassword", "Zt5%vBn8")
                                                         DialogCloser.Click(dialog, "cmdOK")
                                                         oldError = DialogCloser.ErrorText(dialog, "txtOldPassword")
                                                         DialogCloser.Enter(dialog, "txtOldPassword", "Kx9#mPq2")
                                                         DialogCloser.Enter(dialog, "txtConfirmNewPassword", "Zt5%vBn9")
                                                         DialogCloser.Click(dialog, "cmdOK")
                                                         confirmError = DialogCloser.ErrorText(dialog, "txtConfirmNewPassword")
                                                         DialogCloser.Enter(dialog, "txtConfirmNewPassword", "Zt5%vBn8")
                                                         DialogCloser.Click(dialog, "cmdOK")
                                                     End Sub)
        Assert.Equal("dave", nameShown)
        Assert.Equal(LoginTests.Text("SFST_OldPasswordIncorrect"), oldError)
        Assert.Equal(LoginTests.Text("SFST_ConfirmPasswordError"), confirmError)
        Assert.True(changed)
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, user.Save())
        Dim signedIn As BusinessObjects.SFSUsersBO = Nothing
        Assert.Equal(Login.LoginResult.Success, Login.AuthenticateUser("dave", "Zt5%vBn8", "", signedIn))
        Assert.Equal(Login.LoginResult.Failure, Login.AuthenticateUser("dave", "Kx9#mPq2", "", signedIn))
    End Sub

    ' Cancel undoes what was typed and leaves the password as it was; a user who may not change his password
    ' gets a message instead of the dialog.
    <Fact>
    Public Sub CancelOrCannotChangeLeavesThePassword()
        Dim user As BusinessObjects.SFSUsersBO = UserTests.SaveNewUser("erin", "Kx9#mPq2")
        Dim changed As Boolean = True
        DialogCloser.Answer(Of PasswordChangeDialog)(Sub() changed = Login.ShowPasswordChangeForm(user),
                                                     Sub(dialog)
                                                         DialogCloser.Enter(dialog, "txtNewPassword", "Zt5%vBn8")
                                                         DialogCloser.Click(dialog, "cmdCancel")
                                                     End Sub)
        Assert.False(changed)
        Assert.False(user.IsDirty)
        Assert.Equal("Kx9#mPq2", user.us_PasswordPlainText)

        user.us_UserCannotChangePassword = True
        Dim message As String = DialogCloser.AnswerMessage(Sub() changed = Login.ShowPasswordChangeForm(user), "cmdOK")
        Assert.Equal(LoginTests.Text("SFSM_PasswordCannotBeChanged"), message)
        Assert.True(changed)
    End Sub

End Class
