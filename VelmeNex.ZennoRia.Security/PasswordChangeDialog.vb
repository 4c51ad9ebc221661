Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Public Class PasswordChangeDialog

    Inherits StandardForm

    ''' <summary>
    ''' Must be set before the dialog is shown. If it is Nothing, the old-password check below
    ''' always fails. Comparisons against it are exact and case-sensitive.
    ''' </summary>
    Friend _OldPassword As String

    ''' <summary>
    ''' Undo drops the typed new and confirm passwords so the user row is left unmodified.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        'Undo the row
        UsersBO.Undo(BusinessUndoType.UndoRow)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'Clear the error provider
        ClearErrorProvider()

        'Validate the old password
        If txtOldPassword.Text.Equals(_OldPassword) = False Then
            SetErrorProvider(txtOldPassword, Localization.RetrieveTextValue("SFST_OldPasswordIncorrect"))
            Exit Sub
        End If

        'Make sure the new password isn't the same as the old password
        If txtNewPassword.Text.Equals(_OldPassword) Then
            SetErrorProvider(txtNewPassword, Localization.RetrieveTextValue("SFST_NewPasswordMustBeDifferent"))
            Exit Sub
        End If

        'Make sure the new password equals the Confirm password
        If txtNewPassword.Text.Equals(txtConfirmNewPassword.Text) = False Then
            SetErrorProvider(txtConfirmNewPassword, Localization.RetrieveTextValue("SFST_ConfirmPasswordError"))
            txtConfirmNewPassword.Focus()
            Exit Sub
        End If

        'See if the business object can be saved
        If UsersBO.CheckRulesOnRow(True) Then
            ' This only checks the rules; the row is not saved here.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            'Set the error provider on the new password textbox if necessary
            For Each BROKEN_RULE As BrokenRule In UsersBO.BrokenRules.ToArray
                Dim BrokenRuleDesc As String
                If BROKEN_RULE.FieldName.Equals("us_PasswordPlainText", StringComparison.OrdinalIgnoreCase) Then
                    ' An empty localization key falls back to the rule's own description.
                    If BROKEN_RULE.LocalizationKey.Length > 0 Then
                        BrokenRuleDesc = Localization.RetrieveTextValue(BROKEN_RULE.LocalizationKey)
                    Else
                        BrokenRuleDesc = BROKEN_RULE.Description
                    End If
                    SetErrorProvider(txtNewPassword, BrokenRuleDesc)
                End If
            Next
        End If

    End Sub

    Private Sub PasswordChangeDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtOldPassword.Focus()
    End Sub

    ''' <summary>
    ''' Clears a previous rule error when the user returns to retype.
    ''' </summary>
    Private Sub txtNewPassword_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewPassword.GotFocus
        'Clear the error provider on the new password
        SetErrorProvider(txtNewPassword, String.Empty)
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        MyBase.OnHelpRequested(hevent)
        SecurityBasics.RequestSecurityHelp(Me, SecurityHelpTopics.PasswordChangeDialog)
    End Sub

    Public Sub SetCancelStatus(ByVal preventCancel As Boolean)
        ' Disabling Cancel also keeps its Undo from running.
        cmdCancel.Enabled = Not (preventCancel)
    End Sub

End Class
