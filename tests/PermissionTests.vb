Public Class PermissionTests

    Private Shared ReadOnly Blocked As New PermissionInfo(PermissionAction.Blocked)

    ' A restriction item replaces the default action inside its days, times and workstation, and only there.
    <Fact>
    Public Sub ContextReplacesDefaultInsideItsWindowOnly()
        Dim weekdays As DaysOfWeek = DaysOfWeek.Monday Or DaysOfWeek.Friday
        Dim context As New PermissionContext(Blocked, weekdays, TimeSpan.FromHours(9), TimeSpan.FromHours(17), "WS1")
        Dim perm As New Permission(PermissionInfo.GrantedInfo, {context})

        Assert.Same(Blocked, perm.GetInfoForContext(DayOfWeek.Monday, TimeSpan.FromHours(9), "WS1"))
        Assert.Same(Blocked, perm.GetInfoForContext(DayOfWeek.Friday, TimeSpan.FromHours(17), "WS1"))
        Assert.Same(PermissionInfo.GrantedInfo, perm.GetInfoForContext(DayOfWeek.Tuesday, TimeSpan.FromHours(10), "WS1"))
        Assert.Same(PermissionInfo.GrantedInfo, perm.GetInfoForContext(DayOfWeek.Monday, New TimeSpan(17, 0, 1), "WS1"))
    End Sub

    ' The first matching context wins over a later one that overlaps it.
    <Fact>
    Public Sub FirstMatchingContextWins()
        Dim readOnlyInfo As New PermissionInfo(PermissionAction.ReadOnly)
        Dim allDays As DaysOfWeek = CType(127, DaysOfWeek)
        Dim perm As New Permission(PermissionInfo.GrantedInfo, {
            New PermissionContext(readOnlyInfo, allDays, TimeSpan.Zero, TimeSpan.FromHours(12), "PC"),
            New PermissionContext(Blocked, allDays, TimeSpan.Zero, TimeSpan.FromHours(24), "PC")})

        Assert.Same(readOnlyInfo, perm.GetInfoForContext(DayOfWeek.Sunday, TimeSpan.FromHours(8), "PC"))
        Assert.Same(Blocked, perm.GetInfoForContext(DayOfWeek.Sunday, TimeSpan.FromHours(13), "PC"))
    End Sub

    ' A workstation pattern covers the whole name; ? stands for one character and * for any run of them.
    <Fact>
    Public Sub WorkstationPatternMatchesWholeNameWithWildcards()
        Dim allDays As DaysOfWeek = CType(127, DaysOfWeek)
        Dim matches = Function(pattern As String, name As String) New PermissionContext(Blocked, allDays, TimeSpan.Zero, TimeSpan.FromHours(24), pattern).IsMatch(DayOfWeek.Monday, TimeSpan.FromHours(1), name)

        Assert.True(matches("WS-0?", "WS-01"))
        Assert.False(matches("WS-0?", "WS-012"))
        Assert.True(matches("LAB*.corp", "LAB7-X.corp"))
        Assert.False(matches("PC1", "PC12"))
        Assert.False(matches("PC.1", "PCX1"))
    End Sub

End Class
