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

    ' The restriction item editor's check (CheckRulesOnRow): items of one set may not overlap on a day at one
    ' workstation, and an item must end after it starts.
    <Fact>
    Public Sub OverlappingRestrictionItemsAreRefused()
        _Db.Execute("INSERT INTO SFSRestrictions (rs_Name) VALUES ('Office hours')")
        Dim items As New BusinessObjects.SFSRestrictionItemsBO()
        items.FillByParentPrimaryKey(1)
        items.NewRow()
        items.ri_rs_pk = 1
        items.ri_Workstation = "PC1"
        Assert.Equal(Success, items.Save())

        items.NewRow()
        items.ri_rs_pk = 1
        items.ri_Workstation = "pc1"
        items.ri_StartTime = 720
        items.ri_EndTime = 780
        Assert.False(items.CheckRulesOnRow())
        Assert.Equal({"SFST_TimeRangeOverlaps"}, UserTests.Broken(items))
        items.ri_Workstation = "PC2"
        Assert.True(items.CheckRulesOnRow())
        items.ri_EndTime = 700
        Assert.False(items.CheckRulesOnRow())
        Assert.Equal({"SFST_TimeEndBeforeStart"}, UserTests.Broken(items))
    End Sub

    ' The security window lists the roles holding a permission with the joined action and restriction set, read
    ' through Item: the rows keep the role's typed columns (those the query leaves out are DBNull) and gain the
    ' query's others.
    <Fact>
    Public Sub AFillWithJoinedColumnsKeepsTheTypedOnesAndAddsTheOthers()
        _Db.Execute("INSERT INTO SFSRoles (rl_Role) VALUES ('Clerks')")
        _Db.Execute("INSERT INTO SFSPermissions (pm_Key) VALUES ('Orders.Edit')")
        _Db.Execute("INSERT INTO SFSRestrictions (rs_Name) VALUES ('Office hours')")
        _Db.Execute("INSERT INTO SFSRolesXPermissions (rp_rl_pk, rp_pm_pk, rp_Action, rp_Restriction) VALUES (1, 1, 1, 1)")
        Dim roles As New BusinessObjects.SFSRolesBO()
        roles.FillByPermission(1)
        Assert.Equal("Clerks", roles.rl_Role)
        Assert.True(IsDBNull(roles("rl_pk")))
        Assert.Equal(PermissionAction.ReadOnly, CType(roles("rp_Action"), PermissionAction))
        Assert.Equal("Office hours", roles("rs_Name"))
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

    ' Two windows save one role: with a version column (the role's own setting) or the original values (the
    ' role editor's) the later save is refused and changes nothing; with no check (the security window's) it wins.
    ' Each save counts in the version column.
    <Fact>
    Public Sub ConcurrentSavesFollowTheConcurrencyType()
        _Db.Execute("INSERT INTO SFSRoles (rl_Role, rl_Version) VALUES ('Clerks', 1)")
        For Each check As VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions In {VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.OptimisticRowVersion, VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.UseOriginalData, VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.LastWinsNoCheck}
            Dim first As New BusinessObjects.SFSRolesBO() With {.UpdateConcurrencyType = check}
            Dim second As New BusinessObjects.SFSRolesBO() With {.UpdateConcurrencyType = check}
            first.FillByPrimaryKey(1)
            second.FillByPrimaryKey(1)
            first.rl_Description = "first " & check.ToString()
            Assert.Equal(Success, first.Save())
            second.rl_Description = "second " & check.ToString()
            Dim wins As Boolean = check = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.LastWinsNoCheck
            Assert.Equal(If(wins, Success, Failed), second.Save())
            Assert.Equal(If(wins, second, first).rl_Description, _Db.Execute("SELECT rl_Description FROM SFSRoles"))
        Next
        Assert.Equal(5L, _Db.Execute("SELECT rl_Version FROM SFSRoles"))
    End Sub

    ' Deleting a permission in the security window (DeleteCurrentRow(False)) writes the delete at once and, in its
    ' OnBeforeDelete, removes the permission's assignments to users and roles.
    <Fact>
    Public Sub DeletingAPermissionRemovesItsAssignments()
        _Db.Execute("INSERT INTO SFSPermissions (pm_Key) VALUES ('Orders.Edit'), ('Orders.View')")
        _Db.Execute("INSERT INTO SFSUsersXPermissions (up_us_pk, up_pm_pk) VALUES (1, 2)")
        _Db.Execute("INSERT INTO SFSRolesXPermissions (rp_rl_pk, rp_pm_pk) VALUES (1, 2)")
        Dim permissions As New BusinessObjects.SFSPermissionsBO()
        permissions.FillAll(0)
        Assert.True(permissions.SeekToPrimaryKey(2))
        Assert.Equal(1, permissions.DeleteCurrentRow(False))
        Assert.Equal(1L, _Db.Execute("SELECT (SELECT COUNT(*) FROM SFSPermissions) + (SELECT COUNT(*) FROM SFSUsersXPermissions) + (SELECT COUNT(*) FROM SFSRolesXPermissions)"))
        Assert.False(permissions.IsDirty)
    End Sub

End Class
