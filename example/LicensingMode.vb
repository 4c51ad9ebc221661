''' <summary>
''' The licensing mode (--licensing): prints what LicenseInfo knows, shows the "not activated" window until the
''' user closes it, then starts the licence server stand-in on a free loopback port, asks it for a site's
''' activatable items and for a provider lookup through the two calls that take a server URL, and prints the answers.
''' </summary>
Module LicensingMode

    Function Run() As Integer
        Console.WriteLine("Licence installed: " & Licensing.LicenseInfo.IsLicenseFileInstalled())
        Console.WriteLine("Serial number: " & Licensing.LicenseInfo.GetString(Licensing.LicenseInfo.SerialNumberKey, "(none)"))
        Console.WriteLine("Registered to: " & Licensing.LicenseInfo.GetString(Licensing.LicenseInfo.RegisteredNameKey, "(none)"))
        Console.WriteLine("Licence file: " & Licensing.LicenseInfo.GetZennoRiaLicensePath())
        Console.WriteLine("Showing the ""not activated"" window; close it with one of its links.")
        Licensing.LicenseInfo.ShowNotActivatedWindow(Licensing.LicenseInfo.WindowStyle.Application, Nothing)

        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim baseDirectory As String = AppDomain.CurrentDomain.BaseDirectory
        Dim serverPath As String = IO.Path.Combine(baseDirectory, "..", "..", "..", "stubs", "LicenseServer", "bin", New IO.DirectoryInfo(baseDirectory).Name, "LicenseServer.exe")
        Dim startInfo As New ProcessStartInfo(IO.Path.GetFullPath(serverPath), "127.0.0.1:" & port) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using server As Process = Process.Start(startInfo)
            Try
                Console.WriteLine(server.StandardOutput.ReadLine())
                Dim url As String = "http://127.0.0.1:" & port & "/"
                Dim items = Licensing.ActivationClient.GetActivatableItemsBySite(1, "(none)", "000000000000", My.Computer.Name, url & "ClientHandler.ashx")
                Console.WriteLine("Activatable items of site 1: " & items.Count)
                Dim text As String = Nothing
                Dim result = Licensing.ActivationClient.ContactActivationServer_Provider(url & "ProviderHandler.ashx", Licensing.ProviderActivationRequestTypeEnum.ProviderLookup, "(none)", "1", text, "1234567890")
                Console.WriteLine("Provider lookup: " & result.ToString() & ", """ & text & """")
            Finally
                server.Kill()
            End Try
        End Using
        Return 0
    End Function

End Module
