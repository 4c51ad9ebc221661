Imports Microsoft.Win32

''' <summary>
''' Shared-only access to license values deserialized from a resource inside a license assembly; the
''' private constructor blocks instances. Values are loaded once and cached in shared fields until
''' ReloadLicenseFile clears the flag, and every typed getter passes through AllowGetValue, which
''' gates most keys on the network check and expiry.
''' </summary>
Public Class LicenseInfo
    ''' <summary>
    ''' Full assembly display name passed to Assembly.Load when neither bytes nor a path have been
    ''' supplied.
    ''' </summary>
    Public Const LicenseFileName As String = "VelmeNex License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=4a99020e74365197, processorArchitecture=MSIL"
    ''' <summary>
    ''' Manifest resource holding a BinaryFormatter-serialized Dictionary(Of String, Object).
    ''' </summary>
    Private Const LicenseResourceName As String = "LicenseValues.bin"

    ''' <summary>
    ''' The eight keys listed in AllowGetValue stay readable when the network check or expiry fails;
    ''' SiteNameKey, SitePrimaryKey and any other key do not.
    ''' </summary>
    Public Const ComputerNameKey As String = "Common_ComputerName"
    Public Const ExpirationDateKey As String = "Common_ExpirationDate"
    Public Const IsUnlimitedLicenseKey As String = "Common_IsUnlimitedLicense"
    Public Const RegisteredCompanyKey As String = "Common_RegsteredCompanyKey"
    Public Const RegisteredNameKey As String = "Common_RegisteredName"
    Public Const RegistrationDateKey As String = "Common_RegistrationDate"
    Public Const RegistrationKeyKey As String = "Common_RegistrationKey"
    Public Const SerialNumberKey As String = "Common_SerialNumber"
    Public Const SiteNameKey As String = "Common_SiteName"
    Public Const SitePrimaryKey As String = "Common_SitePrimaryKey"

    ''' <summary>
    ''' Stays Nothing until a load succeeds, which IsLicenseFileInstalled relies on.
    ''' </summary>
    Private Shared _LicenseValues As Collections.Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' Set by GetLicensedMacAddress to the matching interface's address or to empty on no match; it
    ''' keeps its prior value when the key matches BackDoorRegistrationKeyConstant or validation is
    ''' ignored.
    ''' </summary>
    Private Shared _MacAddress As String
    Private Const BackDoorRegistrationKeyConstant As String = "D4319BDA3214266484A67AD813C9D78"

    ''' <summary>
    ''' Limits the deactivation request to once per process, even when that request throws.
    ''' </summary>
    Private Shared _AutoDeactivated As Boolean = False
    Private Shared _LicenseAssemblyPath As String = String.Empty
    Private Shared _LicenseAssemblyBytes() As Byte = New Byte() {}
    Private Shared _IsNetworkValid As Boolean = False
    Private Shared _ValuesRetrieved As Boolean = False
    ''' <summary>
    ''' Read only while values load, so it must be set before the first load or a ReloadLicenseFile
    ''' call to take effect.
    ''' </summary>
    Private Shared _NetworkValidationIsIgnored As Boolean = False

    Private Sub New()
        'Nothing to do.
    End Sub

    Public Shared Property LicenseAssemblyPath As String
        Get
            Return _LicenseAssemblyPath
        End Get
        Set(value As String)
            _LicenseAssemblyPath = value
        End Set
    End Property


    Public Shared ReadOnly Property LicensedMacAddress As String
        Get
            ' If loading fails, whatever _MacAddress already holds is returned.
            If Not _ValuesRetrieved Then
                RetrieveLicenseValues()
            End If

            Return _MacAddress
        End Get
    End Property


    Public Shared Property LicenseAssemblyBytes As Byte()
        Get
            Return _LicenseAssemblyBytes
        End Get
        Set(value As Byte())
            _LicenseAssemblyBytes = value
        End Set
    End Property

    Public Shared Property NetworkValidationIsIgnored As Boolean
        Get
            Return _NetworkValidationIsIgnored
        End Get
        Set(value As Boolean)
            _NetworkValidationIsIgnored = value
        End Set
    End Property

    Private Shared Function AllowGetValue(ByVal Key As String) As Boolean
        'Check to see if we could even possibly have values, which is determined by the RetrieveLicenseValues function
        If Not RetrieveLicenseValues() Then
            Return False
        End If

        ' These keys are granted before the network and expiry check, so they stay readable on an
        ' invalid or expired license.
        If Key.Equals(ComputerNameKey) OrElse Key.Equals(ExpirationDateKey) OrElse Key.Equals(IsUnlimitedLicenseKey) OrElse Key.Equals(RegisteredCompanyKey) OrElse Key.Equals(RegisteredNameKey) OrElse Key.Equals(RegistrationDateKey) OrElse Key.Equals(RegistrationKeyKey) OrElse Key.Equals(SerialNumberKey) Then
            Return True
        End If

        ' Example: IsUnlimited False and expiration yesterday gives False; IsUnlimited True skips
        ' the date entirely.
        If Not _IsNetworkValid OrElse (Not CBool(_LicenseValues(IsUnlimitedLicenseKey)) AndAlso CDate(_LicenseValues(ExpirationDateKey)) < DateTime.Now) Then
            'Deactivate if possible.

            If Not _AutoDeactivated Then
                Try
                    ' Exceptions are swallowed so the caller still just gets False.
                    ActivationClient.RequestDeactivation(True)
                Catch

                End Try

                ' Set whether or not the request succeeded, so it is never retried.
                _AutoDeactivated = True
            End If

            'No go
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' If the reload fails, the earlier dictionary stays in _LicenseValues while _ValuesRetrieved
    ''' stays False, so later calls keep retrying the load.
    ''' </summary>
    Public Shared Function ReloadLicenseFile() As Boolean
        _ValuesRetrieved = False

        Return RetrieveLicenseValues()
    End Function

    ''' <summary>
    ''' Returns True without work once cached; any exception yields False and leaves cached state
    ''' untouched, so the next call tries again.
    ''' </summary>
    Private Shared Function RetrieveLicenseValues() As Boolean
        Dim Assembly As System.Reflection.Assembly = Nothing
        Dim Formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim RetVal As Boolean = True

        Formatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        If Not _ValuesRetrieved Then
            Try
                ' Source precedence: supplied bytes, then the file at LicenseAssemblyPath, then
                ' the assembly named by LicenseFileName.
                If _LicenseAssemblyBytes.Length > 0 Then
                    'Bytes supplied
                    Assembly = System.Reflection.Assembly.Load(_LicenseAssemblyBytes)
                Else
                    'No bytes supplied
                    If String.IsNullOrEmpty(_LicenseAssemblyPath) Then
                        'Assembly not explicitly pointed out.
                        Assembly = System.Reflection.Assembly.Load(LicenseFileName)
                    Else
                        'Assembly explicitly pointed out (presumbly IIS hosted)
                        Assembly = System.Reflection.Assembly.Load(System.IO.File.ReadAllBytes(_LicenseAssemblyPath))
                    End If
                End If
                Dim TempLicenseValues = DirectCast(Formatter.Deserialize(CType(Assembly.GetManifestResourceStream(LicenseResourceName), System.IO.UnmanagedMemoryStream)), Collections.Generic.Dictionary(Of String, Object))
                ' The network check runs before the dictionary is published and the flag is set
                ' last, so a failure part-way leaves nothing marked as loaded.
                _IsNetworkValid = GetLicensedMacAddress(CStr(TempLicenseValues(RegistrationKeyKey)))
                _LicenseValues = TempLicenseValues
                _ValuesRetrieved = True

            Catch ex As Exception
                'Eat it and return false.
                RetVal = False
            End Try
        End If

        Return RetVal
    End Function

    ''' <summary>
    ''' Succeeds when the registration key equals BackDoorRegistrationKeyConstant, when validation
    ''' is ignored, or when it equals the MD5 hex of an eligible interface's physical address;
    ''' String.Equals is ordinal and case-sensitive, so the hex must match exactly.
    ''' </summary>
    Private Shared Function GetLicensedMacAddress(ByVal regKey As String) As Boolean

        If regKey.Equals(BackDoorRegistrationKeyConstant) Then
            'The registration key is the backdoor key constant.
            Return True
        End If

        If NetworkValidationIsIgnored Then
            Return True
        End If

        For Each AnInterface As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces

            ' The first eligible interface whose hash matches wins; the rest are not examined.
            If VelmeNex.ZennoRia.Tools.Common.IsValidInterfaceType(AnInterface) AndAlso regKey.Equals(VelmeNex.ZennoRia.Security.Cryptography.MD5Methods.CreateMD5HashHex(AnInterface.GetPhysicalAddress.ToString)) Then
                _MacAddress = AnInterface.GetPhysicalAddress.ToString
                Return True
            End If
        Next

        _MacAddress = String.Empty

        Return False
    End Function

    ''' <summary>
    ''' Returns the default when AllowGetValue refuses or the key is absent; CType converts the
    ''' boxed value and throws if it cannot.
    ''' </summary>
    Private Shared Function GetValue(Of TReturn)(ByVal KeyName As String, ByVal DefaultValue As TReturn) As TReturn
        If Not AllowGetValue(KeyName) Then
            Return DefaultValue
        End If

        If _LicenseValues.ContainsKey(KeyName) Then
            Return CType(_LicenseValues(KeyName), TReturn)
        Else
            Return DefaultValue
        End If
    End Function

    Public Shared Function GetBoolean(ByVal KeyName As String, ByVal DefaultValue As Boolean) As Boolean
        Return GetValue(KeyName, DefaultValue)
    End Function

    Public Shared Function GetDateTime(ByVal KeyName As String, ByVal DefaultValue As DateTime) As DateTime
        Return GetValue(KeyName, DefaultValue)
    End Function

    Public Shared Function GetInteger(ByVal KeyName As String, ByVal DefaultValue As Integer) As Integer
        Return GetValue(KeyName, DefaultValue)
    End Function

    ''' <summary>
    ''' Tries the native registry view first, then the Wow6432Node view; with neither key present,
    ''' the returned path is relative.
    ''' </summary>
    Public Shared Function GetZennoRiaLicensePath() As String
        Dim Key As RegistryKey
        Dim RetVal As String

        Key = Registry.LocalMachine.OpenSubKey("Software\VelmeNex\ZennoRia")

        If Key Is Nothing Then
            Key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\VelmeNex\ZennoRia")
        End If

        If Not Key Is Nothing Then

            RetVal = VelmeNex.ZennoRia.Strings.StringBasics.AddBS(CStr(Key.GetValue("InstallPath", String.Empty)))
            RetVal &= "License\VelmeNex License.dll"

            Key.Close()
        Else
            'Default ZennoRia License path.
            RetVal = "License\VelmeNex License.dll"
        End If

        Return RetVal
    End Function

    Public Shared Function GetString(ByVal KeyName As String, ByVal DefaultValue As String) As String
        Return GetValue(KeyName, DefaultValue)
    End Function

    ''' <summary>
    ''' Hands back the cached dictionary itself, not a copy, bypassing AllowGetValue, so caller
    ''' changes affect later lookups.
    ''' </summary>
    Public Shared Function GetRawValues() As Generic.Dictionary(Of String, Object)
        If Not RetrieveLicenseValues() Then
            Return New Generic.Dictionary(Of String, Object)(0)
        Else
            Return _LicenseValues
        End If
    End Function

    ''' <summary>
    ''' Ignores the load result and tests the field, so after any earlier successful load this stays
    ''' True.
    ''' </summary>
    Public Shared Function IsLicenseFileInstalled() As Boolean
        RetrieveLicenseValues()
        Return (_LicenseValues IsNot Nothing)
    End Function

    ''' <summary>
    ''' ResultOnly matches no case and shows nothing; the Application style never touches
    ''' EditorService.
    ''' </summary>
    Public Shared Sub ShowNotActivatedWindow(ByVal Style As WindowStyle, ByVal EditorService As System.Windows.Forms.Design.IWindowsFormsEditorService)
        Select Case Style
            Case WindowStyle.DropDown
                Dim DropControl = New Licensing.ActivationDropDownControl(EditorService)

                EditorService.DropDownControl(DropControl)
            Case WindowStyle.ModalWindow
                Dim NotActivatedDialog = New ActivationModalDialog
                EditorService.ShowDialog(NotActivatedDialog)
                NotActivatedDialog.Close()
                NotActivatedDialog.Dispose()
            Case WindowStyle.Application
                Dim NotActivatedDialog = New ActivationModalDialog
                NotActivatedDialog.ShowDialog()
                NotActivatedDialog.Close()
                NotActivatedDialog.Dispose()
        End Select
    End Sub

    ''' <summary>
    ''' Reads the activation install path from the registry, with a default when absent, and starts
    ''' Activate.exe there; a missing key or executable just means nothing starts.
    ''' </summary>
    Public Shared Sub StartActivationClient()
        Try
            Using Repos = New VelmeNex.ZennoRia.Win32.RegistryRepository()
                Repos.RegistryKey = "HKEY_LOCAL_MACHINE\Software\VelmeNex\Activation\"
                Process.Start(VelmeNex.ZennoRia.Strings.StringBasics.AddBS(Repos.ReadString("InstallPath", "C:\Program Files\Common Files\VelmeNex\ZennoRia\")) & "Activate.exe")
            End Using
        Catch ex As Exception
            'Stomp the exception as it really doesn't matter.
        End Try
    End Sub

#Region "Nested Enumerations"
    Public Enum WindowStyle
        DropDown
        ModalWindow
        Application
        ResultOnly
    End Enum

#End Region

End Class
