''' <summary>Permissions and preferences through their business objects as the security window and its editors use
''' them, on a database of their own.</summary>
<Xunit.Collection(TestDatabase.Collection)>
Public Class BusinessObjectTests
    Implements IDisposable

    Private Const Success As VelmeNex.ZennoRia.Data.SaveUndoResult = VelmeNex.ZennoRia.Data.SaveUndoResult.Success
    Private Const Failed As VelmeNex.ZennoRia.Data.SaveUndoResult = VelmeNex.ZennoRia.Data.SaveUndoResult.Failed
    Private ReadOnly _Db As New TestDatabase()

    Public Sub Dispose() Implements IDisposable.Dispose
        _Db.Dispose()
    End Sub

    ' A second permission under a key already stored (in any case) is refused by its rule.
    <Fact>
    Public Sub DuplicatePermissionKeyIsRefused()
        Dim permissions As New BusinessObjects.SFSPermissionsBO()
        For Each key As String In {"Orders.Edit", "ORDERS.EDIT"}
            permissions.Add()
            permissions.pm_Key = key
            permissions.pm_Category = "Orders"
            Assert.Equal(key = "Orders.Edit", permissions.Save() = Success)
        Next
        Assert.Equal({"SFST_DuplicateEntry"}, UserTests.Broken(permissions))
    End Sub

    ' The first read of the preferences stores their default row; RetrieveSecurityPreferences copies the stored
    ' row into SecurityBasics.
    <Fact>
    Public Sub PreferencesStartAtTheirDefaultRowWhichReachesSecurityBasics()
        Dim preferences As New BusinessObjects.SFSPreferencesBO()
        preferences.FillAll(0)
        Assert.Equal(1L, _Db.Execute("SELECT COUNT(*) FROM SFSPreferences WHERE sp_PwMaxLength = 14 AND sp_SessionTimeout = 12000000000"))
        Assert.Equal(3, preferences.sp_MaxInvalidLoginAttempts)
        preferences.sp_PwMinLength = 9
        preferences.sp_AllowWindowsAuth = True
        Assert.Equal(Success, preferences.Save())
        Try
            BusinessObjects.SFSPreferencesBO.RetrieveSecurityPreferences()
            Assert.Equal(9, SecurityBasics.PasswordMinimumLength)
            Assert.True(SecurityBasics.AllowWindowsAuth)
            Assert.Equal(TimeSpan.FromMinutes(20), SecurityBasics.SessionTimeout)
        Finally
            SecurityBasics.PasswordMinimumLength = 6
            SecurityBasics.AllowWindowsAuth = False
        End Try
    End Sub

End Class
