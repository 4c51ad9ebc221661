' Stand-in for the framework's VelmeNex.ZennoRia.Data namespace: the registry of data sources, the
' concurrency and save results enums and the formatting helper the business objects use. SQLite
' (Debian Mono's Mono.Data.Sqlite) stands in for SQL Server: a data source runs the business
' objects' SqlCommands on it unchanged, with the same text, parameter names and values.

Namespace VelmeNex.ZennoRia.Data

    Public NotInheritable Class DataLayer

        Private Sub New()
        End Sub

        ''' <summary>The data sources of the program, by key (a business object's DataSourceKey).</summary>
        Public Shared ReadOnly Property DataSources As New Dictionary(Of String, DataSource)(StringComparer.OrdinalIgnoreCase)

    End Class

    ''' <summary>A database the business objects' commands run on: a SQLite database file.</summary>
    Public Class DataSource
        Implements IDisposable

        Private ReadOnly _Connection As SqliteConnection

        ''' <summary>Opens the file as schema dbo of an empty in-memory database, so that the names the
        ''' SQL texts use, [dbo].[SFSUsers], dbo.SFSPermissions and bare SFSRoles, all find its tables.</summary>
        Public Sub New(ByVal FileName As String)
            _Connection = New SqliteConnection("Data Source=:memory:")
            _Connection.Open()
            Dim attach As New SqlCommand("ATTACH DATABASE @file AS dbo")
            attach.Parameters.AddWithValue("@file", FileName)
            ExecuteNonQuery(attach)
        End Sub

        ''' <summary>Creates a database file and runs the script (the schema) in it.</summary>
        Public Shared Sub CreateDatabase(ByVal FileName As String, ByVal Script As String)
            Using connection As New SqliteConnection("Data Source=" & FileName), command As SqliteCommand = connection.CreateCommand()
                connection.Open()
                command.CommandText = Script
                command.ExecuteNonQuery()
            End Using
        End Sub

        Public Function ExecuteScalar(ByVal Command As SqlCommand) As Object
            Using sqlite As SqliteCommand = ToSqlite(Command)
                Return sqlite.ExecuteScalar()
            End Using
        End Function

        ''' <summary>Runs the statements (one or more) and returns the number of rows they changed.</summary>
        Friend Function ExecuteNonQuery(ByVal Command As SqlCommand) As Integer
            Using sqlite As SqliteCommand = ToSqlite(Command)
                Return sqlite.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Adds the rows of a SELECT to Table. A column the table has takes the values converted
        ''' to its type (a business object's Int32 column gets Int32, not SQLite's Int64); a column
        ''' only the query has (a joined table's column) is added with the reader's type.</summary>
        Friend Sub Fill(ByVal Command As SqlCommand, ByVal Table As DataTable)
            Using sqlite As SqliteCommand = ToSqlite(Command), reader As IDataReader = sqlite.ExecuteReader()
                Dim columns(reader.FieldCount - 1) As DataColumn
                For i As Integer = 0 To columns.Length - 1
                    columns(i) = If(Table.Columns(reader.GetName(i)), Table.Columns.Add(reader.GetName(i), reader.GetFieldType(i)))
                Next
                While reader.Read()
                    Dim row As DataRow = Table.NewRow()
                    For i As Integer = 0 To columns.Length - 1
                        row(columns(i)) = reader.GetValue(i)
                    Next
                    Table.Rows.Add(row)
                End While
            End Using
            Table.AcceptChanges()
        End Sub

        ''' <summary>Runs a statement of the stand-in's own with no values (a transaction's BEGIN, COMMIT, ROLLBACK).</summary>
        Friend Sub Execute(ByVal Sql As String)
            ExecuteNonQuery(New SqlCommand(Sql))
        End Sub

        Private Function ToSqlite(ByVal Command As SqlCommand) As SqliteCommand
            Dim sqlite As SqliteCommand = _Connection.CreateCommand()
            sqlite.CommandText = Command.CommandText
            For Each parameter As SqlParameter In Command.Parameters
                sqlite.Parameters.AddWithValue(parameter.ParameterName, If(parameter.Value, DBNull.Value))
            Next
            Return sqlite
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _Connection.Dispose()
        End Sub

    End Class

    ''' <summary>How an update or delete detects a conflicting change. The files use several names for one
    ''' behaviour: no check (the last writer wins), a version column, or the original values.</summary>
    Public Enum ConcurrencyTypeOptions
        None = 0
        Overwrite = 0
        Ignore = 0
        LatestWins = 0
        LastWinsNoCheck = 0
        RowByPrimaryKey = 0
        Optimistic = 1
        OptimisticRowVersion = 1
        RowVersionNumber = 1
        VersionColumn = 1
        Versioning = 1
        UseOriginalData = 2
    End Enum

    Public Enum SaveUndoResult
        Success = 0
        Failed = 1
    End Enum

    Public NotInheritable Class Formatting

        Private Sub New()
        End Sub

        ''' <summary>A readable duration, e.g. "2 days, 3 hours".</summary>
        Public Shared Function TimeSpanToString(ByVal Value As TimeSpan) As String
            Dim parts As New List(Of String)
            AddPart(parts, Value.Days, "day")
            AddPart(parts, Value.Hours, "hour")
            AddPart(parts, Value.Minutes, "minute")
            AddPart(parts, Value.Seconds, "second")
            Return If(parts.Count = 0, "0 seconds", String.Join(", ", parts))
        End Function

        Private Shared Sub AddPart(ByVal Parts As List(Of String), ByVal Amount As Integer, ByVal Unit As String)
            If Amount <> 0 Then Parts.Add(Amount & " " & Unit & If(Math.Abs(Amount) = 1, "", "s"))
        End Sub

    End Class

End Namespace
