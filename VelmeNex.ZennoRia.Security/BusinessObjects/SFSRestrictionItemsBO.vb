' Holds the validation and editing logic for workstation time-restriction rows, each with a
' workstation name pattern, a start and end time and a set of weekdays. The weekday flags in
' ri_DaysOfWeek and the minute counts in ri_StartTime and ri_EndTime are exposed as per-day
' Booleans and as hour and minute parts, and every setter writes back into those stored fields.
' Once AddHandlers has wired the rule and default events, new rows get a weekday 08:00 to 17:00
' blocked default. Row checks reject an empty day set, an end not after its start, an invalid
' workstation pattern, and an overlap with another row of the same ri_rs_pk.
Option Infer Off
Option Strict On
Option Explicit On
Imports System.Data.SqlClient

Imports VelmeNex.ZennoRia.Base
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Configuration
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Security.DataAccess


Namespace BusinessObjects

    Partial Public Class SFSRestrictionItemsBO
        Inherits BusinessLayer

#Region " Private Methods "

        ''' <summary>
        ''' The business rule and default-value code below runs only after this has attached the
        ''' handlers to the base class events.
        ''' </summary>
        Private Sub AddHandlers()
            AddHandler Me.CheckRulesOnCurrentRow, AddressOf SFSRestrictionItems_CheckRulesOnCurrentRow
            AddHandler Me.SetDefaultValues, AddressOf SFSRestrictionItems_SetDefaultValues
        End Sub
        ''' <summary>
        ''' Walks every row of ComparingBO and compares it with this object's current row, skipping
        ''' the row with the same ri_pk so a row never conflicts with itself. Rows count only when
        ''' their workstation text matches, ignoring case. Once a conflict is found the loop still
        ''' runs to the last row, and the result is simply True.
        ''' </summary>
        Private Function IsTimeConflict(ByVal ComparingBO As SFSRestrictionItemsBO) As Boolean
            Dim timeConflict As Boolean = False
            If ComparingBO.MoveFirst() Then
                Do
                    If ri_pk <> ComparingBO.ri_pk Then
                        If ri_Workstation.Equals(ComparingBO.ri_Workstation, StringComparison.OrdinalIgnoreCase) Then
                            ' The overlap test is made only for a weekday both rows select. For
                            ' example, Monday plus Wednesday against Wednesday alone is tested
                            ' once, for Wednesday.
                            If Me.IsSundaySelected AndAlso ComparingBO.IsSundaySelected AndAlso IsTimeOverlapped(ComparingBO) Then timeConflict = True
                            If Me.IsMondaySelected AndAlso ComparingBO.IsMondaySelected AndAlso IsTimeOverlapped(ComparingBO) Then timeConflict = True
                            If Me.IsTuesdaySelected AndAlso ComparingBO.IsTuesdaySelected AndAlso IsTimeOverlapped(ComparingBO) Then timeConflict = True
                            If Me.IsWednesdaySelected AndAlso ComparingBO.IsWednesdaySelected AndAlso IsTimeOverlapped(ComparingBO) Then timeConflict = True
                            If Me.IsThursdaySelected AndAlso ComparingBO.IsThursdaySelected AndAlso IsTimeOverlapped(ComparingBO) Then timeConflict = True
                            If Me.IsFridaySelected AndAlso ComparingBO.IsFridaySelected AndAlso IsTimeOverlapped(ComparingBO) Then timeConflict = True
                            If Me.IsSaturdaySelected AndAlso ComparingBO.IsSaturdaySelected AndAlso IsTimeOverlapped(ComparingBO) Then timeConflict = True
                        End If
                    End If
                Loop While ComparingBO.MoveNext()
            End If
            Return timeConflict
        End Function
        ''' <summary>
        ''' Times are compared as minute counts, and four cases are tested. Against another row of
        ''' 540–720, this row at 480–600 overlaps because its end falls inside. At 600–800 its start
        ''' falls inside, and at 500–900 the other row's start falls inside this one. Rows that
        ''' start at the same minute always overlap.
        ''' </summary>
        Private Function IsTimeOverlapped(ByVal ComparingBO As SFSRestrictionItemsBO) As Boolean

            Dim timeOverlapped As Boolean = False

            If Tools.Helpers.Between(ri_StartTime, ComparingBO.ri_StartTime, ComparingBO.ri_EndTime, True) OrElse Tools.Helpers.Between(ri_EndTime, ComparingBO.ri_StartTime, ComparingBO.ri_EndTime, True) OrElse ri_StartTime.Equals(ComparingBO.ri_StartTime) _
                OrElse Tools.Helpers.Between(ComparingBO.ri_StartTime, ri_StartTime, ri_EndTime, True) Then
                timeOverlapped = True
            End If

            Return timeOverlapped

        End Function
        ''' <summary>
        ''' Accepts dot-separated labels made of letters, digits, '*', '?' and '-', and the last
        ''' label must not be empty. "PC-0?.*" and "*" match, while "" and "a_b" do not. Labels
        ''' before the last may be empty, so ".pc" also matches.
        ''' </summary>
        Private Function IsWorkStationNameValid(ByVal WorkStationName As String) As Boolean
            Return System.Text.RegularExpressions.Regex.IsMatch(WorkStationName, "^([A-Za-z0-9*?\-]*\.)*[A-Za-z0-9*?\-]+$")
        End Function
#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Each weekday property reads or sets one DaysOfWeek bit of ri_DaysOfWeek and leaves the
        ''' other days' bits as they are. The designer does not serialize these properties because
        ''' the stored flag field already carries their state.
        ''' </summary>
        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property IsFridaySelected() As Boolean
            Get
                ' Any nonzero result of the mask means the day's bit is set.
                Return (ri_DaysOfWeek And DaysOfWeek.Friday) > 0
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    ri_DaysOfWeek = ri_DaysOfWeek Or DaysOfWeek.Friday
                Else
                    ' "And Not" clears only this day's bit, so clearing a day that is not selected
                    ' changes nothing.
                    ri_DaysOfWeek = ri_DaysOfWeek And Not DaysOfWeek.Friday
                End If
            End Set
        End Property

        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property IsMondaySelected() As Boolean
            Get
                Return (ri_DaysOfWeek And DaysOfWeek.Monday) > 0
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    ri_DaysOfWeek = ri_DaysOfWeek Or DaysOfWeek.Monday
                Else
                    ri_DaysOfWeek = ri_DaysOfWeek And Not DaysOfWeek.Monday
                End If
            End Set
        End Property

        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property IsSaturdaySelected() As Boolean
            Get
                Return (ri_DaysOfWeek And DaysOfWeek.Saturday) > 0
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    ri_DaysOfWeek = ri_DaysOfWeek Or DaysOfWeek.Saturday
                Else
                    ri_DaysOfWeek = ri_DaysOfWeek And Not DaysOfWeek.Saturday
                End If
            End Set
        End Property

        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property IsSundaySelected() As Boolean
            Get
                Return (ri_DaysOfWeek And DaysOfWeek.Sunday) > 0
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    ri_DaysOfWeek = ri_DaysOfWeek Or DaysOfWeek.Sunday
                Else
                    ri_DaysOfWeek = ri_DaysOfWeek And Not DaysOfWeek.Sunday
                End If
            End Set
        End Property

        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property IsThursdaySelected() As Boolean
            Get
                Return (ri_DaysOfWeek And DaysOfWeek.Thursday) > 0
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    ri_DaysOfWeek = ri_DaysOfWeek Or DaysOfWeek.Thursday
                Else
                    ri_DaysOfWeek = ri_DaysOfWeek And Not DaysOfWeek.Thursday
                End If
            End Set
        End Property

        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property IsTuesdaySelected() As Boolean
            Get
                Return (ri_DaysOfWeek And DaysOfWeek.Tuesday) > 0
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    ri_DaysOfWeek = ri_DaysOfWeek Or DaysOfWeek.Tuesday
                Else
                    ri_DaysOfWeek = ri_DaysOfWeek And Not DaysOfWeek.Tuesday
                End If
            End Set
        End Property

        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property IsWednesdaySelected() As Boolean
            Get
                Return (ri_DaysOfWeek And DaysOfWeek.Wednesday) > 0
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    ri_DaysOfWeek = ri_DaysOfWeek Or DaysOfWeek.Wednesday
                Else
                    ri_DaysOfWeek = ri_DaysOfWeek And Not DaysOfWeek.Wednesday
                End If
            End Set
        End Property

        ''' <summary>
        ''' ri_EndTime counts minutes, and the hour is the whole part of the count divided by 60.
        ''' For example, 1050 gives hour 17.
        ''' </summary>
        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property EndHour() As Integer
            Get
                Return Convert.ToInt32(Math.Floor(Me.ri_EndTime / 60))
            End Get
            Set(ByVal value As Integer)
                ' Keeps the current minutes and replaces the hour. With 1050 (17:30), setting 9
                ' gives 30 + 540 = 570.
                ri_EndTime = (Me.ri_EndTime Mod 60) + (value * 60)
            End Set
        End Property

        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property EndMinutes() As Integer
            Get
                ' Returns the part of the minute count past the whole hour, so 1050 gives 30.
                Return Me.ri_EndTime Mod 60
            End Get
            Set(ByVal value As Integer)
                ' Keeps the current hour and replaces the minutes. No range is enforced, so with
                ' 17:00 a value of 75 gives 1095, which reads back as 18:15.
                ri_EndTime = (EndHour * 60) + value
            End Set
        End Property

        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property StartHour() As Integer
            Get
                Return Convert.ToInt32(Math.Floor(Me.ri_StartTime / 60))
            End Get
            Set(ByVal value As Integer)
                ' Same arithmetic as EndHour, applied to the start time: 495 (08:15) with value 13
                ' gives 15 + 780 = 795.
                ri_StartTime = (Me.ri_StartTime Mod 60) + (value * 60)
            End Set
        End Property

        <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property StartMinutes() As Integer
            Get
                Return Me.ri_StartTime Mod 60
            End Get
            Set(ByVal value As Integer)
                ' Same arithmetic as EndMinutes, applied to the start time, again with no range
                ' check on value.
                ri_StartTime = (StartHour * 60) + value
            End Set
        End Property

