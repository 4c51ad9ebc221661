Imports System.Text.RegularExpressions

''' <summary>
''' Contains all of the information about a permission that depends on the Time and Location an action is being performed.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class PermissionContext
    ''' <summary>
    ''' A flags value, so several days can be combined (for example Monday Or Friday). Each
    ''' IsXSelected property tests one bit.
    ''' </summary>
    Private _DaysOfWeek As DaysOfWeek
    Private _EndTime As TimeSpan
    Private _Info As PermissionInfo
    Private _StartTime As TimeSpan
    ''' <summary>
    ''' Holds the pattern built from the workstation name, not the name itself, so WorkStationRegex
    ''' never returns the text passed to the constructor.
    ''' </summary>
    Private _WorkStationRegex As String

    ''' <summary>
    ''' Creates a new instance of PermissionContext
    ''' </summary>
    ''' <param name="Info">The information about the Permission</param>
    ''' <param name="Days">The days this permission context pertains to</param>
    ''' <param name="StartTime">The start time for the conext this condition pertains to</param>
    ''' <param name="EndTime">The end time for the context that this condition pertains to</param>
    ''' <param name="WorkStationName">
    ''' One or more strings used to represent the names of the workstation this permission applies to; ? and * wildcards
    ''' are supported. systems
    ''' </param>
    ''' <remarks>The WorkStationName may not exceed 100 characters in length.</remarks>
    Public Sub New(ByVal Info As PermissionInfo, ByVal Days As DaysOfWeek, ByVal StartTime As TimeSpan, ByVal EndTime As TimeSpan, ByVal WorkStationName As String)
        _Info = Info
        _DaysOfWeek = Days
        _StartTime = StartTime
        _EndTime = EndTime
        ' The pattern is built once here. Regex.Escape throws ArgumentNullException when
        ' WorkStationName is Nothing, so a constructed context always holds a pattern.
        _WorkStationRegex = CreateRegexForWorkstation(WorkStationName)
    End Sub

    ''' <summary>
    ''' Gets the days of the week this context is pertinent to.
    ''' </summary>
    Public ReadOnly Property DaysOfWeek() As DaysOfWeek
        Get
            Return _DaysOfWeek
        End Get
    End Property

    ''' <summary>
    ''' Gets the end time represnting the end of the pertinence of this context.
    ''' </summary>
    Public ReadOnly Property EndTime() As TimeSpan
        Get
            Return _EndTime
        End Get
    End Property

    ''' <summary>
    ''' Gets the information about the permission to which this context applies.
    ''' </summary>
    ''' <remarks>
    ''' A PermissionContext can apply to more than one permission.  To get the specific information about what permission
    ''' this specific ruleset applies to know the permission instance, access the Info object for each PermissionContext
    ''' in a collection of PermissionContexts.
    ''' </remarks>
    Public ReadOnly Property Info() As PermissionInfo
        Get
            Return _Info
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean value indicating if Friday is selected for this ruleset.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsFridaySelected() As Boolean
        Get
            ' True only when the Friday bit is set. With Days = Monday Or Friday this returns True
            ' and IsSaturdaySelected returns False.
            Return (_DaysOfWeek And DaysOfWeek.Friday) = DaysOfWeek.Friday
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean value indicating if Monday is selected for this ruleset.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsMondaySelected() As Boolean
        Get
            Return (_DaysOfWeek And DaysOfWeek.Monday) = DaysOfWeek.Monday
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean value indicating if Saturday is selected for this ruleset.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsSaturdaySelected() As Boolean
        Get
            Return (_DaysOfWeek And DaysOfWeek.Saturday) = DaysOfWeek.Saturday
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean value indicating if Sunday is selected for this ruleset.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsSundaySelected() As Boolean
        Get
            Return (_DaysOfWeek And DaysOfWeek.Sunday) = DaysOfWeek.Sunday
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean value indicating if Thursday is selected for this ruleset.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsThursdaySelected() As Boolean
        Get
            Return (_DaysOfWeek And DaysOfWeek.Thursday) = DaysOfWeek.Thursday
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean value indicating if Tuesday is selected for this ruleset.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsTuesdaySelected() As Boolean
        Get
            Return (_DaysOfWeek And DaysOfWeek.Tuesday) = DaysOfWeek.Tuesday
        End Get
    End Property

    ''' <summary>
    ''' Gets a boolean value indicating if Wednesday is selected for this ruleset.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsWednesdaySelected() As Boolean
        Get
            Return (_DaysOfWeek And DaysOfWeek.Wednesday) = DaysOfWeek.Wednesday
        End Get
    End Property

    ''' <summary>
    ''' Gets the beginning time represnting the beginning of the pertinence of this context.
    ''' </summary>
    Public ReadOnly Property StartTime() As TimeSpan
        Get
            Return _StartTime
        End Get
    End Property

    ''' <summary>
    ''' Gets the workstation name(s) held in this context
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property WorkStationRegex() As String
        Get
            Return _WorkStationRegex
        End Get
    End Property

#Region " Methods "

    ''' <summary>
    ''' Returns a pattern string rather than a Regex object; IsMatch passes it to the shared
    ''' Regex.IsMatch on every call.
    ''' </summary>
    Private Function CreateRegexForWorkstation(ByVal Workstation As String) As String
        'Escape any invalid characters that may be in the workstation name
        Dim Result As String = Regex.Escape(Workstation)

        'Replace the escaped "*" with ".*" and "?" with "." in the string; the pattern covers the whole name
        Result = Result.Replace("\*", ".*")
        Result = Result.Replace("\?", ".")

        Return "^" & Result & "$"
    End Function

    ''' <summary>
    ''' Checks if the provided day of week, time of day, and workstation the contect is for.
    ''' </summary>
    ''' <param name="Day">The day of the week to check.</param>
    ''' <param name="TimeOfDay">The time of the day to check.</param>
    ''' <returns>True if the context is for the given day, time, and workstation.</returns>
    ''' <remarks></remarks>
    Public Function IsMatch(ByVal Day As DayOfWeek, ByVal TimeOfDay As TimeSpan, ByVal Workstation As String) As Boolean
        'Walk through the decision tree
        Dim Result As Boolean

        ' Result stays False for any value outside the seven named days, so such a Day never
        ' matches.
        Select Case Day
            Case DayOfWeek.Friday
                Result = Me.IsFridaySelected
            Case DayOfWeek.Monday
                Result = Me.IsMondaySelected
            Case DayOfWeek.Saturday
                Result = Me.IsSaturdaySelected
            Case DayOfWeek.Sunday
                Result = Me.IsSundaySelected
            Case DayOfWeek.Thursday
                Result = Me.IsThursdaySelected
            Case DayOfWeek.Tuesday
                Result = Me.IsTuesdaySelected
            Case DayOfWeek.Wednesday
                Result = Me.IsWednesdaySelected
        End Select

        If Result Then
            ' Both bounds are inclusive: with 09:00 to 17:00, exactly 17:00 matches and 17:00:01
            ' does not. The window does not wrap past midnight, so a StartTime later than EndTime
            ' matches no time at all.
            Result = (TimeOfDay >= _StartTime AndAlso TimeOfDay <= _EndTime)

            ' AndAlso skips the workstation test when the time is outside the window.
            ' Regex.IsMatch throws ArgumentNullException when Workstation is Nothing.
            Result = Result AndAlso Regex.IsMatch(Workstation, _WorkStationRegex)
        End If

        Return Result
    End Function

#End Region

End Class
