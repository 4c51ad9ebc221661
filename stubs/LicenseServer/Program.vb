' Starts the licence server stand-in: LicenseServer.exe [address[:port]], by default 127.0.0.1:80.

Module Program

    Sub Main(ByVal args As String())
        Dim endPoint As String() = If(args.Length > 0, args(0), "127.0.0.1:80").Split(":"c)
        Dim server As New StandInServer(endPoint(0), If(endPoint.Length > 1, CInt(endPoint(1)), 80))
        Console.WriteLine("Licence server stand-in at " & server.Url & ", refusing every request. Ctrl+C stops it.")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
