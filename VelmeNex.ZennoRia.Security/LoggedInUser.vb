''' <summary>
''' A user signed in from a row of SFSUsers. His permissions are read once, at sign-in, from the two
''' permission views; each GetPermission decides for the current day, time and workstation.
''' </summary>
Public Class LoggedInUser
    Inherits SecurityUser

    Private ReadOnly _UserPK As Integer
    Private ReadOnly _OwnLockoutTime As TimeSpan?
    Private ReadOnly _IsAdministrator As Boolean
    ' Permission keys compare as the database compares them, without regard to case.
    Private ReadOnly _UserPermissions As New Dictionary(Of String, Permission)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _RolePermissions As New Dictionary(Of String, List(Of Permission))(StringComparer.OrdinalIgnoreCase)

    Private Sub New(ByVal User As BusinessObjects.SFSUsersBO)
        MyBase.New(DateTime.Now)
        _UserPK = User.us_pk
        If User.us_IsSessionTimeoutSet Then _OwnLockoutTime = New TimeSpan(User.us_SessionTimeoutInterval)
        _IsAdministrator = User.us_IsAdministrator

        Using own As New BusinessObjects.SFSUserPermissionInfoBO
            own.FillByUser(_UserPK)
            For Each perm As KeyValuePair(Of String, Permission) In ReadPermissions(own, "up_Action", Nothing)
                _UserPermissions.Add(perm.Key, perm.Value)
            Next
        End Using
        Using roles As New BusinessObjects.SFSUserRolePermissionInfoBO
            roles.FillByUser(_UserPK)
            ' Rows are keyed by role and permission, so each role gives its own Permission.
            For Each perm As KeyValuePair(Of String, Permission) In ReadPermissions(roles, "rp_Action", "rl_pk")
                Dim key As String = perm.Key.Substring(perm.Key.IndexOf(vbTab) + 1)
                If Not _RolePermissions.ContainsKey(key) Then _RolePermissions.Add(key, New List(Of Permission))
                _RolePermissions(key).Add(perm.Value)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' One Permission per key from a view's rows: the assigned action is the default, and each restriction item
    ''' of the assigned restriction set (ri_Action has a value) is a context whose action applies inside its days,
    ''' its start and end minute and its workstation pattern. With a RoleField the key is that field, a tab and pm_Key.
    ''' </summary>
    Private Shared Function ReadPermissions(ByVal Rows As Business.BusinessLayer, ByVal ActionField As String, ByVal RoleField As String) As Dictionary(Of String, Permission)
        Dim permissions As New Dictionary(Of String, Permission)(StringComparer.OrdinalIgnoreCase)
        If Rows.MoveFirst() Then
            Do
                Dim key As String = CStr(Rows("pm_Key"))
                If RoleField IsNot Nothing Then key = CStr(Rows(RoleField)) & vbTab & key
                Dim denied As DeniedActions = CType(Rows("pm_BlockedAction"), DeniedActions)
                Dim msgOrKey As String = CStr(Rows("pm_BlockedMsgOrKey"))
                If Not permissions.ContainsKey(key) Then
                    permissions.Add(key, New Permission(New PermissionInfo(CType(Rows(ActionField), PermissionAction), denied, msgOrKey), {}))
                End If
                If Not IsDBNull(Rows("ri_Action")) Then
                    permissions(key).Contexts.Add(New PermissionContext(New PermissionInfo(CType(Rows("ri_Action"), PermissionAction), denied, msgOrKey), CType(Rows("ri_DaysOfWeek"), DaysOfWeek), TimeSpan.FromMinutes(CInt(Rows("ri_StartTime"))), TimeSpan.FromMinutes(CInt(Rows("ri_EndTime"))), CStr(Rows("ri_Workstation"))))
                End If
            Loop While Rows.MoveNext()
        End If
        Return permissions
    End Function

    ''' <summary>Makes the user in the BO's current row the current user.</summary>
    Public Shared Sub SetLoggedOnUser(ByVal User As BusinessObjects.SFSUsersBO)
        SecurityBasics.CurrentUser = CreateNew(User)
    End Sub

    ''' <summary>The user in the BO's current row with his permissions, without making him current.</summary>
    Public Shared Function CreateNew(ByVal users As BusinessObjects.SFSUsersBO) As LoggedInUser
        Return New LoggedInUser(users)
    End Function

    Public Overrides ReadOnly Property UserPK() As Integer
        Get
            Return _UserPK
        End Get
    End Property

    ''' <summary>
    ''' An administrator, and a form or command without a key, are granted. Else the user's own assignment
    ''' replaces his roles'; among his roles the highest action wins; a key assigned nowhere is blocked.
    ''' </summary>
    Public Overrides Function GetPermission(ByVal Key As String) As PermissionInfo
        If _IsAdministrator OrElse String.IsNullOrEmpty(Key) Then Return PermissionInfo.GrantedInfo
        If _UserPermissions.ContainsKey(Key) Then Return _UserPermissions(Key).GetInfoForContext()
        If _RolePermissions.ContainsKey(Key) Then
            Dim highest As PermissionInfo = Nothing
            For Each perm As Permission In _RolePermissions(Key)
                Dim info As PermissionInfo = perm.GetInfoForContext()
                If highest Is Nothing OrElse info.Action > highest.Action Then highest = info
            Next
            Return highest
        End If
        Return New PermissionInfo(PermissionAction.Blocked)
    End Function

    ''' <summary>The user's own session timeout where one is set, else SecurityBasics.SessionTimeout.</summary>
    Public Overrides Function GetUserLockoutTime() As TimeSpan
        Return If(_OwnLockoutTime, MyBase.GetUserLockoutTime())
    End Function

End Class
