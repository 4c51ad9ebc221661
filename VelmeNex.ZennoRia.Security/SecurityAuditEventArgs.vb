''' <summary>The kinds of security audit event.</summary>
Public Enum SecurityAuditAction
    ApplicationOpened
    Authenticated
    UserAdded
    UserModified
    UserDeactivated
    AccountInactiveSetOn
    SecurityConfigurationChange
End Enum

''' <summary>
''' One security audit event: what happened to which user. In verbose mode
''' (SecurityBasics.SecurityAuditEventsAsVerbose) it also lists the user's roles and denied and allowed
''' permission keys; otherwise those are Nothing.
''' </summary>
Public Class SecurityAuditEventArgs
    Inherits EventArgs

    Public Sub New(ByVal Action As SecurityAuditAction, ByVal Description As String, ByVal UserPK As Integer, ByVal UserName As String)
        Me.New(Action, Description, UserPK, UserName, Nothing, Nothing, Nothing)
    End Sub

    Public Sub New(ByVal Action As SecurityAuditAction, ByVal Description As String, ByVal UserPK As Integer, ByVal UserName As String,
                   ByVal Roles As String(), ByVal DeniedPermissions As String(), ByVal AllowedPermissions As String())
        Me.Action = Action
        Me.Description = Description
        Me.UserPK = UserPK
        Me.UserName = UserName
        Me.Roles = Roles
        Me.DeniedPermissions = DeniedPermissions
        Me.AllowedPermissions = AllowedPermissions
    End Sub

    Public ReadOnly Property Action() As SecurityAuditAction
    Public ReadOnly Property Description() As String
    Public ReadOnly Property UserPK() As Integer
    Public ReadOnly Property UserName() As String
    Public ReadOnly Property Roles() As String()
    Public ReadOnly Property DeniedPermissions() As String()
    Public ReadOnly Property AllowedPermissions() As String()

End Class
