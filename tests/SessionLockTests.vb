''' <summary>The session lock (SessionLock) on windows of the test's own, with input posted to the
''' message loop as the window system posts it and the login dialog answered as its user would.</summary>
<Collection(TestDatabase.Collection)>
Public Class SessionLockTests
    Implements IDisposable

    Private Const Password As String = "Kx9#mPq2"
    Private ReadOnly _Db As New TestDatabase()
    Private ReadOnly _Windows As New List(Of Form)
    ''' <summary>What the host is told, in order: each event with the pk of the user it names, or its result.</summary>
    Private ReadOnly _Told As New List(Of String)
    Private ReadOnly _Before As EventHandler = Sub(sender, e) _Told.Add("before " & CType(sender, SecurityUser).UserPK)
    Private ReadOnly _After As EventHandler = Sub(sender, e) _Told.Add("after " & CType(sender, SecurityUser).UserPK)
    Private ReadOnly _Timeout As EventHandler = Sub(sender, e) _Told.Add("timeout " & CType(sender, SecurityUser).UserPK)
    Private ReadOnly _Attempt As SessionLock.LoginAttemptResultHandler = Sub(result) _Told.Add("attempt " & result.ToString())

    Public Sub New()
        AddHandler SessionLock.BeforeSessionLock, _Before
        AddHandler SessionLock.AfterSessionLock, _After
        AddHandler SessionLock.SessionTimeout, _Timeout
        AddHandler SessionLock.AfterLoginAttempt, _Attempt
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SessionLock.StopSessionMonitoring()
        SessionLock.SessionLockKey = Keys.None
        RemoveHandler SessionLock.BeforeSessionLock, _Before
        RemoveHandler SessionLock.AfterSessionLock, _After
        RemoveHandler SessionLock.SessionTimeout, _Timeout
        RemoveHandler SessionLock.AfterLoginAttempt, _Attempt
        _Windows.ForEach(Sub(w) w.Dispose())
        _Db.Dispose()
    End Sub

    ''' <summary>A saved user with his own session timeout (zero: never).</summary>
    Private Shared Function SaveUser(ByVal Name As String, ByVal Timeout As TimeSpan) As BusinessObjects.SFSUsersBO
        Dim user As BusinessObjects.SFSUsersBO = UserTests.NewUser(Name, Password)
        user.us_IsSessionTimeoutSet = True
        user.us_SessionTimeoutInterval = Timeout.Ticks
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, user.Save())
        Return user
    End Function

    ''' <summary>A window of the host's, shown, that a user needs the permission ViewKey to see ("" for none).</summary>
    Private Function ShowWindow(ByVal ViewKey As String) As VelmeNex.ZennoRia.UI.Windows.Forms.BaseForm
        Dim window As New VelmeNex.ZennoRia.UI.Windows.Forms.BaseForm With {.ViewSecurityKey = ViewKey, .Text = ViewKey}
        _Windows.Add(window)
        window.Show()
        Return window
    End Function

    ''' <summary>Runs Lock; when the login dialog shows, hands it to WhileLocked and signs in there as the named user.</summary>
    Private Shared Sub SignInAgain(ByVal Lock As Action, ByVal Name As String, Optional ByVal WhileLocked As Action(Of LoginForm) = Nothing)
        DialogCloser.Answer(Of LoginForm)(Lock, Sub(form)
                                                    WhileLocked?.Invoke(form)
                                                    form.Username = Name
                                                    form.Password = Password
                                                    DialogCloser.Click(form, "cmdOk")
                                                End Sub)
    End Sub

    ''' <summary>Lets the messages run for the given time.</summary>
    Private Shared Sub Pump(ByVal Milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(Milliseconds)
        DialogCloser.WaitFor(Function() Now > until)
    End Sub

    ' Key presses keep the session open past the signed-in user's own timeout (2 s; the default is 20 minutes).
    ' With none for longer than that, SessionTimeout is raised and the session locks: the windows are hidden and
    ' the login shows without Exit until he signs in again, and then the windows come back.
    <Fact>
    Public Sub IdleUserIsLockedOutAfterHisOwnTimeoutAndInputPutsItOff()
        Dim lena As BusinessObjects.SFSUsersBO = SaveUser("lena", TimeSpan.FromSeconds(2))
        LoggedInUser.SetLoggedOnUser(lena)
        Dim window As Form = ShowWindow("")
        SessionLock.StartSessionMonitoring()
        Dim typingEnds As Date = Now.AddSeconds(5)
        SignInAgain(Sub()
                        Do While Now < typingEnds AndAlso _Told.Count = 0
                            DialogCloser.Post(window, VelmeNex.ZennoRia.Win32.User32.WM_KEYDOWN, Keys.A)
                            Pump(250)
                        Loop
                    End Sub, "lena")
        Assert.Empty(_Told)
        Assert.True(Now - SessionLock.LastUserInput < TimeSpan.FromSeconds(1))

        Dim hidden, exitAllowed As Boolean
        SignInAgain(Sub() DialogCloser.WaitFor(Function() _Told.Count > 0 AndAlso Not SessionLock.IsLocked), "lena",
                    Sub(form)
                        hidden = Not window.Visible
                        exitAllowed = form.AllowAppExit
                    End Sub)
        Dim idle As TimeSpan = Now - typingEnds
        Assert.Equal({"timeout " & lena.us_pk, "before " & lena.us_pk, "attempt OK", "after " & lena.us_pk}, _Told)
        Assert.InRange(idle, TimeSpan.FromSeconds(2), TimeSpan.FromSeconds(5))
        Assert.True(hidden)
        Assert.False(exitAllowed)
        Assert.True(window.Visible)
    End Sub

    ' The lock key locks at once when it is let go; a user whose timeout is zero is never locked for idling. Once
    ' monitoring stops, the key does nothing.
    <Fact>
    Public Sub LockKeyLocksAtOnceUntilMonitoringStops()
        Dim lena As BusinessObjects.SFSUsersBO = SaveUser("lena", TimeSpan.Zero)
        LoggedInUser.SetLoggedOnUser(lena)
        Dim window As Form = ShowWindow("")
        SessionLock.SessionLockKey = Keys.F12
        SessionLock.StartSessionMonitoring()
        SignInAgain(Sub() Pump(2500), "lena")
        Assert.Empty(_Told)
        Dim hidden As Boolean
        SignInAgain(Sub()
                        DialogCloser.Post(window, VelmeNex.ZennoRia.Win32.User32.WM_KEYUP, Keys.F12)
                        DialogCloser.WaitFor(Function() _Told.Count = 3)
                    End Sub, "lena", Sub(form) hidden = Not window.Visible)
        Assert.Equal({"before " & lena.us_pk, "attempt OK", "after " & lena.us_pk}, _Told)
        Assert.True(hidden)

        SessionLock.StopSessionMonitoring()
        Dim loginShown As Boolean
        SignInAgain(Sub()
                        DialogCloser.Post(window, VelmeNex.ZennoRia.Win32.User32.WM_KEYUP, Keys.F12)
                        Pump(500)
                    End Sub, "lena", Sub(form) loginShown = True)
        Assert.False(loginShown)
        Assert.Equal(3, _Told.Count)
    End Sub

    ' Signing in again as another user who may not view a window brings it back covered by the lock panel, and
    ' closing it is refused with a message; a window without a view key comes back plain. After the next lock, by a
    ' user who holds the key, the window is plain again and closes.
    <Fact>
    Public Sub WindowsTheNewUserMayNotViewComeBackLockedUntilOneWhoMaySignsIn()
        _Db.Execute("INSERT INTO SFSPermissions (pm_Key) VALUES ('Ledger')")
        SaveUser("lena", TimeSpan.Zero)
        Dim mark As BusinessObjects.SFSUsersBO = SaveUser("mark", TimeSpan.Zero)
        _Db.Execute("INSERT INTO SFSUsersXPermissions (up_us_pk, up_pm_pk, up_Action) VALUES (@p0, 1, @p1)", mark.us_pk, CInt(PermissionAction.Granted))
        Dim ledger As Form = ShowWindow("Ledger")
        Dim notes As Form = ShowWindow("")

        SignInAgain(AddressOf SessionLock.LockSession, "lena")
        Assert.True(SessionLock.AreFormsLocked)
        Dim panel As FormLockPanel = Assert.Single(ledger.Controls.OfType(Of FormLockPanel)())
        Assert.Equal(0, ledger.Controls.GetChildIndex(panel))
        Assert.Equal(ledger.ClientSize, panel.Size)
        Assert.True(ledger.Visible AndAlso notes.Visible)
        Assert.Empty(notes.Controls.OfType(Of FormLockPanel)())
        Assert.Equal(LoginTests.Text("SFSM_FormDisabledCannotClose"), DialogCloser.AnswerMessage(AddressOf ledger.Close, "cmdOK"))
        Assert.True(ledger.Visible)

        SignInAgain(AddressOf SessionLock.LockSession, "mark")
        Assert.False(SessionLock.AreFormsLocked)
        Assert.Empty(ledger.Controls.OfType(Of FormLockPanel)())
        ledger.Close()
        Assert.True(ledger.IsDisposed)
    End Sub

End Class
