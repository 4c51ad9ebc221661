''' <summary>
''' The start: does the host program's part for the security module and the licensing library.
''' Usage: Example.exe DATABASE-FILE KEY-SEED ADMIN-NAME ADMIN-PASSWORD, or Example.exe --licensing
''' The security mode opens the SQLite database (a new file gets the schema), signs a user in through the
''' login dialog (the built-in administrator has the given name and password), writes each security
''' audit event to standard output and opens the security editor (SecurityDialog) as its window.
''' </summary>
Module Program

    Function Main(ByVal args() As String) As Integer
        If args.Contains("--licensing") Then
            Return LicensingMode.Run()
        End If
        If args.Length <> 4 Then
            Console.Error.WriteLine("Usage: Example.exe DATABASE-FILE KEY-SEED ADMIN-NAME ADMIN-PASSWORD | --licensing")
            Return 2
        End If
        Dim fileName As String = IO.Path.GetFullPath(args(0))
        If Not IO.File.Exists(fileName) Then
            Using schema As New IO.StreamReader(GetType(SecurityBasics).Assembly.GetManifestResourceStream("VelmeNex.ZennoRia.Security.SecuritySchema.sql"))
                VelmeNex.ZennoRia.Data.DataSource.CreateDatabase(fileName, schema.ReadToEnd())
            End Using
        End If
        VelmeNex.ZennoRia.Data.DataLayer.DataSources(SecurityBasics.SecurityDataSourceKey) = New VelmeNex.ZennoRia.Data.DataSource(fileName)
        AddPermissionKeys()
        BusinessObjects.SFSPreferencesBO.RetrieveSecurityPreferences()
        SecurityBasics.SetSecurityKeyAndVectorForUserAuthentication(args(1))
        SecurityBasics.AdministratorUserName = args(2)
        SecurityBasics.AdministratorPassword = args(3)
        AddHandler SecurityBasics.SecurityAudit, Sub(sender, e) Console.WriteLine("Security audit: " & e.Action.ToString() & ": " & e.Description)

        If Not Login.ShowLoginAndAuthUser(True) Then Return 1
        Console.WriteLine("Signed in: " & BusinessObjects.SFSUsersBO.RetrieveDisplayName(SecurityBasics.CurrentUser.UserPK))
        ' The session locks when the user has been idle for his timeout, or at once when F12 is let go (the lock key
        ' is a bare key code: one with Ctrl or Shift never matches); signing in again may be as another user.
        AddHandler SessionLock.SessionTimeout, Sub(sender, e) Console.WriteLine("Session timed out")
        AddHandler SessionLock.AfterSessionLock, Sub(sender, e) Console.WriteLine("Signed in again: " & BusinessObjects.SFSUsersBO.RetrieveDisplayName(SecurityBasics.CurrentUser.UserPK))
        SessionLock.SessionLockKey = System.Windows.Forms.Keys.F12
        SessionLock.StartSessionMonitoring()
        System.Windows.Forms.Application.Run(New SecurityDialog())
        Return 0
    End Function

    ''' <summary>The example's own permission keys (key, category, description), given to a database that has none:
    ''' a host program defines its keys, and the security editor gives them to roles and users.</summary>
    Private Sub AddPermissionKeys()
        Dim permissions As New BusinessObjects.SFSPermissionsBO()
        permissions.FillAll(0)
        If permissions.Count > 0 Then Return
        For Each key As String() In {({"Security Editor", "Security", "Open the security editor"}), ({"Audit Log", "Security", "Read the security audit events"}),
                                     ({"Licence Activation", "Licensing", "Activate or deactivate the licence"})}
            permissions.Add()
            permissions.pm_Key = key(0)
            permissions.pm_Category = key(1)
            permissions.pm_Description = key(2)
        Next
        permissions.Save()
    End Sub

End Module
