' Defines a flags enumeration with one bit per weekday, so several days can be combined in one
' value. It also defines a serializable weekday-hour-minute value that can be compared against a
' Date on a weekly cycle.
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports System.ComponentModel


#Region " Enumerations "

''' <summary>
''' Each bit is 2 raised to the matching System.DayOfWeek number, so Sunday (0) is 1 and Saturday
''' (6) is 64.
''' </summary>
<Flags()> Public Enum DaysOfWeek
    Sunday = 1
    Monday = 2
    Tuesday = 4
    Wednesday = 8
    Thursday = 16
    Friday = 32
    Saturday = 64
End Enum

#End Region

#Region " Context Related Classes "

<Serializable()> _
Public Structure ContextTime

    Private _HourofDay As Integer
    Private _MinuteOfHour As Integer
    Private _DayOfWeek As DayOfWeek

    Sub New(ByVal Day As DayOfWeek, ByVal Hour As Integer, ByVal Minutes As Integer)
        _DayOfWeek = Day
        _HourofDay = Hour
        _MinuteOfHour = Minutes
    End Sub

    ReadOnly Property HourOfDay() As Integer
        Get
            Return _HourofDay
        End Get
    End Property

    ReadOnly Property MinuteOfHour() As Integer
        Get
            Return _MinuteOfHour
        End Get
    End Property

    ReadOnly Property DayOfWeek() As DayOfWeek
        Get
            Return _DayOfWeek
        End Get
    End Property

    ''' <summary>
    ''' True only when both hour and minute hold -1. Day alone does not affect it.
    ''' </summary>
    Function IsEmpty() As Boolean
        Return (_HourofDay = -1 AndAlso _MinuteOfHour = -1)
    End Function

    ''' <summary>
    ''' Both sides are placed on January of year 1 at day DayOfWeek+1, so only weekday, hour and
    ''' minute are compared and seconds are ignored. For example, a Monday 09:00 value against a
    ''' Sunday 10:00 date gives Jan 2 09:00 against Jan 1 10:00, so it is greater.
    ''' </summary>
    Public Shared Operator >(ByVal x As ContextTime, ByVal y As Date) As Boolean
        Dim XCompare As New Date(1, 1, CInt(x.DayOfWeek) + 1, x.HourOfDay, x.MinuteOfHour, 0)
        Dim YCompare As New Date(1, 1, CInt(y.DayOfWeek) + 1, y.Hour, y.Minute, 0)
        Return (XCompare.CompareTo(YCompare) > 0)
    End Operator

    Public Shared Operator <(ByVal x As ContextTime, ByVal y As Date) As Boolean
        Dim XCompare As New Date(1, 1, CInt(x.DayOfWeek) + 1, x.HourOfDay, x.MinuteOfHour, 0)
        Dim YCompare As New Date(1, 1, CInt(y.DayOfWeek) + 1, y.Hour, y.Minute, 0)
        Return (XCompare.CompareTo(YCompare) < 0)
    End Operator

End Structure

#End Region
