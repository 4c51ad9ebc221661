''' <summary>
''' A new SQLite database for one test, built from the schema the Security project ships (its embedded resource,
''' read as the host reads it) and registered under SecurityBasics.SecurityDataSourceKey, with the users' key seed
''' set and the built-in administrator signed in. The registry is shared: every test class that uses this one
''' belongs to the collection named by the constant Collection, so that such tests never run at the same time.
''' </summary>
Public NotInheritable Class TestDatabase
    Implements IDisposable

    Public Const Collection As String = "Security database"

    Private ReadOnly _FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".db")
    Public ReadOnly Source As VelmeNex.ZennoRia.Data.DataSource

    Public Sub New()
        Using schema As New IO.StreamReader(GetType(SecurityBasics).Assembly.GetManifestResourceStream("VelmeNex.ZennoRia.Security.SecuritySchema.sql"))
            VelmeNex.ZennoRia.Data.DataSource.CreateDatabase(_FileName, schema.ReadToEnd())
        End Using
        Source = New VelmeNex.ZennoRia.Data.DataSource(_FileName)
        VelmeNex.ZennoRia.Data.DataLayer.DataSources(SecurityBasics.SecurityDataSourceKey) = Source
        SecurityBasics.SetSecurityKeyAndVectorForUserAuthentication("test seed")
        SecurityBasics.CurrentUser = New AdminUser(Now)
    End Sub

    ''' <summary>Runs SQL of the test's own on the database (as another program would change it), with the values
    ''' bound to its parameters @p0, @p1 and so on.</summary>
    Public Function Execute(ByVal Sql As String, ByVal ParamArray Values() As Object) As Object
        Dim command As New Microsoft.Data.SqlClient.SqlCommand(Sql)
        For i As Integer = 0 To Values.Length - 1
            command.Parameters.AddWithValue("@p" & i, Values(i))
        Next
        Return Source.ExecuteScalar(command)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        VelmeNex.ZennoRia.Data.DataLayer.DataSources.Remove(SecurityBasics.SecurityDataSourceKey)
        SecurityBasics.CurrentUser = Nothing
        Source.Dispose()
        IO.File.Delete(_FileName)
        DialogCloser.FinalizeGarbage()
    End Sub

End Class
