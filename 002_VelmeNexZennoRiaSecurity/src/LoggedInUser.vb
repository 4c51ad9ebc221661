''' <summary>A user signed in from a row of SFSUsers.</summary>
Public Class LoggedInUser
    Inherits SecurityUser

    Private ReadOnly _UserPK As Integer
    Private ReadOnly _LockoutTime As TimeSpan

    Private Sub New(ByVal User As BusinessObjects.SFSUsersBO)
        MyBase.New(DateTime.Now)
        _UserPK = User.us_pk
        _LockoutTime = If(User.us_IsSessionTimeoutSet, New TimeSpan(User.us_SessionTimeoutInterval), SecurityBasics.SessionTimeout)
    End Sub

    ''' <summary>Makes the user in the BO's current row the current user.</summary>
    Public Shared Sub SetLoggedOnUser(ByVal User As BusinessObjects.SFSUsersBO)
        SecurityBasics.CurrentUser = CreateNew(User)
    End Sub

    ''' <summary>The user in the BO's current row with his permissions, without making him current.</summary>
    Public Shared Function CreateNew(ByVal users As BusinessObjects.SFSUsersBO) As LoggedInUser
        Throw New NotImplementedException("LoggedInUser.CreateNew: loading the user's permissions (SFSUserPermissionInfoBO, SFSUserRolePermissionInfoBO) is issue 6.")
    End Function

    Public Overrides ReadOnly Property UserPK() As Integer
        Get
            Return _UserPK
        End Get
    End Property

    Public Overrides Function GetPermission(ByVal Key As String) As PermissionInfo
        Throw New NotImplementedException("LoggedInUser.GetPermission: permission evaluation is issue 6.")
    End Function

    ''' <summary>The user's own session timeout where one is set, else SecurityBasics.SessionTimeout.</summary>
    Public Overrides Function GetUserLockoutTime() As TimeSpan
        Return _LockoutTime
    End Function

End Class
