''' <summary>
''' Starts the licence server stand-in on 127.0.0.1:80, where ActivationClient's fixed host names lead once
''' activate.example, activate2.example and activate3.example map to 127.0.0.1 (.ci/run adds them to /etc/hosts).
''' </summary>
Public NotInheritable Class LicenseServerFixture
    Implements IDisposable

    Public ReadOnly Server As VelmeNex.LicenseServer.StandInServer

    Public Sub New()
        For Each host As String In {"activate.example", "activate2.example", "activate3.example"}
            If Not Net.Dns.GetHostAddresses(host).Contains(Net.IPAddress.Loopback) Then Throw New InvalidOperationException(host & " must map to 127.0.0.1 in /etc/hosts (see .ci/run).")
        Next
        ' ActivationClient leaves most responses to the garbage collector. Mono keeps each one's connection busy
        ' until then (.NET Framework frees it once the content is read), so two per host would soon block.
        Net.ServicePointManager.DefaultConnectionLimit = 100
        Server = New VelmeNex.LicenseServer.StandInServer("127.0.0.1", 80)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub

End Class

''' <summary>The licensing jobs with no licence installed, against the licence server stand-in, which refuses everything.</summary>
Public Class LicensingTests
    Implements IClassFixture(Of LicenseServerFixture)

    Private Const Mac As String = "000000000000"
    Private ReadOnly _Url As String

    Public Sub New(ByVal Fixture As LicenseServerFixture)
        _Url = Fixture.Server.Url
    End Sub

    ' With no licence every value reads as the caller's default, and nothing throws; so too with
    ' licence bytes that are no assembly, or a licence path where there is no file.
    <Fact>
    Public Sub WithoutLicenceEveryValueIsTheDefault()
        Assert.False(LicenseInfo.IsLicenseFileInstalled())
        Assert.Equal("none", LicenseInfo.GetString(LicenseInfo.SerialNumberKey, "none"))
        Assert.Equal(5, LicenseInfo.GetInteger("Seats", 5))
        Assert.True(LicenseInfo.GetBoolean(LicenseInfo.IsUnlimitedLicenseKey, True))
        Assert.Equal(Date.MinValue, LicenseInfo.GetDateTime(LicenseInfo.ExpirationDateKey, Date.MinValue))
        Assert.Empty(LicenseInfo.GetRawValues())
        Assert.True(String.IsNullOrEmpty(LicenseInfo.LicensedMacAddress))
        Try
            LicenseInfo.LicenseAssemblyBytes = {1, 2, 3}
            Assert.False(LicenseInfo.ReloadLicenseFile())
            LicenseInfo.LicenseAssemblyBytes = New Byte() {}
            LicenseInfo.LicenseAssemblyPath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
            Assert.False(LicenseInfo.ReloadLicenseFile())
            Assert.False(LicenseInfo.IsLicenseFileInstalled())
        Finally
            LicenseInfo.LicenseAssemblyBytes = New Byte() {}
            LicenseInfo.LicenseAssemblyPath = String.Empty
        End Try
    End Sub

    ' The "not activated" window opens in each style; its links close it ("Activate Now!" first tries
    ' to start the activator, which is not installed here).
    <Fact>
    Public Sub NotActivatedWindowOpensInEachStyleAndItsLinksCloseIt()
        Dim service As New EditorService
        Assert.Equal("Activation Required", ShowAndClick(LicenseInfo.WindowStyle.DropDown, service, "LinkLabel1"))
        Assert.Equal("Product Not Activated!", ShowAndClick(LicenseInfo.WindowStyle.ModalWindow, service, "lnkActivate"))
        Assert.Equal("Product Not Activated!", ShowAndClick(LicenseInfo.WindowStyle.Application, Nothing, "lnkCancel"))
    End Sub

    ' Shows the window, clicks the link and returns the window's heading (marked where the link is not whole in it).
    Private Shared Function ShowAndClick(ByVal Style As LicenseInfo.WindowStyle, ByVal Service As EditorService, ByVal Link As String) As String
        Dim heading As String = Nothing
        DialogCloser.Answer(Of Form)(Sub() LicenseInfo.ShowNotActivatedWindow(Style, Service),
                                     Sub(shown)
                                         heading = shown.Controls.Find("Label1", True).Single().Text
                                         If shown.Controls.Find(Link, True).Single().Bottom > shown.ClientSize.Height Then heading &= " (link cut off)"
                                         DialogCloser.Click(shown, Link)
                                     End Sub)
        Return heading
    End Function

    ' The designer's editor service as a host gives it: a drop-down shows in a window of its own until closed.
    Private NotInheritable Class EditorService
        Implements Design.IWindowsFormsEditorService

        Private _DropDown As Form

        Public Sub DropDownControl(ByVal Control As Control) Implements Design.IWindowsFormsEditorService.DropDownControl
            Using dropDown As New Form With {.ClientSize = Control.Size}
                _DropDown = dropDown
                dropDown.Controls.Add(Control)
                dropDown.ShowDialog()
            End Using
        End Sub

        Public Sub CloseDropDown() Implements Design.IWindowsFormsEditorService.CloseDropDown
            _DropDown.Close()
        End Sub

        Public Function ShowDialog(ByVal Dialog As Form) As DialogResult Implements Design.IWindowsFormsEditorService.ShowDialog
            Return Dialog.ShowDialog()
        End Function

    End Class

    ' The licence file lies under the registry's InstallPath, else under the relative default.
    <Fact>
    Public Sub LicencePathComesFromTheRegistry()
        Assert.Equal("License\VelmeNex License.dll", LicenseInfo.GetZennoRiaLicensePath())
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\VelmeNex\ZennoRia", "InstallPath", "D:\ZennoRia")
        Try
            Assert.Equal("D:\ZennoRia\License\VelmeNex License.dll", LicenseInfo.GetZennoRiaLicensePath())
        Finally
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("Software\VelmeNex\ZennoRia")
        End Try
    End Sub

    ' Discovery finds a live server (and none on a port where nothing listens); the status and the
    ' server check are refused; the test handler echoes what it could not read.
    <Fact>
    Public Sub ServerIsFoundAndRefusesStatus()
        Assert.Matches("^http://activate[23]?\.example/ClientHandler\.ashx$", ActivationClient.GetActivationServerUrl(80))
        Assert.Equal("http://:81/ClientHandler.ashx", ActivationClient.GetActivationServerUrl(81))
        Assert.Equal(ActivationClient.ContactServerResult.Shutdown, ActivationClient.ContactActivationServer("S-1", Mac, "PC", 7))
        Dim text As String = Nothing
        Assert.Equal(ProviderActivationResponseType.Failed, ActivationClient.IsServerAccessible("", "7", text))
        Assert.Equal("Request 0 refused: this licence server grants nothing.", text)
        Assert.Equal("1|Request not understood: This is a test message...", ActivationClient.ContactTestHandler())
    End Sub

    ' Items: the server knows no site and no account. An item equals another with the same fields only.
    <Fact>
    Public Sub NoItemsAreActivatable()
        Assert.Empty(ActivationClient.GetActivatableItemsBySite(7, "S-1", Mac, "PC", _Url & "ClientHandler.ashx"))
        Dim refusal = Assert.Throws(Of Exception)(Function() ActivationClient.GetActivatableItems("a@b.example", "pw", "S-1", Mac, "PC"))
        Assert.Equal("No account matches this e-mail address and password.", refusal.Message)
        Dim item As New ActivationClient.ActivatableItem("Site", "Main site", True, 7)
        Assert.True(item.Equals(New ActivationClient.ActivatableItem("Site", "Main site", True, 7)))
        Assert.False(item.Equals(New ActivationClient.ActivatableItem("Site", "Main site", True, 8)))
        Assert.False(item.Equals(New ActivationClient.ActivatableItem("Site", "Other site", True, 7)))
    End Sub

    ' Activation: no licence is issued, by account or by site.
    <Fact>
    Public Sub ActivationIsRefused()
        Dim items As New List(Of ActivationClient.ActivatableItem) From {New ActivationClient.ActivatableItem("Site", "Main site", True, 7)}
        Dim refusal = Assert.Throws(Of Exception)(Sub() ActivationClient.RequestActivation("a@b.example", "pw", "S-1", Mac, "PC", items))
        Assert.Equal("The activation was refused: this licence server grants no licence.", refusal.Message)
        refusal = Assert.Throws(Of Exception)(Function() ActivationClient.RequestActivationFileBySite(7, "S-1", Mac, "PC"))
        Assert.Equal("The requested site could not be located", refusal.Message)
    End Sub

    <Fact>
    Public Sub DeactivationIsRefused()
        Assert.Equal("Could not deactivate.", Assert.Throws(Of Exception)(Sub() ActivationClient.RequestDeactivation()).Message)
    End Sub

    ' A provider call sends its request type and comes back Failed with the server's text; a server that
    ' cannot be reached gives Failed with the error.
    <Fact>
    Public Sub ProviderCallsFailWithTheServersRefusal()
        Dim text As String = Nothing
        Assert.Equal(ProviderActivationResponseType.Failed, ActivationClient.ContactActivationServer_Provider_Lookup("S-1", "7", "Dr", "Ann", "", "Lee", "", "1234567890", "", ProviderDiscipline.Medical, text))
        Assert.Equal("Request " & CInt(ProviderActivationRequestTypeEnum.ProviderLookup) & " refused: this licence server grants nothing.", text)
        Dim errorText As String = Nothing
        Assert.Equal(ProviderActivationResponseType.Failed, ActivationClient.ContactActivationServer_Provider("http://127.0.0.1:81/ProviderHandler.ashx", ProviderActivationRequestTypeEnum.ProviderLookup, "S-1", "7", errorText))
        Assert.False(String.IsNullOrEmpty(errorText))
    End Sub

End Class
