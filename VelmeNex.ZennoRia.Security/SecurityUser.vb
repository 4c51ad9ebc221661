''' <summary>The signed-in principal that SecurityBasics.CurrentUser holds.</summary>
Public MustInherit Class SecurityUser

    Protected Sub New(ByVal LoginTime As DateTime)
    End Sub

    ''' <summary>The us_pk recorded in the rows this user creates.</summary>
    Public MustOverride ReadOnly Property UserPK() As Integer

    ''' <summary>What this user may do with a permission key now.</summary>
    Public MustOverride Function GetPermission(ByVal Key As String) As PermissionInfo

    ''' <summary>Idle time after which the session locks; zero means never.</summary>
    Public Overridable Function GetUserLockoutTime() As TimeSpan
        Return SecurityBasics.SessionTimeout
    End Function

End Class

''' <summary>The built-in administrator (SecurityBasics.AdministratorUserName): granted every permission.</summary>
Public Class AdminUser
    Inherits SecurityUser

    Public Sub New(ByVal LoginTime As DateTime)
        MyBase.New(LoginTime)
    End Sub

    Public Overrides ReadOnly Property UserPK() As Integer
        Get
            Return SecurityBasics.AdministratorUserPk
        End Get
    End Property

    Public Overrides Function GetPermission(ByVal Key As String) As PermissionInfo
        Return PermissionInfo.GrantedInfo
    End Function

End Class

''' <summary>The built-in security-maintenance user (SecurityBasics.SecurityMaintenanceUserName): granted every permission.</summary>
Public Class SecurityMaintenanceUser
    Inherits SecurityUser

    Public Sub New(ByVal LoginTime As DateTime)
        MyBase.New(LoginTime)
    End Sub

    Public Overrides ReadOnly Property UserPK() As Integer
        Get
            Return SecurityBasics.SecurityMaintenanceUserPk
        End Get
    End Property

    Public Overrides Function GetPermission(ByVal Key As String) As PermissionInfo
        Return PermissionInfo.GrantedInfo
    End Function

End Class
