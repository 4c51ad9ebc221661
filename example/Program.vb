''' <summary>
''' The start: does the host program's part for the security module and the licensing library.
''' Usage: Example.exe [--licensing]
''' </summary>
Module Program

    Function Main(ByVal args() As String) As Integer
        If args.Contains("--licensing") Then
            Return LicensingMode.Run()
        End If
        ' Until the security module builds whole, show how a permission with a restriction window decides.
        Dim perm As New Permission(PermissionInfo.GrantedInfo, {New PermissionContext(New PermissionInfo(PermissionAction.Blocked), DaysOfWeek.Saturday Or DaysOfWeek.Sunday, TimeSpan.Zero, New TimeSpan(23, 59, 0), "*")})
        Console.WriteLine("Permission now, on this workstation: " & perm.GetInfoForContext().Action.ToString())
        Return 0
    End Function

End Module
