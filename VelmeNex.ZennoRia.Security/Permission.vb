''' <summary>
''' A permission has a default setting and an ordered list of contexts that override it for
''' matching days, times or workstations.
''' </summary>
Public Class Permission

    ' Private Instance variables
    Private _DefaultInfo As PermissionInfo
    Private _Contexts As New List(Of PermissionContext)


    ' Constructor
    Public Sub New( _
        ByVal DefaultInfo As PermissionInfo, _
        ByVal Contexts() As PermissionContext _
    )
        _DefaultInfo = DefaultInfo
        ' The array elements are copied into the form's own list. A Nothing array makes
        ' AddRange throw.
        _Contexts.AddRange(Contexts)
    End Sub


    ' DefaultInfo: Set to the default info across all contexts
    ' (unless it doesn't jive with any given context below.)
    Public ReadOnly Property DefaultInfo() As PermissionInfo
        Get
            Return _DefaultInfo
        End Get
    End Property

    ' Contexts: List of special contexts of this permission.
    ' The first one to "ring true" is the Settings applied.
    Public ReadOnly Property Contexts() As List(Of PermissionContext)
        Get
            Return _Contexts
        End Get
    End Property


    ' Return the info that applies to us.
    Public Function GetInfoForContext() As PermissionInfo
        ' This uses the local clock and the machine's DNS host name.
        Return GetInfoForContext(DateTime.Now.DayOfWeek, DateTime.Now.TimeOfDay, System.Net.Dns.GetHostName())
    End Function

    ' Return the info that applies to us. For testing purposes only.
    Public Function GetInfoForContext(ByVal Day As DayOfWeek, ByVal TimeOfDay As TimeSpan, ByVal Workstation As String) As PermissionInfo

        ' If we have contexts, scan those contexts for a matching failure.
        If _Contexts.Count > 0 Then
            ' The list is searched in order and the first match wins, so an earlier context
            ' hides any later one that overlaps it.
            For Each Context As PermissionContext In _Contexts
                If Context.IsMatch(Day, TimeOfDay, Workstation) Then
                    Return Context.Info
                End If
            Next
        End If

        ' No matching context?  Use the default settings
        Return _DefaultInfo

    End Function

End Class
