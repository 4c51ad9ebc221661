''' <summary>
''' The security settings, the current user, the key that encrypts users' data, and the events the
''' host program handles (audit and help).
''' </summary>
Public NotInheritable Class SecurityBasics

    Private Sub New()
    End Sub

    ''' <summary>Key under which the host registers the data source that holds the SFS* tables.</summary>
    Public Const SecurityDataSourceKey As String = "VelmeNex.ZennoRia.Security"

    ' Pseudo pks of the two built-in users, who have no SFSUsers row. Identity keys are positive, and
    ' the dialogs and audit events already use -1 for "new" and 0 for "no user".
    Public Const AdministratorUserPk As Integer = -2
    Public Const SecurityMaintenanceUserPk As Integer = -3

    ''' <summary>The signed-in user; Nothing until a login succeeds.</summary>
    Public Shared Property CurrentUser() As SecurityUser

    ' The built-in users' credentials, set by the host. An empty name or password turns that user off.
    Public Shared Property AdministratorUserName() As String = String.Empty
    Public Shared Property AdministratorPassword() As String = String.Empty
    Public Shared Property SecurityMaintenanceUserName() As String = String.Empty
    Public Shared Property SecurityMaintenancePassword() As String = String.Empty
    Public Shared Property AllowAdministratorPasswordToLoginToUserAccounts() As Boolean

    ' The global preferences. They start at SFSPreferencesBO's defaults until
    ' SFSPreferencesBO.RetrieveSecurityPreferences copies the stored row here.
    Public Shared Property MaximumInvalidLoginAttempts() As Integer = 3
    Public Shared Property MaximumInvalidLoginAttemptsTime() As TimeSpan = TimeSpan.FromMinutes(10)
    Public Shared Property InvalidLoginRetryDelay() As TimeSpan = TimeSpan.FromSeconds(5)
    Public Shared Property PasswordMustBeComplex() As Boolean = True
    Public Shared Property UniquePasswordsBeforeRepeat() As Integer = 10
    Public Shared Property PasswordMaximumAge() As TimeSpan = TimeSpan.FromDays(42)
    Public Shared Property PasswordMinimumAge() As TimeSpan = TimeSpan.FromDays(2)
    Public Shared Property PasswordMaximumLength() As Integer = 14
    Public Shared Property PasswordMinimumLength() As Integer = 6
    Public Shared Property SessionTimeout() As TimeSpan = TimeSpan.FromMinutes(20)
    Public Shared Property AllowWindowsAuth() As Boolean

    ' How the security windows behave, set by the host.
    Public Shared Property ForceCurrentUserOnRegistrySettings() As Boolean
    Public Shared Property SecurityAuditEventsAsVerbose() As Boolean
    Public Shared Property DefaultBlockedMsg() As String = "You do not have permission to use this item."
    Public Shared Property DefaultBlockedMsgKey() As String = "SFSTText - Blocked"
    Public Shared Property BlockedReplacementCharacter() As String = "*"
    Public Shared Property ShowExtendedInformationLink() As Boolean
    Public Shared Property ExtendedInformationLinkText() As String = String.Empty
    ''' <summary>Called with the user's us_pk when the user editor's extended information link is clicked.</summary>
    Public Shared Property SetExtendedInformation() As Action(Of Integer)

    ''' <summary>Raised for every security audit event, with the current user as sender.</summary>
    Public Shared Event SecurityAudit As EventHandler(Of SecurityAuditEventArgs)

    ''' <summary>Raised when a security window asks for help on a topic.</summary>
    Public Shared Event SecurityHelpRequested(ByVal Owner As IWin32Window, ByVal Topic As SecurityHelpTopics)

    Public Shared Sub OnSecurityAuditEvent(ByVal e As SecurityAuditEventArgs)
        RaiseEvent SecurityAudit(CurrentUser, e)
    End Sub

    Public Shared Sub RequestSecurityHelp(ByVal Owner As IWin32Window, ByVal Topic As SecurityHelpTopics)
        RaiseEvent SecurityHelpRequested(Owner, Topic)
    End Sub

    ''' <summary>TripleDES key (24 bytes) and vector (8 bytes) for users' encrypted data at run time.</summary>
    Public Shared Property SecurityKey() As Byte()
    Public Shared Property SecurityKeyVector() As Byte()

    ''' <summary>Sets SecurityKey and SecurityKeyVector from a project's seed (sproj_SecurityKey).</summary>
    Public Shared Sub SetSecurityKeyAndVectorForUserAuthentication(ByVal Seed As String)
        SecurityKey = GetSecurityKey(Seed, 24)
        SecurityKeyVector = GetSecurityVector(Seed, 8)
    End Sub

    Public Shared Function GetSecurityKey(ByVal Seed As String, ByVal Length As Integer) As Byte()
        Return DeriveBytes(Seed, "VelmeNex.ZennoRia.Security key", Length)
    End Function

    Public Shared Function GetSecurityVector(ByVal Seed As String, ByVal Length As Integer) As Byte()
        Return DeriveBytes(Seed, "VelmeNex.ZennoRia.Security vector", Length)
    End Function

    ' Key and vector are derived from the seed by PBKDF2 (Rfc2898DeriveBytes: HMAC-SHA1, 1000 rounds)
    ' with a fixed salt per purpose, so one seed gives unrelated key and vector bytes.
    Private Shared Function DeriveBytes(ByVal Seed As String, ByVal Purpose As String, ByVal Length As Integer) As Byte()
        Using pbkdf2 As New System.Security.Cryptography.Rfc2898DeriveBytes(Seed, System.Text.Encoding.UTF8.GetBytes(Purpose), 1000)
            Return pbkdf2.GetBytes(Length)
        End Using
    End Function

End Class
