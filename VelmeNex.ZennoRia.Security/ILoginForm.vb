' Contract for a login dialog. It raises AttemptLogin once credentials and domain sit in its
' properties, and the caller then enables or disables it, shows a delay or failure reason, or
' closes it with OK.
Imports System.Security.Cryptography

Public Interface ILoginForm
    Event AttemptLogin As EventHandler

    Property Username() As String
    Property Password() As String
    Property DomainName() As String
    Property ShowDomainBox() As Boolean
    Property Result() As Login.LoginResult
    Property AllowAppExit() As Boolean
    Sub SetDialogResultToOK()
    Sub SetFormDisabled()
    Sub SetFormEnabled()
    Sub SetDelaySeconds(ByVal Value As Integer)
    Sub ShowAccountDeactivated()
    Sub ShowLoginPermissionDenied()
    Sub ShowLoginAttemptsExceeded()
    Sub ShowAuthFailedMessage()
    Sub SetDomainNames(ByVal DomainNames() As String)
End Interface
