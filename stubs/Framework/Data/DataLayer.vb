' Stand-in for the framework's VelmeNex.ZennoRia.Data namespace: the registry of data sources, the
' concurrency and save results enums and the formatting helper the business objects use.

Namespace VelmeNex.ZennoRia.Data

    Public NotInheritable Class DataLayer

        Private Sub New()
        End Sub

        ''' <summary>The data sources of the program, by key (a business object's DataSourceKey).</summary>
        Public Shared ReadOnly Property DataSources As New Dictionary(Of String, DataSource)(StringComparer.OrdinalIgnoreCase)

    End Class

    ''' <summary>A database the business objects' commands run on.</summary>
    Public Class DataSource

        Public Function ExecuteScalar(ByVal Command As SqlCommand) As Object
            Throw New NotImplementedException("DataSource.ExecuteScalar: the data source on SQLite is issue 5.")
        End Function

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
