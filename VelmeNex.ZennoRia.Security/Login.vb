Imports System.Threading
Imports VelmeNex.ZennoRia.Messaging

''' <summary>
'''     Contains methods used for authenticating users against the data store.
''' </summary>
Public Class Login
    ''' <summary>
    '''     Nested types that define constants indicating the result of a login attempt.
    ''' </summary>
    Public Enum LoginResult
        ''' <summary>
        '''     The login was successful.
        ''' </summary>
        Success
        ''' <summary>
        '''     The login failed due to an invalid username/password combination.
        ''' </summary>
        Failure
        ''' <summary>
        '''     The login failed because the user has been deactivated (due to cumulative failed logins or some other reason)
        ''' </summary>
        UserDeactivated
        ''' <summary>
        '''     The user failed to login too many times consecutively and has been locked out.
        ''' </summary>
        InvalidLoginsExceeded
        ''' <summary>
        '''     The system administrator successfully logged on to the system.
        ''' </summary>
        AdminLoggedOn
        ''' <summary>
        '''     The security maintenance user successfully logged on to the system.
        ''' </summary>
        SecMaintUserLoggedOn
        ''' <summary>
        '''     The user was successfully authenticated, however, they have been denied the login permission so they can't login.
        ''' </summary>
        LoginPermissionDenied
        ''' <summary>
        '''     The regular user logged in with the admin password.
        ''' </summary>
        UserLoginWithAdminPassword
    End Enum

#Region "Delegates"

    Private Delegate Sub NoDataDeleg()

    Private Delegate Sub SetDelayLabelDeleg(Value As Integer)

#End Region

#Region "Fields"

    Private Shared _allowLoginFormClose As Boolean
    Private Shared _CurrentLoginForm As ILoginForm
    Private Shared _DomainNames() As String
    Private Shared ReadOnly _FailedLogins As New SortedDictionary(Of DateTime, String)
    Private Shared _IsLoginFormShown As Boolean = False
    Private Shared _LoginDelayTimer As System.Threading.Timer
    Private Shared _LoginFormType As Type = GetType(LoginForm)
    Private Shared ReadOnly _LoginLock As New Object
    Private Shared _LoginSecurityKey As String = String.Empty

