Imports System.Runtime.InteropServices
Imports VelmeNex.ZennoRia.Win32
Imports VelmeNex.ZennoRia.Win32.ApiCalls
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.UI.Windows.Forms

''' <summary>
''' Provides procedural methods used to lock the application.
''' </summary>
Public NotInheritable Class SessionLock

    Public Delegate Sub LoginAttemptResultHandler(ByVal result As DialogResult)

    ''' <summary>
    ''' The hook delegates stay referenced in shared fields while their hooks are installed, so the
    ''' garbage collector cannot reclaim a callback that Windows still calls.
    ''' </summary>
    Private Shared _GetMsgHandler As User32.HookCallbackDelegate
    Private Shared _GetMsgHookId As IntPtr
    Private Shared _HiddenForms As New List(Of Form)
    Private Shared _IsLocked As Boolean = False
    Private Shared _IsMonitoring As Boolean = False
    ''' <summary>
    ''' Milliseconds since system start, the same clock as Environment.TickCount and MSG.Time.
    ''' </summary>
    Private Shared _LastTickCount As Long
    Private Shared _LockControls As New Dictionary(Of Form, FormLockPanel)
    ''' <summary>
    ''' Keeps the exact handler instance added to each form so that UnlockForm can remove that same
    ''' handler.
    ''' </summary>
    Private Shared _LockedForms As New Dictionary(Of Form, FormClosingEventHandler)
    Private Shared _LockoutTimer As Timer
    Private Shared _MouseLocation As New Point(0, 0)
    ''' <summary>
    ''' Application.OpenForms locks on this private object internally, so holding it keeps the
    ''' collection from changing while it is copied. Where there is no such field (Mono), a lock
    ''' object of its own is used.
    ''' </summary>
    Private Shared _OpenFormsLock As Object = GetOpenFormsLock()
    Private Shared _AppStart As Date = Date.Now
    ''' <summary>
    ''' Zero is Keys.None, so no key code matches and quick locking is off until SessionLockKey is
    ''' set.
    ''' </summary>
    Private Shared _SessionLockKey As Keys = CType(0, Keys)
    ''' <summary>
    ''' DateTime ticks at the moment Environment.TickCount was zero; set in StartSessionMonitoring.
    ''' </summary>
    Private Shared _TimeDelta As Long
    Private Shared _WndProcHandler As User32.HookCallbackDelegate
    Private Shared _WndProcHookId As IntPtr

    ''' <summary>
    ''' MSG has a different layout with 8-byte pointers, so HandleGetMessage reads a different
    ''' structure.
    ''' </summary>
    Private Shared ReadOnly Is64Bit As Boolean = IntPtr.Size = 8

    Private Sub New()
    End Sub

    Public Shared Event AfterSessionLock As EventHandler

    Private Shared Sub OnAfterSessionLock()
        ' The sender is the current user, not SessionLock.
        RaiseEvent AfterSessionLock(SecurityBasics.CurrentUser, EventArgs.Empty)
    End Sub

    Public Shared Event AfterLoginAttempt As LoginAttemptResultHandler

    Private Shared Sub OnAfterLoginAttempt(ByVal result As DialogResult)
        RaiseEvent AfterLoginAttempt(result)
    End Sub

    Public Shared Event BeforeSessionLock As EventHandler

    Private Shared Sub OnBeforeSessionLock()
        RaiseEvent BeforeSessionLock(SecurityBasics.CurrentUser, EventArgs.Empty)
    End Sub

    Public Shared Event SessionTimeout As EventHandler

    Private Shared Sub OnSessionTimeOut()
        RaiseEvent SessionTimeout(SecurityBasics.CurrentUser, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Gets a boolean value indicating if the current session is locked.
    ''' </summary>
    ''' <returns>A boolean value indicating if the current session is locked.</returns>
    Public Shared ReadOnly Property IsLocked() As Boolean
        Get
            Return _IsLocked
        End Get
    End Property

    Public Shared ReadOnly Property AreFormsLocked() As Boolean
        Get
            Return _LockedForms.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Gets the date/time of the last detected user input.
    ''' </summary>
    ''' <value></value>
    ''' <returns>The DateTime object representing the last time of the last user input.</returns>
    Public Shared ReadOnly Property LastUserInput() As Date
        Get
            'Convert the last detected user input to a date object if we have a collected value
            Dim Result As Date = New Date(_TimeDelta + _LastTickCount * TimeSpan.TicksPerMillisecond)

            ' With _TimeDelta taken when TickCount was 5,000 and input recorded at TickCount
            ' 8,000, this is 3 seconds after monitoring started. Before any input, or before
            ' monitoring starts, the value falls before _AppStart and is clamped to it.
            Return If(Result < _AppStart, _AppStart, Result)
        End Get
    End Property

    ''' <summary>
    ''' Compared with the raw virtual-key code, so a value that includes modifier flags never
    ''' matches.
    ''' </summary>
    Public Shared Property SessionLockKey() As Keys
        Get
            Return _SessionLockKey
        End Get
        Set(ByVal value As Keys)
            _SessionLockKey = value
        End Set
    End Property

    Private Shared Sub FormClosePreventer(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' Every close attempt is cancelled while the handler is attached; it is detached only in
        ' UnlockForm.
        e.Cancel = True
        MessageForm.ShowMessageByKey("SFSM_FormDisabledCannotClose")
    End Sub

    Private Shared Function GetOpenFormsLock() As Object

        Return If(GetType(FormCollection).GetField("CollectionSyncRoot", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)?.GetValue(Nothing), New Object)
    End Function

    Private Shared Sub HandleAppFormActivated(ByVal sender As Object, ByVal e As EventArgs)
        Login.ActivateCurrentLoginForm()
    End Sub

    Private Shared Function HandleGetMessage(ByVal Code As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
        ' Counts only messages being removed from the queue, so a message that is only peeked is
        ' not recorded twice.
        If wParam.ToInt32 = User32.PM_REMOVE Then
            If Is64Bit Then
                Dim msg As User32.MSG64 = CType(Marshal.PtrToStructure(lParam, GetType(User32.MSG64)), User32.MSG64)

                Select Case msg.Message
                    Case User32.WM_MOUSEMOVE
                        'Check for new location
                        If _MouseLocation <> msg.Pt Then
                            ' MSG.Time uses the same millisecond clock as Environment.TickCount,
                            ' which LastUserInput relies on.
                            SetLastInput(msg.Time)
                            _MouseLocation = msg.Pt
                        End If
                    Case User32.WM_KEYDOWN, User32.WM_MOUSEWHEEL, _
                    User32.WM_LBUTTONDOWN, User32.WM_RBUTTONDOWN, User32.WM_MBUTTONDOWN
                        SetLastInput(msg.Time)
                    Case User32.WM_KEYUP
                        'Just check for the current session lock key (this key can be changed by the developer).  This is used for quick locking.
                        If _IsMonitoring AndAlso CInt(msg.wParam) = _SessionLockKey Then
                            LockSession()
                        End If
                End Select
            Else
                Dim msg As User32.MSG = CType(Marshal.PtrToStructure(lParam, GetType(User32.MSG)), User32.MSG)

                Select Case msg.Message
                    Case User32.WM_MOUSEMOVE
                        'Check for new location
                        If _MouseLocation <> msg.Pt Then
                            SetLastInput(msg.Time)
                            _MouseLocation = msg.Pt
                        End If
                    Case User32.WM_KEYDOWN, User32.WM_MOUSEWHEEL, _
                    User32.WM_LBUTTONDOWN, User32.WM_RBUTTONDOWN, User32.WM_MBUTTONDOWN
                        SetLastInput(msg.Time)
                    Case User32.WM_KEYUP
                        'Just check for the current session lock key (this key can be changed by the developer).  This is used for quick locking.
                        If _IsMonitoring AndAlso msg.wParam = _SessionLockKey Then
                            LockSession()
                        End If
                End Select
            End If

        End If

        ' Always passes the message on so other hooks and the application still receive it.
        Return User32.CallNextHookEx(_GetMsgHookId, Code, wParam, lParam)
    End Function

    Private Shared Function HandleWndProc(ByVal Code As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
        Dim msg As User32.CWPSTRUCT = CType(Marshal.PtrToStructure(lParam, GetType(User32.CWPSTRUCT)), User32.CWPSTRUCT)

        'WM_ACTIVATE
        If msg.Message = 6 Then SetLastInput()

        Return User32.CallNextHookEx(_WndProcHookId, Code, wParam, lParam)
    End Function

    ''' <summary>
    ''' Dictionary.Add throws ArgumentException if the form is already locked, so existing locks
    ''' must be cleared first, as LockSession does.
    ''' </summary>
    Private Shared Sub LockForm(ByVal FormToLock As Form)
        Dim FormClosing As FormClosingEventHandler

        Dim LockControl As New FormLockPanel
        FormClosing = New FormClosingEventHandler(AddressOf FormClosePreventer)

        AddHandler FormToLock.FormClosing, FormClosing
        _LockedForms.Add(FormToLock, FormClosing)

        FormToLock.Controls.Add(LockControl)
        ' Covers the whole client area; the anchors keep it covering the area when the form is
        ' resized.
        LockControl.Size = FormToLock.ClientSize
        LockControl.Location = New Point(0, 0)
        LockControl.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
        ' Placed on top of the z-order so it covers the existing controls.
        LockControl.BringToFront()
        _LockControls.Add(FormToLock, LockControl)
    End Sub

    Private Shared Sub LockoutTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' Ticks that arrive while the login is showing are ignored, so the timeout cannot start a
        ' second lock.
        If Not _IsLocked Then
            Dim LockoutTime As TimeSpan = SecurityBasics.CurrentUser.GetUserLockoutTime

            ' A lockout time of zero turns the idle timeout off for this user.
            If LockoutTime.Ticks <> 0 Then
                ' Example: a lockout of 15 minutes with the last input 16 minutes ago raises
                ' SessionTimeout and locks.
                If LockoutTime < DateTime.Now.Subtract(LastUserInput) Then
                    OnSessionTimeOut()
                    LockSession()
                End If
            End If
        End If

    End Sub

    Private Shared Sub SetLastInput()
        SetLastInput(Environment.TickCount)
    End Sub

    Private Shared Sub SetLastInput(ByVal TickCount As Integer)
        _LastTickCount = TickCount
    End Sub

    Private Shared Sub UnlockForm(ByVal FormToUnlock As Form)
        RemoveHandler FormToUnlock.FormClosing, _LockedForms(FormToUnlock)

        FormToUnlock.Controls.Remove(_LockControls(FormToUnlock))
        _LockControls(FormToUnlock).Dispose()
    End Sub

    Private Shared Sub RestoreForm(ByVal f As Form)
        If Not f.IsDisposed Then f.Visible = True
    End Sub

    Private Shared Sub HideForm(ByVal f As Form)
        If Not f.IsDisposed Then f.Visible = False
    End Sub

    ''' <summary>
    ''' Locks the session.
    ''' </summary>
    Public Shared Sub LockSession()
        ' Guards against reentry when the hotkey or the timer fires while a lock is in progress.
        If Not _IsLocked Then
            'Set the IsLocked flag
            _IsLocked = True
            'Throw the BeforeSessionLock event
            OnBeforeSessionLock()

            ' Captured before the forms are hidden so it can be reactivated afterwards.
            Dim ActiveForm As Form = System.Windows.Forms.Form.ActiveForm
            Dim Form As System.Windows.Forms.Form
            Dim bf As BaseForm

            SyncLock _OpenFormsLock
                Dim FormList As New List(Of Form)

                'Copy the collection because collections automatically remove entries
                'after a form is closed, even when the form is hidden.
                For Each OpenForm As Form In Application.OpenForms
                    FormList.Add(OpenForm)
                Next

                'Hide ALL open forms in the order they were opened
                For Each Form In FormList
                    ' Forms created on another thread are hidden through that thread's Invoke.
                    If Form.InvokeRequired Then
                        Form.Invoke(New Action(Of Form)(AddressOf HideForm), Form)
                    Else
                        HideForm(Form)
                    End If
                Next

            End SyncLock

            'Clean up any existing locked forms
            For Each Form In _LockedForms.Keys
                ' UnlockForm does not change _LockedForms, so enumerating its keys here is
                ' allowed; the clears below then let LockForm add the forms again.
                UnlockForm(Form)
            Next
            _LockedForms.Clear()
            _LockControls.Clear()


            ' Forms are shown again and permissions are re-checked only after this call returns.
            Login.ShowLoginAndAuthUser(False)

            'Unlock the forms
            SyncLock _OpenFormsLock
                'Create a copy of the list of open forms
                Dim FormList As New List(Of Form)

                'Copy the collection because collections automatically remove entries
                'after a form is closed, even when the form is hidden.
                For Each OpenForm As Form In Application.OpenForms
                    FormList.Add(OpenForm)
                Next

                'Loop through every open form (only from the copied list) by creation order.
                'This includes forms that are hidden and forms that have been closed.
                'This was implemented because internal forms are sometimes
                'created but never shown.  Other applications may need to be changed so that
                'only Visible forms are included in this implementation.
                For Each Form In FormList
                    'Check if the form hasn't been disposed.
                    'If it has been processed and it's disposed, we can safely skip it.
                    If Not Form.IsDisposed Then
                        'If the current user has view authority to the form then...
                        Try

                            'Attempt to cast any frm to a BaseForm so we can use base form methods
                            'and properties that can't be used with the Form type.
                            bf = CType(Form, BaseForm)

                            'Refresh the BOG
                            bf.RefreshBusinessObjects()

                            'Lock the form
                            If SecurityBasics.CurrentUser.GetPermission(bf.ViewSecurityKey).Action <> PermissionAction.Granted Then
                                ' Any action other than Full locks the form. A form that is not a
                                ' BaseForm is still made visible but is not locked; a BaseForm
                                ' whose refresh or permission check throws is locked.
                                LockForm(bf)
                            End If
                        Catch ex As Exception
                            'Skip this form if it's not a BaseForm
                            If TypeOf Form Is BaseForm AndAlso Not _LockedForms.ContainsKey(Form) Then LockForm(Form)
                        End Try

                        'Make the form visible
                        If Form.InvokeRequired Then
                            Form.Invoke(New Action(Of Form)(AddressOf RestoreForm), Form)
                        Else
                            RestoreForm(Form)
                        End If

                    End If
                Next
                _HiddenForms.Clear()
            End SyncLock

            ' Returns focus to the form that was active before the lock, even if that form is now
            ' locked.
            If ActiveForm IsNot Nothing Then
                ActiveForm.Activate()
            End If

            'Unset the _IsLocked flag
            _IsLocked = False
            'Throw the AfterSessionLock event
            OnAfterSessionLock()
        End If
    End Sub

    ''' <summary>
    ''' Pauses session timeout monitoring.
    ''' </summary>
    ''' <remarks>Use this method when an external method is to temporarily disable session timeout monitoring.</remarks>
    Public Shared Sub PauseSessionMonitoring()
        ' Also turns off the hotkey, since HandleGetMessage checks _IsMonitoring. The hooks stay
        ' installed, so input is still recorded.
        _IsMonitoring = False
        PauseSessionTimer()
    End Sub

    ''' <summary>
    ''' Pauses the Timer used to monitor session timeout.
    ''' </summary>
    Public Shared Sub PauseSessionTimer()
        ' Does nothing before StartSessionMonitoring has created the timer.
        If _LockoutTimer IsNot Nothing Then _LockoutTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Resumes session timeout monitoring.
    ''' </summary>
    ''' <remarks>Use this method to resume monitoring after it has been paused.</remarks>
    Public Shared Sub ResumeSessionMonitoring()
        _IsMonitoring = True
        ResumeSessionTimer()
    End Sub

    ''' <summary>
    ''' Resumes the Timer used to monitor session timeout.
    ''' </summary>
    Public Shared Sub ResumeSessionTimer()
        If _LockoutTimer IsNot Nothing Then _LockoutTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts session idle timeout monitoring.
    ''' </summary>
    Public Shared Sub StartSessionMonitoring()
        'Check for null Login Form Type
        If Login.LoginFormType Is Nothing Then Throw New SecurityException("The VelmeNex.ZennoRia.Security.Login.LoginFormType must be set before session monitoring can be started.")
        'Check for null GetMsg handler
        If _GetMsgHandler Is Nothing Then
            'Initialize the GetMsg handler
            _GetMsgHandler = AddressOf HandleGetMessage
            'Initialize the GetMsg hook
            _GetMsgHookId = User32.SetWindowsHookEx(User32.WH_GETMESSAGE, _GetMsgHandler, IntPtr.Zero, Kernel32.GetCurrentThreadId)
        End If

        'Check for null wndProc handler
        If _WndProcHandler Is Nothing Then
            'Initialize the WndProc Handler
            _WndProcHandler = AddressOf HandleWndProc
            'Initialize the wndProc hook
            _WndProcHookId = User32.SetWindowsHookEx(4, _WndProcHandler, IntPtr.Zero, Kernel32.GetCurrentThreadId)
        End If

        'Set the monitoring flag
        _IsMonitoring = True

        'Check for Null timer
        If _LockoutTimer Is Nothing Then
            'Initialize the timer
            _LockoutTimer = New Timer
            'Assign values to the timer
            _LockoutTimer.Interval = 2000
            ' Fires every 2000 ms, so a lock can come up to 2 seconds after the timeout has
            ' passed.
            AddHandler _LockoutTimer.Tick, AddressOf LockoutTimer_Tick
            _LockoutTimer.Enabled = True
        End If

        'Calculate the delta between DateTime.Now and Environment.TickCount
        _TimeDelta = DateTime.Now.Ticks - Environment.TickCount * TimeSpan.TicksPerMillisecond
    End Sub

    ''' <summary>
    ''' Stops session timeout monitoring.
    ''' </summary>
    Public Shared Sub StopSessionMonitoring()
        'Unhook the GetMsg hook if needed
        If _GetMsgHandler IsNot Nothing Then
            ' The hook is removed before its delegate is released, so Windows never calls a
            ' delegate that has already been dropped.
            User32.UnhookWindowsHookEx(_GetMsgHookId)
            _GetMsgHandler = Nothing
            _GetMsgHookId = IntPtr.Zero
        End If

        'Unhook the WndProc hook if needed
        If _WndProcHandler IsNot Nothing Then
            User32.UnhookWindowsHookEx(_WndProcHookId)
            _WndProcHandler = Nothing
            _WndProcHookId = IntPtr.Zero
        End If

        'Reset the monitoring flag
        _IsMonitoring = False

        'Destroy the Timer
        If _LockoutTimer IsNot Nothing Then
            _LockoutTimer.Enabled = False
            RemoveHandler _LockoutTimer.Tick, AddressOf LockoutTimer_Tick
            ' Set to Nothing so that the next StartSessionMonitoring creates a fresh timer.
            _LockoutTimer = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Raises AfterLoginAttempt on behalf of Login.
    ''' </summary>
    Friend Shared Sub ReportLastLoginAttemptResult(ByVal result As DialogResult)
        OnAfterLoginAttempt(result)
    End Sub
End Class
