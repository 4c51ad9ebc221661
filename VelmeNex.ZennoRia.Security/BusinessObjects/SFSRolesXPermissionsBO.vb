' Loads rows of the role-to-permission link table into this object's data table, either all rows
' or one role's rows, ordered by rp_rl_pk, and sets rp_CreatedAt as a default value.
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Business
Imports Microsoft.Data.SqlClient

Namespace BusinessObjects
Partial Public Class SFSRolesXPermissionsBO


    Public Sub FillAll()
        Me.FillDataTable("SELECT * FROM " & Me.TableNameAndSchema & " order by rp_rl_pk")
    End Sub

    ' Fills the permissions assigned to the given role.
    Public Sub FillAllByRole(RolePk As Integer)
        Dim sCommand As New SqlCommand
        ' The role key goes in as a typed Int parameter rather than being joined into the SQL
        ' text.
        sCommand.CommandText = "SELECT * FROM " & Me.TableNameAndSchema & " WHERE rp_rl_pk = @rl_pk ORDER BY rp_rl_pk"
        sCommand.Parameters.Add("@rl_pk", SqlDbType.Int)
        sCommand.Parameters("@rl_pk").Value = RolePk
        Me.FillDataTable(sCommand)
    End Sub

    Private Sub RolesXPermissions_CheckRulesOnCurrentRow(ByVal e As VelmeNex.ZennoRia.Business.CheckRulesEventArgs)
    End Sub

    Private Sub RolesXPermissions_SetDefaultValues()
        ' Date.Now gives local machine time, not UTC.
        rp_CreatedAt = Date.Now
    End Sub

End Class

End Namespace
