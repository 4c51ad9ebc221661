' Builds the panel shown in place of a locked form: the constructor fills the title and message
' labels from localized text keys, each passed with a default text.
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Public Class FormLockPanel

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    lblTitle.Text = Localization.RetrieveTextValue("SFST_FormLockedTitle", "Form Locked")
    lblMessage.Text = Localization.RetrieveTextValue("SFST_FormLockedMessage", "The form has been disabled and cannot be viewed or edited.  A user with sufficient rights to view this form must login before the form will be visible.")

    ' Under the Metro theme the labels keep their designer colors.
    If ApplicationTheme.Theme <> ApplicationThemeName.Metro Then
      lblTitle.ForeColor = ApplicationTheme.ThemeProperties.BorderColor
      lblMessage.ForeColor = ApplicationTheme.ThemeProperties.BorderColor
    End If

  End Sub
End Class
