''' <summary>Roles, permissions, restriction sets and preferences through their business objects as the security
''' window and its editors use them, on a database of their own.</summary>
<Xunit.Collection(TestDatabase.Collection)>
Public Class BusinessObjectTests
    Implements IDisposable

    Private Const Success As VelmeNex.ZennoRia.Data.SaveUndoResult = VelmeNex.ZennoRia.Data.SaveUndoResult.Success
    Private Const Failed As VelmeNex.ZennoRia.Data.SaveUndoResult = VelmeNex.ZennoRia.Data.SaveUndoResult.Failed
    Private ReadOnly _Db As New TestDatabase()

    Public Sub Dispose() Implements IDisposable.Dispose
        _Db.Dispose()
    End Sub

    ' A second user, role, permission or restriction set under a name or key already stored (in any case) is
    ' refused by its rule, and so is a role with no name (a required field).
    <Fact>
    Public Sub DuplicatesAndMissingRequiredFieldsAreRefused()
        UserTests.SaveNewUser("alice", "Kx9#mPq2")
        AssertRefused(UserTests.NewUser("ALICE", "Kx9#mPq2"), "us_Username", "SFST_DuplicateEntry")
        Dim roles As New BusinessObjects.SFSRolesBO()
        AssertSecondRefused(roles, Sub(name) roles.rl_Role = name, "rl_Role")
        roles.rl_Role = " "
        AssertRefused(roles, "rl_Role", "SFSTText - ErrorProviderRequiredFieldDescKey")
        Dim permissions As New BusinessObjects.SFSPermissionsBO()
        AssertSecondRefused(permissions, Sub(name)
                                             permissions.pm_Key = name
                                             permissions.pm_Category = "Orders"
                                         End Sub, "pm_Key")
        Dim restrictions As New BusinessObjects.SFSRestrictionsBO()
        AssertSecondRefused(restrictions, Sub(name) restrictions.rs_Name = name, "rs_Name")
    End Sub

    ''' <summary>Saves a row under a name, then refuses a second one under the name in capitals.</summary>
    Private Shared Sub AssertSecondRefused(ByVal BusinessObject As VelmeNex.ZennoRia.Business.BusinessLayer, ByVal SetName As Action(Of String), ByVal FieldName As String)
        BusinessObject.Add()
        SetName("Office")
        Assert.Equal(Success, BusinessObject.Save())
        BusinessObject.Add()
        SetName("OFFICE")
        AssertRefused(BusinessObject, FieldName, "SFST_DuplicateEntry")
    End Sub

    Private Shared Sub AssertRefused(ByVal BusinessObject As VelmeNex.ZennoRia.Business.BusinessLayer, ByVal FieldName As String, ByVal Key As String)
        Assert.Equal(Failed, BusinessObject.Save())
        Assert.Contains(BusinessObject.BrokenRules, Function(r) r.FieldName = FieldName AndAlso r.LocalizationKey = Key)
        Assert.True(BusinessObject.IsDirty)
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