#End Region

    ''' <summary>
    '''     Prevents instances of this class from being created.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    '''     Returns a boolean value that determines whether or not the login form is showing.
    '''     <seealso cref="ShowLoginAndAuthUser" />
    ''' </summary>
    ''' <returns>true if the login form is currently displayed, otherwise false</returns>
    Public Shared ReadOnly Property IsLoginFormShown() As Boolean
        Get
            SyncLock _LoginLock
                Return _IsLoginFormShown
            End SyncLock
        End Get
    End Property

    ''' <summary>
    '''     Gets or sets the type of the Login Form that the show methods invoke.
    ''' </summary>
    ''' <permission cref="System.Security.PermissionSet">No permission demands.</permission>
    Public Shared Property LoginFormType() As Type
        Get
            Return _LoginFormType
        End Get
        Set(value As Type)
            If Not (value.IsSubclassOf(GetType(System.Windows.Forms.Form))) AndAlso
               Array.IndexOf(value.GetInterfaces(), GetType(ILoginFormExtended)) = -1 Then
                Throw New SecurityException("The LoginFormType must inherit from [System.Windows.Forms.Form] or implement [ILoginFormExtended].")
            End If

            If Array.IndexOf(value.GetInterfaces(), GetType(ILoginForm)) = -1 Then
                Throw New SecurityException("The LoginFormType must implement the [VelmeNex.ZennoRia.Security.ILoginForm] interface.")
            Else
                _LoginFormType = value
            End If
        End Set
    End Property

    ''' <summary>
    '''     Gets or sets a callback that creates the login form. When set, it is used instead of
    '''     <seealso cref="LoginFormType" />.
    ''' </summary>
    ''' <returns>
    '''     A login form that implements the <seealso cref="ILoginForm" /> interface. It may also implement the
    '''     <seealso cref="ILoginFormExtended" /> interface.
    ''' </returns>
    ''' <permission cref="System.Security.PermissionSet">No permission demands.</permission>
    Public Shared Property LoginFormFactoryCallback() As LoginFormFactoryHandler

#Region "Handlers"

    Public Delegate Function LoginFormFactoryHandler() As ILoginForm

#End Region

    ''' <summary>
    '''     Gets or sets the key of the permission the user must be granted in order to login to the system.
    '''     <seealso cref="SecurityBasics.DoesCurrentUserHavePermission" />
    ''' </summary>
    ''' <value>The string representing the key permission.</value>
    ''' <permission cref="System.Security.PermissionSet">No permission demands.</permission>
    Public Shared Property LoginSecurityKey() As String
        Get
            Return _LoginSecurityKey
        End Get
        Set(value As String)
            _LoginSecurityKey = value
        End Set
    End Property

    ''' <summary>
    '''     Recursive function that adds the names of child domains to the domain list.
    ''' </summary>
    ''' <param name="ParentDomain">The domain whose children are added.</param>
    ''' <param name="List">The list of domain names (cumulative).</param>
    Private Shared Sub AddChildDomainsToList(ParentDomain As System.DirectoryServices.ActiveDirectory.Domain, List As List(Of String))
        For Each ChildDomain As System.DirectoryServices.ActiveDirectory.Domain In ParentDomain.Children
            Try
                List.Add(ChildDomain.Name)

                AddChildDomainsToList(ChildDomain, List)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    '''     Attempts to login the user using the specified values.
    ''' </summary>
    ''' <param name="sender">The login form.</param>
    ''' <param name="e">Event arguments - not used.</param>
    Private Shared Sub AttemptLogin(sender As Object, e As EventArgs)
        Dim User As BusinessObjects.SFSUsersBO = Nothing
        Dim Proceed As Boolean = False
        Dim aiInfo As PermissionInfo = PermissionInfo.GrantedInfo

        Dim ReEnable As Boolean = True

        Dim loginForm As ILoginForm = DirectCast(sender, ILoginForm)

        loginForm.SetFormDisabled()

        Dim Result As LoginResult = AuthenticateUser(loginForm.Username, loginForm.Password, loginForm.DomainName, User)
        loginForm.Result = Result

        Select Case Result
            Case LoginResult.Failure

                If _LoginDelayTimer IsNot Nothing Then _LoginDelayTimer.Dispose()
                _LoginDelayTimer = New System.Threading.Timer(AddressOf InvalidLoginDelayTick, DateTime.Now, New TimeSpan(0, 0, 0), New TimeSpan(0, 0, 1))
                loginForm.ShowAuthFailedMessage()
                ReEnable = False

            Case LoginResult.InvalidLoginsExceeded
                loginForm.ShowLoginAttemptsExceeded()
            Case LoginResult.Success, LoginResult.UserLoginWithAdminPassword
                LoggedInUser.SetLoggedOnUser(User)

                If User.us_UserMustChangePwNextLogin Then
                    MessageForm.ShowMessageByKey("SFSM_PasswordMustBeChanged")

                    User.IgnorePasswordMinAge = True
                    Do While Not ShowPasswordChangeForm(User, True)
                    Loop
                    User.us_UserMustChangePwNextLogin = False
                    User.Save()
                    User.IgnorePasswordMinAge = False

                    If User.IsDirty Then
                        Throw New SecurityException("The User's updated settings could not be saved.")
                    End If
                ElseIf SecurityBasics.PasswordMaximumAge.Ticks > 0 Then
                    If Not User.us_PasswordNeverExpires AndAlso User.us_PasswordCreatedOn < Date.Now.Subtract(SecurityBasics.PasswordMaximumAge) Then
                        MessageForm.ShowMessageByKey("SFSM_PasswordExpired")
                        User.IgnorePasswordMinAge = True
                        Do While Not ShowPasswordChangeForm(User)
                        Loop
                        User.Save()
                        User.IgnorePasswordMinAge = False
                    ElseIf Not User.us_PasswordNeverExpires AndAlso User.us_PasswordCreatedOn < Date.Now.Subtract(SecurityBasics.PasswordMaximumAge).Add(New TimeSpan(7, 0, 0, 0)) Then
                        Dim result2 As MessageFunctionType = MessageForm.ShowMessageByKey("SFSM_PasswordWillExpire", (User.us_PasswordCreatedOn.Subtract(Date.Now.Subtract(SecurityBasics.PasswordMaximumAge))).Days)
                        If result2 = MessageFunctionType.YesNoCancel_Yes Then
                            ShowPasswordChangeForm(User)
                        End If
                        User.Save()
                    End If
                End If

                Proceed = True
            Case LoginResult.UserDeactivated
                loginForm.ShowAccountDeactivated()
            Case LoginResult.AdminLoggedOn
                SecurityBasics.CurrentUser = New AdminUser(DateTime.Now)
                Proceed = True
            Case LoginResult.SecMaintUserLoggedOn
                SecurityBasics.CurrentUser = New SecurityMaintenanceUser(DateTime.Now)
                Proceed = True
            Case LoginResult.LoginPermissionDenied
                loginForm.ShowLoginPermissionDenied()
        End Select

        If Proceed Then
            CloseLoginForm(loginForm)
        Else
            If ReEnable Then
                loginForm.SetFormEnabled()
            End If
        End If
    End Sub

    ''' <summary>
    '''     Closes the login form after a successful login has occured. Also removes all handlers so we don't get ugly
    '''     exceptions.
    ''' </summary>
    ''' <param name="LoginForm">The form to close.</param>
    Private Shared Sub CloseLoginForm(LoginForm As ILoginForm)
        Try
            _allowLoginFormClose = True
            LoginForm.SetDialogResultToOK()
        Finally
            _allowLoginFormClose = False
        End Try

        Dim _loginForm As System.Windows.Forms.Form = TryCast(LoginForm, System.Windows.Forms.Form)
        If _loginForm IsNot Nothing Then
            RemoveHandler _loginForm.FormClosing, AddressOf LoginFormClosing
            _loginForm.Close()
            _loginForm.Dispose()
        End If

        Dim _loginFormExt As ILoginFormExtended = TryCast(LoginForm, ILoginFormExtended)
        If _loginFormExt IsNot Nothing Then
            RemoveHandler _loginFormExt.FormClosing, AddressOf LoginFormClosing
            _loginFormExt.Close()
        End If

        RemoveHandler LoginForm.AttemptLogin, AddressOf AttemptLogin
        _CurrentLoginForm = Nothing
    End Sub

    ''' <summary>
    '''     Builds the list of accessible domains that the current user can access.
    ''' </summary>
    ''' <returns>The list of domains that the user can login to.</returns>
    Private Shared Function CompileDomainList() As String()
        Dim List As New List(Of String)

        If _DomainNames IsNot Nothing Then
            Return _DomainNames
        End If

        Dim WorkDomain As System.DirectoryServices.ActiveDirectory.Domain = System.DirectoryServices.ActiveDirectory.Domain.GetCurrentDomain

        If WorkDomain IsNot Nothing Then
            Do While WorkDomain.Parent IsNot Nothing
                WorkDomain = WorkDomain.Parent
            Loop

            List.Add(WorkDomain.Name)

            AddChildDomainsToList(WorkDomain, List)
        End If

        _DomainNames = List.ToArray
        Return List.ToArray
    End Function

    ''' <summary>
    '''     Re-Enables the login form after the delay is over.
    ''' </summary>
    ''' <param name="state">Timer arguments - not used.</param>
    Private Shared Sub InvalidLoginDelayOver(state As Object)
        SetFormEnabled()

        _LoginDelayTimer.Change(New TimeSpan(0, 0, 0, 0, System.Threading.Timeout.Infinite), New TimeSpan(0, 0, 0, 0, System.Threading.Timeout.Infinite))
        SetDelayLabel(0)
    End Sub

    ''' <summary>
    '''     Updates the delay countdown and re-enables the login form after the delay is over.
    ''' </summary>
    ''' <param name="state">The time of the failed login attempt.</param>
    Private Shared Sub InvalidLoginDelayTick(state As Object)
        Dim TimeDiff As TimeSpan = Date.Now.Subtract(CDate(state))

        TimeDiff = SecurityBasics.InvalidLoginRetryDelay.Subtract(TimeDiff)
        SetDelayLabel(Convert.ToInt32(Math.Ceiling(TimeDiff.TotalSeconds)))

        If TimeDiff.Ticks <= 0 Then
            SetFormEnabled()

            _LoginDelayTimer.Change(New TimeSpan(0, 0, 0, 0, System.Threading.Timeout.Infinite), New TimeSpan(0, 0, 0, 0, System.Threading.Timeout.Infinite))
            SetDelayLabel(0)
        End If
    End Sub

    ''' <summary>
    '''     Handles the FormClosing event for the Login Form.
    '''     It exists to guarantee that the login form can't be closed as a way around the system unless
    '''     the form allows the application to exit.
    ''' </summary>
    ''' <param name="sender">The form closing.</param>
    ''' <param name="e">Event arguments, used to cancel the event.</param>
    Private Shared Sub LoginFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        If Not _allowLoginFormClose Then
            If Not DirectCast(sender, ILoginForm).AllowAppExit Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    '''     Sets the value of the current login form's delay countdown label.
    ''' </summary>
    ''' <param name="Value">The value to set.</param>
    Private Shared Sub SetDelayLabel(Value As Integer)
        Dim _LoginForm As System.Windows.Forms.Form = TryCast(_CurrentLoginForm, System.Windows.Forms.Form)

        If _LoginForm IsNot Nothing Then
            If _LoginForm.InvokeRequired Then
                _LoginForm.Invoke(New SetDelayLabelDeleg(AddressOf SetDelayLabel), Value)
            Else
                _CurrentLoginForm.SetDelaySeconds(Value)
            End If
        Else
            _CurrentLoginForm.SetDelaySeconds(Value)
        End If
    End Sub

    ''' <summary>
    '''     Enables the login form after an invalid login.
    ''' </summary>
    Private Shared Sub SetFormEnabled()
        Dim _LoginForm As System.Windows.Forms.Form = TryCast(_CurrentLoginForm, System.Windows.Forms.Form)

        If _LoginForm IsNot Nothing Then
            If _LoginForm.InvokeRequired Then
                _LoginForm.Invoke(New NoDataDeleg(AddressOf SetFormEnabled))
            Else
                _CurrentLoginForm.SetFormEnabled()
            End If
        Else
            _CurrentLoginForm.SetFormEnabled()
        End If
    End Sub

    ''' <summary>
    '''     Brings the login form to the foreground of the application (kind of, other applications will steal it if they can).
    ''' </summary>
    ''' <permission cref="System.Security.PermissionSet">No permission demands.</permission>
    Public Shared Sub ActivateCurrentLoginForm()
        Dim aForm As System.Windows.Forms.Form = TryCast(_CurrentLoginForm, System.Windows.Forms.Form)

        If aForm IsNot Nothing Then
            aForm.Activate()
        Else
            Dim aFormExt As ILoginFormExtended = TryCast(_CurrentLoginForm, ILoginFormExtended)

            If aFormExt IsNot Nothing Then
                aFormExt.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    '''     Authenticates the user against the data store or the Windows domain.
    '''     This method also authenticates the user against specialized accounts if needed (admin, security
    '''     maintenance).
    ''' </summary>
    ''' <param name="Username">The username to authenticate.</param>
    ''' <param name="Password">The password to authenticate.</param>
    ''' <param name="Domain">The domain to authenticate the user against. Can be empty for SFS-local login.</param>
    ''' <param name="User">Return user reference.</param>
    ''' <returns>The LoginResult value enumerated.</returns>
    ''' <seealso cref="LoginResult" />
    ''' <permission cref="System.Security.PermissionSet">No permission demands.</permission>
    Public Shared Function AuthenticateUser(Username As String, Password As String, Domain As String, ByRef User As BusinessObjects.SFSUsersBO) As LoginResult
        Dim users As New BusinessObjects.SFSUsersBO

        If Username.Equals(SecurityBasics.AdministratorUserName, StringComparison.OrdinalIgnoreCase) AndAlso Password.Equals(SecurityBasics.AdministratorPassword) AndAlso SecurityBasics.AdministratorPassword.Length > 0 AndAlso SecurityBasics.AdministratorUserName.Length > 0 Then
            Return LoginResult.AdminLoggedOn
        End If

        If Username.Equals(SecurityBasics.SecurityMaintenanceUserName, StringComparison.OrdinalIgnoreCase) AndAlso Password.Equals(SecurityBasics.SecurityMaintenancePassword) AndAlso SecurityBasics.SecurityMaintenancePassword.Length > 0 AndAlso SecurityBasics.SecurityMaintenanceUserName.Length > 0 Then
            Return LoginResult.SecMaintUserLoggedOn
        End If

        users.FillByUserName(Username)
        If Not users.IsDataValid Then
            Return LoginResult.Failure
        End If

        Dim rc As LoginResult
        If users.Count > 0 Then
            If users.us_IsInactive Then
                rc = LoginResult.UserDeactivated
            Else
                If users.us_IsDeactivationTimeSet Then
                    If Date.Now > users.us_DeactivationTime.AddDays(1) Then
                        rc = LoginResult.UserDeactivated
                        users.us_IsInactive = True
                        users.Save()
                        SecurityBasics.OnSecurityAuditEvent(New SecurityAuditEventArgs(SecurityAuditAction.UserDeactivated, users.us_DisplayName & " (" & users.us_Username & ") has been made inactive due to an account expiration and will no longer be accessible.", users.us_pk, users.us_Username))
                        Return rc
                    End If
                End If

                If SecurityBasics.AllowWindowsAuth AndAlso users.us_UseWindowsAuth Then
                    If String.IsNullOrEmpty(Password) Then
                        rc = LoginResult.Failure
                    Else
                        Using userdomain As New System.DirectoryServices.DirectoryEntry("LDAP://" & Domain, Username, Password)
                            Try
                                Dim Guid As System.Guid = userdomain.Guid
                                rc = LoginResult.Success
                            Catch ex As Exception
                                rc = LoginResult.Failure
                            End Try
                        End Using
                    End If
                ElseIf SecurityBasics.AllowAdministratorPasswordToLoginToUserAccounts AndAlso
                       Not String.IsNullOrEmpty(SecurityBasics.AdministratorPassword) AndAlso
                       Password.Equals(SecurityBasics.AdministratorPassword) Then
                    rc = LoginResult.UserLoginWithAdminPassword
                ElseIf users.us_PasswordPlainText.Equals(Password) Then
                    rc = LoginResult.Success
                Else
                    rc = LoginResult.Failure
                End If

                If (rc = LoginResult.Success OrElse rc = LoginResult.UserLoginWithAdminPassword) AndAlso
                   Not String.IsNullOrEmpty(LoginSecurityKey) AndAlso
                   LoggedInUser.CreateNew(users).GetPermission(LoginSecurityKey).Action <> PermissionAction.Granted Then
                    rc = LoginResult.LoginPermissionDenied
                End If
            End If
        Else
            rc = LoginResult.Failure
        End If

        If rc = LoginResult.Success OrElse rc = LoginResult.UserLoginWithAdminPassword Then
            User = users
        ElseIf rc = LoginResult.Failure Then
            Dim count As Integer

            SyncLock _FailedLogins
                Dim stamp As Date = Date.Now
                Do While _FailedLogins.ContainsKey(stamp)
                    stamp = stamp.AddTicks(1)
                Loop
                _FailedLogins.Add(stamp, Username)
                For Each logindate As Date In _FailedLogins.Keys
                    If logindate > Date.Now - SecurityBasics.MaximumInvalidLoginAttemptsTime AndAlso Username.Equals(_FailedLogins(logindate), StringComparison.OrdinalIgnoreCase) Then
                        count += 1
                    End If
                Next
            End SyncLock

            'If the number of invalid logins reaches the allowed maximum, the user is deactivated
            '---------------------------------------------------------
            If count >= SecurityBasics.MaximumInvalidLoginAttempts Then
                If users.Count > 0 Then
                    'user account has been disabled
                    rc = LoginResult.InvalidLoginsExceeded
                    users.us_IsInactive = True
                    users.Save()
                    SecurityBasics.OnSecurityAuditEvent(New SecurityAuditEventArgs(SecurityAuditAction.UserDeactivated, users.us_DisplayName & " (" & users.us_Username & ") has been made inactive due to maximum failed login attempts and will no longer be accessible.", users.us_pk, users.us_Username))
                End If
            End If
        End If

        Return rc
    End Function

    ''' <summary>
    '''     Forces the login form to close and the application to exit.
    ''' </summary>
    ''' <permission cref="System.Security.PermissionSet">No permission demands.</permission>
    Public Shared Sub KillLoginForm()
        SyncLock _LoginLock
            If Not _IsLoginFormShown Then
                Exit Sub
            End If

            _CurrentLoginForm.AllowAppExit = True

            Dim aForm As System.Windows.Forms.Form = TryCast(_CurrentLoginForm, System.Windows.Forms.Form)

            If aForm IsNot Nothing Then
                aForm.Close()
            Else
                Dim aFormExt As ILoginFormExtended = TryCast(_CurrentLoginForm, ILoginFormExtended)

                If aFormExt IsNot Nothing Then
                    aFormExt.Close()
                End If
            End If
        End SyncLock
    End Sub

    ''' <summary>
    '''     Sets the current user by authenticating without showing the login form. Useful for web applications.
    ''' </summary>
    ''' <param name="UserName">The name of the user.</param>
    ''' <param name="Password">The user's password.</param>
    ''' <param name="Domain">The domain of the user (empty string if not specified).</param>
    ''' <returns>The login result. Successful if the user was set.</returns>
    ''' <permission cref="System.Security.PermissionSet">No permission demands.</permission>
    Public Shared Function SetLoggedInUser(UserName As String, Password As String, Domain As String) As LoginResult
        Dim User As BusinessObjects.SFSUsersBO = Nothing

        Dim rc As LoginResult = AuthenticateUser(UserName, Password, Domain, User)

        Select Case rc
            Case LoginResult.AdminLoggedOn
                SecurityBasics.CurrentUser = New AdminUser(DateTime.Now)
            Case LoginResult.SecMaintUserLoggedOn
                SecurityBasics.CurrentUser = New SecurityMaintenanceUser(DateTime.Now)
            Case LoginResult.Success, LoginResult.UserLoginWithAdminPassword
                LoggedInUser.SetLoggedOnUser(User)
        End Select

        Return rc
    End Function

    ''' <summary>
    '''     Shows the SFS login form and tries to authenticate the user against the data store.
    ''' </summary>
    ''' <param name="AllowCancel">Used to determine whether the SFS login form is allowed to cancel.</param>
    Public Shared Function ShowLoginAndAuthUser(AllowCancel As Boolean) As Boolean
        Return ShowLoginAndAuthUser(Nothing, AllowCancel)
    End Function

    ''' <summary>
    '''     Shows the SFS login form and tries to authenticate the user against the data store.
    ''' </summary>
    ''' <param name="alreadyVisibleLoginForm">
    '''     This value is used to set the already-created login form for situations where the
    '''     login form actually needs to be created and disposed outside of the SFS dll.
    '''     This is usually the case in applications that are multi-assembly and have special authentication needs.
    ''' </param>
    ''' <param name="AllowCancel">Used to determine whether the SFS login form is allowed to cancel.</param>
    Public Shared Function ShowLoginAndAuthUser(alreadyVisibleLoginForm As ILoginForm, AllowCancel As Boolean) As Boolean
        Dim _LoginForm As ILoginForm = alreadyVisibleLoginForm
        Dim windowsForm As System.Windows.Forms.Form = Nothing
        Dim extendedForm As ILoginFormExtended = Nothing
        Dim dlgResult As System.Windows.Forms.DialogResult

        ' Critical section; we can't allow multiple threads in here at once.
        ' In addition, we must pause session monitoring to prevent a timeout popping in here for some reason.
        SyncLock _LoginLock
            SessionLock.PauseSessionMonitoring()

            If _LoginForm Is Nothing Then
                If _LoginFormFactoryCallback IsNot Nothing Then
                    _LoginForm = _LoginFormFactoryCallback.Invoke()
                Else
                    _LoginForm = CType(Activator.CreateInstance(_LoginFormType), ILoginForm)
                End If
            End If

            AddHandler _LoginForm.AttemptLogin, AddressOf AttemptLogin

            ' The checks need to be in this order because some forms can implement both (Windows forms)
            ' and some can only implement one interface.
            windowsForm = TryCast(_LoginForm, System.Windows.Forms.Form)
            extendedForm = TryCast(_LoginForm, ILoginFormExtended)

            ' Setup the login form.
            If windowsForm IsNot Nothing Then
                AddHandler windowsForm.FormClosing, AddressOf LoginFormClosing
            ElseIf extendedForm IsNot Nothing Then
                AddHandler extendedForm.FormClosing, AddressOf LoginFormClosing
            End If

            _LoginForm.AllowAppExit = AllowCancel

            If SecurityBasics.AllowWindowsAuth Then
                _LoginForm.ShowDomainBox = True
                _LoginForm.SetDomainNames(CompileDomainList())
            Else
                _LoginForm.ShowDomainBox = False
            End If

            _CurrentLoginForm = _LoginForm

            _IsLoginFormShown = True
        End SyncLock

        If windowsForm IsNot Nothing Then
            dlgResult = windowsForm.ShowDialog()
        ElseIf extendedForm IsNot Nothing Then
            Dim tempResult = extendedForm.ShowDialog()

            If tempResult.HasValue AndAlso tempResult.Value Then
                dlgResult = System.Windows.Forms.DialogResult.OK
            Else
                dlgResult = System.Windows.Forms.DialogResult.Cancel
            End If
        End If

        SyncLock _LoginLock
            _IsLoginFormShown = False

            If _CurrentLoginForm Is _LoginForm Then
                RemoveHandler _LoginForm.AttemptLogin, AddressOf AttemptLogin
                If windowsForm IsNot Nothing Then
                    RemoveHandler windowsForm.FormClosing, AddressOf LoginFormClosing
                    If alreadyVisibleLoginForm Is Nothing Then
                        If _LoginDelayTimer IsNot Nothing Then _LoginDelayTimer.Dispose()
                        windowsForm.Dispose()
                    End If
                ElseIf extendedForm IsNot Nothing Then
                    RemoveHandler extendedForm.FormClosing, AddressOf LoginFormClosing
                End If
            End If

            SessionLock.ReportLastLoginAttemptResult(dlgResult)
            SessionLock.ResumeSessionMonitoring()
            Return dlgResult = System.Windows.Forms.DialogResult.OK
        End SyncLock
    End Function

    ''' <summary>
    '''     Shows the password change dialog so the system's user can change their password.
    ''' </summary>
    ''' <param name="User">The business object being used to drive the password change.</param>
    ''' <returns>True if the password is successfully changed, false otherwise.</returns>
    ''' <exception cref="ArgumentNullException">Thrown if the User value (business object) is nothing.</exception>
    Public Shared Function ShowPasswordChangeForm(User As BusinessObjects.SFSUsersBO) As Boolean
        Return ShowPasswordChangeForm(User, False)
    End Function

    ''' <summary>
    '''     Shows the password change dialog so the system's user can change their password.
    ''' </summary>
    ''' <param name="User">The business object being used to drive the password change.</param>
    ''' <param name="preventCancel">Determines whether the user is prevented from cancelling the form.</param>
    ''' <returns>True if the password is successfully changed, false otherwise.</returns>
    ''' <exception cref="ArgumentNullException">Thrown if the User value (business object) is nothing.</exception>
    Public Shared Function ShowPasswordChangeForm(User As BusinessObjects.SFSUsersBO, preventCancel As Boolean) As Boolean
        If User Is Nothing Then
            Throw New ArgumentNullException(NameOf(User))
        End If

        If User.Count < 1 OrElse User.us_UserCannotChangePassword Then
            MessageForm.ShowMessageByKey("SFSM_PasswordCannotBeChanged")

            Return True
        End If

        Dim form As New PasswordChangeDialog

        form._OldPassword = User.us_PasswordPlainText
        User.us_ConfirmPassword = String.Empty
        User.us_PasswordPlainText = String.Empty
        User.Edit() ' PasswordPlainText isn't dynamic but if dynamic is set, you must call edit.

        form.UsersBO = User
        form.txtConfirmNewPassword.BusinessObject = User
        form.txtNewPassword.BusinessObject = User
        form.txtOldPassword.BusinessObject = User
        form.txtUserName.BusinessObject = User

        User.Refresh()

        form.SetCancelStatus(preventCancel)

        ' NO PERMISSIONS CHECK HERE.
        Dim rc As Boolean = form.ShowDialog() = System.Windows.Forms.DialogResult.OK
        form.Close()
        form.Dispose()

        Return rc
    End Function

End Class
