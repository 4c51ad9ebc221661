Imports VelmeNex.ZennoRia.Win32
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Base
Imports VelmeNex.ZennoRia.Messaging

''' <summary>
''' The caller sets the fields, handles AttemptLogin, reads Username, Password and DomainName,
''' and reports the outcome through the Show, Set and Result members.
''' </summary>
Public Class LoginForm
    Inherits StandardForm
    Implements ILoginForm

    ' Constants
    Private Const DomainValueName As String = "DomainValue"

    ' Private instance variables
    Private _loginResult As Login.LoginResult

    ' Shared variable holding the header title of the form.
    Private Shared _HeaderTitle As String = "User Authentication"

    ' Default value for the header title
    Public Shared Property HeaderTitle() As String
        Get
            Return _HeaderTitle
        End Get
        Set(ByVal value As String)
            _HeaderTitle = value
        End Set
    End Property

    ' Shared variable holding the header desc of the form.
    Private Shared _HeaderDesc As String = "Please enter user credentials below."

    ' Default value for the header description
    Public Shared Property HeaderDesc() As String
        Get
            Return _HeaderDesc
        End Get
        Set(ByVal value As String)
            _HeaderDesc = value
        End Set
    End Property


    ' Constructor
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' If user has chosen to force registry to user, force it.
        If SecurityBasics.ForceCurrentUserOnRegistrySettings Then
            ' This runs after InitializeComponent, so it replaces whatever key the designer
            ' assigned.
            Registry.RegistryKey = "HKEY_CURRENT_USER\Software\VelmeNex\ZennoRia\Security\LoginForm"
        End If

    End Sub

    ' Event invoked when user attempts to login with appropriate credentials.
    Public Event AttemptLogin As EventHandler Implements ILoginForm.AttemptLogin

    Protected Overridable Sub OnAttemptLogin()
        ' The handlers run synchronously, so they can close the form or show messages before
        ' the click handler returns.
        RaiseEvent AttemptLogin(Me, EventArgs.Empty)
    End Sub


    ' Domain: Set on init, read after event handled.
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DomainName() As String Implements ILoginForm.DomainName
        Get
            ' This is the combo text, so it can be a typed name that is not in the list, or
            ' empty.
            Return cboDomain.Text
        End Get
        Set(ByVal value As String)
            cboDomain.Text = value
        End Set
    End Property

    ' Password: Set on init, read after event handled.
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Password() As String Implements ILoginForm.Password
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal value As String)
            txtPassword.Text = value
        End Set
    End Property


    ' Show the domain box.
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ShowDomainBox() As Boolean Implements ILoginForm.ShowDomainBox
        Get
            Return cboDomain.Visible
        End Get
        Set(ByVal value As Boolean)
            lblDomain.Visible = value
            cboDomain.Visible = value

            If value = True Then
                ' The 26-pixel difference is one row of the layout (109 to 135), so the
                ' buttons move up when the domain row is hidden.
                Height = 231
            Else
                Height = 205
            End If
        End Set
    End Property


    ' Username: Set on init, read after event handled.
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Username() As String Implements ILoginForm.Username
        Get
            Return txtUsername.Text
        End Get
        Set(ByVal value As String)
            txtUsername.Text = value
        End Set
    End Property

    ' This hides the exit button
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AllowAppExit() As Boolean Implements ILoginForm.AllowAppExit
        Get
            Return cmdExit.Visible
        End Get
        Set(ByVal value As Boolean)
            cmdExit.Visible = value
        End Set
    End Property

    ' Result: Set on each authentication failure.
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Result() As Login.LoginResult Implements ILoginForm.Result
        Get
            Return _loginResult
        End Get
        Set(ByVal value As Login.LoginResult)
            _loginResult = value
        End Set
    End Property

    ' Set the header on the form.
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Semi-voodoo to get login form to stay in focus.
        Activate()
        WindowState = System.Windows.Forms.FormWindowState.Normal

        ' The shared values replace the designer text on every instance. They are set before
        ' MyBase.OnLoad so Load handlers see them and can override them.
        GradientFormHeader1.Title = _HeaderTitle
        GradientFormHeader1.DetailText = _HeaderDesc
        MyBase.OnLoad(e)
    End Sub

    ' Set result okay so we can attempt to login.
    Public Sub SetDialogResultToOK() Implements ILoginForm.SetDialogResultToOK
        ' Setting DialogResult on a modal form closes it and returns OK to the caller of
        ' ShowDialog.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ' Set Delay value.
    Public Sub SetDelaySeconds(ByVal Value As Integer) Implements ILoginForm.SetDelaySeconds

        ' Show the timeout box.
        If Value = 0 Then
            ' Only zero hides the label; a negative value is shown as written.
            lblTimeout.Visible = False
            Exit Sub
        End If

        lblTimeout.Visible = True
        lblTimeout.Text = "Retry Delay: " & Value.ToString & " seconds"
    End Sub

    ' Set the possible domain names
    Public Sub SetDomainNames(ByVal DomainNames() As String) Implements ILoginForm.SetDomainNames
        cboDomain.Items.Clear()
        cboDomain.Items.AddRange(DomainNames)
        ' The remembered domain is applied even when it is not among the new items. When
        ' nothing is stored, the box is left empty.
        cboDomain.Text = Registry.ReadString(DomainValueName, String.Empty)
    End Sub

    ' Set controls as disabled
    Public Sub SetFormDisabled() Implements ILoginForm.SetFormDisabled
        ' Exit stays enabled, so the user can still leave while sign-in is blocked.
        txtPassword.Enabled = False
        txtUsername.Enabled = False
        cboDomain.Enabled = False
        cmdOk.Enabled = False
        cmdCancel.Enabled = False
    End Sub

    ' Set controls as enabled
    Public Sub SetFormEnabled() Implements ILoginForm.SetFormEnabled
        txtPassword.Enabled = True
        txtUsername.Enabled = True
        cboDomain.Enabled = True
        cmdOk.Enabled = True
        cmdCancel.Enabled = True
    End Sub

    ' Show a message box that the accont is deactivated.
    Public Sub ShowAccountDeactivated() Implements ILoginForm.ShowAccountDeactivated
        MessageForm.ShowMessageByKey("SFSM_UserDeactivated")
    End Sub

    ' Show a message box that the password check didn't work.
    Public Sub ShowAuthFailedMessage() Implements ILoginForm.ShowAuthFailedMessage
        MessageForm.ShowMessageByKey("SFSM_PasswordAuthenticationFailed")
    End Sub

    ' Show a message box that you've attempted too many logins.
    Public Sub ShowLoginAttemptsExceeded() Implements ILoginForm.ShowLoginAttemptsExceeded
        MessageForm.ShowMessageByKey("SFSM_LoginAttemptsExceeded")
    End Sub

    ' Show a message box that indicates that you need to notify the administrator that
    ' you don't belong logging in here.
    Public Sub ShowLoginPermissionDenied() Implements ILoginForm.ShowLoginPermissionDenied
        MessageForm.ShowMessageByKey("SFSM_LoginPermissionDenied")
    End Sub


    ' Attempt the OK clicked.
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        ' Store the domain text.
        If cboDomain.Text.Length > 0 Then
            ' An empty box is never written, so clearing it keeps the last remembered domain.
            ' The write happens before the attempt, so the domain is stored even if sign-in
            ' fails.
            Registry.WriteValue(DomainValueName, cboDomain.Text)
        End If

        ' Attempt the Login
        OnAttemptLogin()
    End Sub

    ' Cancel clicked - clear login information.
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The domain is left as is, so a retry keeps the same domain.
        txtUsername.Text = String.Empty
        txtPassword.Text = String.Empty
        txtUsername.Focus()
    End Sub


    ' Exit clicked - quit the dialog.
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Cancel closes a modal form without raising AttemptLogin.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