#End Region

#Region " Business Rules "
        ''' <summary>
        ''' Every failed check adds its own broken rule, so one row can report several keys. The
        ''' checks do not stop at the first failure.
        ''' </summary>
        Private Sub SFSRestrictionItems_CheckRulesOnCurrentRow(ByVal e As VelmeNex.ZennoRia.Business.CheckRulesEventArgs)

            ' A separate object holds the compared rows because IsTimeConflict moves through them
            ' with MoveFirst and MoveNext. Moving this object instead would change the current row
            ' whose fields are being checked.
            Dim restrictionItems As New SFSRestrictionItemsBO
            restrictionItems.CopyDataFrom(DirectCast(Me, BusinessLayerBase), BusinessCloneDataType.AppendDataToTableFromCompleteTable)
            ' Conflicts are looked for only among rows with the same ri_rs_pk as the row being
            ' checked.
            restrictionItems.Filter = "ri_rs_pk=" & Me.ri_rs_pk.ToString

            ' Equal times also fail the check, so an item needs a span of at least one minute.
            If Me.ri_EndTime <= Me.ri_StartTime Then
                AddBrokenRuleByKey(SFSRestrictionItemsBOFieldNames.ri_StartTime, "SFST_TimeEndBeforeStart")
            End If
            If IsTimeConflict(restrictionItems) Then
                AddBrokenRuleByKey(SFSRestrictionItemsBOFieldNames.ri_StartTime, "SFST_TimeRangeOverlaps")
            End If
            ' Zero means no day bit is set, so at least one weekday must be chosen.
            If ri_DaysOfWeek = 0 Then
                AddBrokenRuleByKey(SFSRestrictionItemsBOFieldNames.ri_DaysOfWeek, "SFST_DowRequired")
            End If

            If Not IsWorkStationNameValid(Me.ri_Workstation) Then
                AddBrokenRuleByKey(SFSRestrictionItemsBOFieldNames.ri_Workstation, "SFST_WorkstationNameInvalid")
            End If

        End Sub

        Private Sub SFSRestrictionItems_SetDefaultValues()
            ' Defaults to Monday through Friday, 480 minutes (08:00) to 1020 minutes (17:00), with
            ' the action Blocked.
            Me.ri_DaysOfWeek = DaysOfWeek.Monday Or DaysOfWeek.Tuesday Or DaysOfWeek.Wednesday Or DaysOfWeek.Thursday Or DaysOfWeek.Friday
            Me.ri_StartTime = 480
            Me.ri_EndTime = 1020
            Me.ri_Action = PermissionAction.Blocked
        End Sub
#End Region

    End Class

End Namespace
