' Draws a weekly time-restriction chart onto a caller's Graphics: seven day rows across a 24-hour
' axis, each span filled with the color of its permission action, plus hour, day and legend
' labels. All methods share the layout constants, so fills, grid lines and labels line up at the
' same pixel positions. DrawInitialImage clears the canvas, so it has to run before DrawContext,
' DrawGrid and DrawLabels, or it erases their output. SetImageOnPictureBox then centers the
' finished image in a PictureBox.
#Region "Imports"

Imports System.Drawing.Drawing2D
Imports VelmeNex.ZennoRia.Base
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Security.BusinessObjects

#End Region

Public Class Drawing

#Region "Drawing Constants"

  ''' <summary>
  ''' The chart's top-left corner is at (20,13). A full day spans 264 px at 11 px per hour, and
  ''' seven 13-px rows give PictureHeight 91, so the grid's bottom edge is at y=104.
  ''' </summary>
  Private Const PictureTop As Integer = 13
  Private Const PictureLeft As Integer = 20
  Private Const PictureWidth As Integer = 265
  Private Const PictureHeight As Integer = 13 * 7
  Private Const PictureDayHeight As Integer = 13
  Private Const PictureHourWidth As Integer = 11
  Private Shared ReadOnly PictureColorGranted As Color = Color.FromArgb(255, 187, 255, 187)
  Private Shared ReadOnly PictureColorBlocked As Color = Color.FromArgb(255, 192, 0, 0)
  Private Shared ReadOnly PictureColorReadOnly As Color = Color.FromArgb(255, 160, 160, 160)
  ''' <summary>
  ''' White is used when a default value is shown rather than a permission action.
  ''' </summary>
  Private Shared ReadOnly PictureColorDefault As Color = Color.FromArgb(255, 255, 255, 255)


#End Region

#Region "Picture Box Drawing Methods"

  ''' <summary>
  ''' Draws the Default Value if asked, otherwise draw the default permission action color.
  ''' </summary>
  Public Shared Sub DrawInitialImage(ByVal Canvas As Graphics, ByVal DefaultAction As PermissionAction, ByVal ShowDefault As Boolean)

    ' If DefaultAction matches none of the three cases, c keeps Color's default value and the fill
    ' paints nothing visible.
    Dim c As Color
    ' Clearing wipes anything drawn earlier, which is why this call has to come first.
    Canvas.Clear(color.Transparent)

    If ShowDefault Then
      c = PictureColorDefault
    Else
      Select Case DefaultAction
        Case PermissionAction.Blocked
          c = PictureColorBlocked
        Case PermissionAction.Granted
          c = PictureColorGranted
        Case PermissionAction.[ReadOnly]
          c = PictureColorReadOnly
      End Select
    End If

    ' The literal 264 is 24 hours times PictureHourWidth, the same span DrawGrid covers.
    Canvas.FillRectangle(New SolidBrush(c), PictureLeft, PictureTop, 264, PictureHeight)

  End Sub

  ''' <summary>
  ''' Draws the Default Permission Action.
  ''' </summary>
  Public Shared Sub DrawInitialImage(ByVal Canvas As Graphics, ByVal DefaultAction As PermissionAction)
    DrawInitialImage(Canvas, DefaultAction, False)
  End Sub

  ''' <summary>
  ''' Draws the default color regardless of permission type.
  ''' </summary>
  Public Shared Sub DrawInitialImage(ByVal Canvas As Graphics, ByVal ShowDefault As Boolean)
    ' With ShowDefault False this paints the granted color as the background.
    DrawInitialImage(Canvas, PermissionAction.Granted, ShowDefault)
  End Sub

  ''' <summary>
  ''' Loads the restriction items under RestrictionPK and paints one bar per selected weekday for
  ''' each item whose workstation matches. Start and end times are read as minutes within a
  ''' 1440-minute day.
  ''' </summary>
  Public Shared Sub DrawContext(ByVal Canvas As Graphics, ByVal WorkStation As String, ByVal RestrictionPK As Integer)

    ' c is declared outside the loop, so an item whose action matches no case reuses the previous
    ' item's color.
    Dim c As Color
    Dim itemSize As Size
    Dim itemLeft As Integer

    Using restrictionItems As New SFSRestrictionItemsBO

      restrictionItems.FillByParentPrimaryKey(RestrictionPK)

      If restrictionItems.MoveFirst Then

        Do

          ' String.Equals compares ordinally and case-sensitively, so items stored for other
          ' workstations are skipped entirely.
          If restrictionItems.ri_Workstation.Equals(WorkStation) Then

            Select Case restrictionItems.ri_Action
              Case PermissionAction.Blocked
                c = PictureColorBlocked
              Case PermissionAction.Granted
                c = PictureColorGranted
              Case PermissionAction.ReadOnly
                c = PictureColorReadOnly
            End Select

            ' Example: start 480 and end 1020 give a width of 540/1440*265 = 99.375, rounded to
            ' 99. The left edge is 480/1440*265 = 88.33, rounded to 88, plus 20 = 108.
            ' Convert.ToInt32 rounds halves to even.
            itemSize = New Size(Convert.ToInt32((restrictionItems.ri_EndTime - restrictionItems.ri_StartTime) / 1440 * PictureWidth), PictureDayHeight)
            itemLeft = Convert.ToInt32((restrictionItems.ri_StartTime / 1440) * PictureWidth) + PictureLeft

            ' Rows are fixed, from Sunday at y=13 down to Saturday at y=91, whatever the culture.
            ' DrawLabels labels its rows in the same Sunday-first order.
            If restrictionItems.IsSundaySelected Then
              Canvas.FillRectangle(New SolidBrush(c), itemLeft, PictureTop, itemSize.Width, itemSize.Height)
            End If
            If restrictionItems.IsMondaySelected Then
              Canvas.FillRectangle(New SolidBrush(c), itemLeft, (PictureDayHeight * 2), itemSize.Width, itemSize.Height)
            End If
            If restrictionItems.IsTuesdaySelected Then
              Canvas.FillRectangle(New SolidBrush(c), itemLeft, (PictureDayHeight * 3), itemSize.Width, itemSize.Height)
            End If
            If restrictionItems.IsWednesdaySelected Then
              Canvas.FillRectangle(New SolidBrush(c), itemLeft, (PictureDayHeight * 4), itemSize.Width, itemSize.Height)
            End If
            If restrictionItems.IsThursdaySelected Then
              Canvas.FillRectangle(New SolidBrush(c), itemLeft, (PictureDayHeight * 5), itemSize.Width, itemSize.Height)
            End If
            If restrictionItems.IsFridaySelected Then
              Canvas.FillRectangle(New SolidBrush(c), itemLeft, (PictureDayHeight * 6), itemSize.Width, itemSize.Height)
            End If
            If restrictionItems.IsSaturdaySelected Then
              Canvas.FillRectangle(New SolidBrush(c), itemLeft, (PictureDayHeight * 7), itemSize.Width, itemSize.Height)
            End If
          End If

        Loop While restrictionItems.MoveNext

      End If
    End Using

  End Sub

  Public Shared Sub DrawGrid(ByVal Canvas As Graphics)

    ' Eight horizontal lines bound the seven day rows, from y=13 to y=104.
    For i As Integer = 0 To 7
      Dim y As Integer = PictureTop + (i * PictureDayHeight)
      Canvas.DrawLine(Pens.Black, PictureLeft, y, PictureLeft + 264, y)
    Next

    For i As Integer = 0 To 12
      Dim x As Integer = PictureLeft + (i * PictureHourWidth * 2)
      Canvas.DrawLine(Pens.Black, x, PictureTop, x, PictureHeight + PictureDayHeight)
    Next

  End Sub

  Public Shared Sub DrawLabels(ByVal Canvas As Graphics, ByVal FormFont As Font)
    Drawing.DrawLabels(Canvas, FormFont, False)
  End Sub

  ''' <summary>
  ''' Returns each legend entry's left offset relative to PictureLeft. The labels are measured, and
  ''' the width left over is spread as equal padding after each entry.
  ''' </summary>
  Private Shared Function GetLabelLefts(ByVal Canvas As Graphics, ByVal Strings() As String, ByVal FormFont As Font, ByVal DrawDefault As Boolean) As Integer()

    Dim listLefts As New List(Of Integer)
    Dim totLength As Integer
    Dim pad As Integer
    Dim tempSize As Integer
    Dim useWidth As Integer

    Dim listWidths As New List(Of Integer)

    useWidth = PictureWidth

    If DrawDefault Then
      ' Each entry reserves 12 px for its swatch and gap, so 48 covers four labels and 36 covers
      ' three. This matches the +12 in the offset loop and the text offset in DrawLabels.
      useWidth -= 48
    Else
      useWidth -= 36
    End If

    For Each label As String In Strings

      ' Measure string.
      Dim stringSize As SizeF = Canvas.MeasureString(label, FormFont)
      tempSize = Convert.ToInt32(Math.Ceiling(stringSize.Width))

      totLength += tempSize

      listWidths.Add(tempSize)

    Next

    If DrawDefault Then
      ' Example: three labels 50, 45 and 60 px wide leave 229-155 = 74, so pad = 24.67, rounded to
      ' 25. The offsets then become 0, 87 and 169. When the labels are too long, pad goes negative
      ' and the entries overlap.
      pad = Convert.ToInt32((useWidth - totLength) / 4)
    Else
      pad = Convert.ToInt32((useWidth - totLength) / 3)
    End If

    totLength = 0

    For Each w As Integer In listWidths

      listLefts.Add(totLength)
      totLength += w + 12 + pad

    Next

    Return listLefts.ToArray

  End Function

  ''' <summary>
  ''' Draws the color labels.
  ''' </summary>
  Public Shared Sub DrawLabels(ByVal Canvas As Graphics, ByVal FormFont As Font, ByVal DrawDefault As Boolean)

    ' Create the font.
    Dim absFont As New Font(FormFont.FontFamily, 10)

    Dim label As String
    Dim yHour As Integer = 1
    ' 265 \ 2 = 132, which is six 22-px columns, so the second set of hour labels starts at the
    ' noon grid line.
    Dim pictHourFwd As Integer = PictureWidth \ 2
    Dim textLeft As Integer
    Dim labelPad As Integer = 1
    Const dayX As Integer = -2
    Dim legendY As Integer = 4
    Dim labelLefts() As Integer
    Dim boxX As Integer
    Dim blocked As String = ZennoRia.UI.Localization.RetrieveTextValue("SFSTText - Blocked")
    Dim granted As String = ZennoRia.UI.Localization.RetrieveTextValue("SFSTText - Granted")
    Dim [readOnly] As String = ZennoRia.UI.Localization.RetrieveTextValue("SFSTText - Read Only")
    Dim [default] As String = ZennoRia.UI.Localization.RetrieveTextValue("SFSTText - Default")

    If DrawDefault Then
      labelLefts = GetLabelLefts(Canvas, New String() {granted, blocked, [readOnly], [default]}, FormFont, True)
    Else
      labelLefts = GetLabelLefts(Canvas, New String() {granted, blocked, [readOnly]}, FormFont, False)
    End If

    ' Manually set the label depending on the iteration.
    Canvas.SmoothingMode = SmoothingMode.HighQuality
    Canvas.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

    ' This produces 12, 2, 4, 6, 8 and 10, each written twice: once for the first half of the day
    ' and once shifted by 132 px for the second half.
    For i As Integer = 0 To 5
      ' Set label text based on iteration.
      If i = 0 Then
        label = "12"
      Else
        label = (2 * i).ToString
      End If
      ' Subtracting half the text width centers each number on its grid line, which sits 22*i px
      ' from PictureLeft.
      textLeft = Convert.ToInt32(Math.Floor(Canvas.MeasureString(label, absFont).Width / 2))

      ' Draw label.
      Canvas.DrawString(label, absFont, Brushes.Black, PictureLeft - textLeft + (22 * i), yHour)
      Canvas.DrawString(label, absFont, Brushes.Black, PictureLeft + pictHourFwd - textLeft + (22 * i), yHour)

    Next

    ' Draw the day labels
    For i As Integer = 0 To 6

      ' The index passed in is row i's place in the culture's week. GetShortDowString maps it back
      ' to DayOfWeek i, so row 0 is always Sunday. For example, with a Monday-first culture, row 0
      ' gives (0-1+7) Mod 7 = 6, which is Sunday.
      label = GetShortDowString((i - System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek + 7) Mod 7)

      ' Each label sits 1 px below the top of its 13-px row, in the margin to the left of the
      ' grid.
      Canvas.DrawString(label, absFont, Brushes.Black, dayX, PictureTop + labelPad + (i * 13))
    Next

    ' Legend swatches sit 4 px below the grid bottom, at y=108. Each swatch is 10x10, its outline
    ' covers 11 px, and the text starts 12 px to the right, matching the space GetLabelLefts
    ' reserves.
    boxX = PictureLeft + labelLefts(0)
    Canvas.FillRectangle(New SolidBrush(PictureColorGranted), boxX, PictureHeight + PictureDayHeight + legendY, PictureHourWidth - 1, PictureHourWidth - 1)
    Canvas.DrawRectangle(Pens.Black, boxX, PictureHeight + PictureDayHeight + legendY, PictureHourWidth - 1, PictureHourWidth - 1)
    Canvas.DrawString(granted, absFont, Brushes.Black, boxX + PictureHourWidth + 1, PictureHeight + PictureDayHeight + legendY - 1)

    boxX = PictureLeft + labelLefts(1)
    Canvas.FillRectangle(New SolidBrush(PictureColorBlocked), boxX, PictureHeight + PictureDayHeight + legendY, PictureHourWidth - 1, PictureHourWidth - 1)
    Canvas.DrawRectangle(Pens.Black, boxX, PictureHeight + PictureDayHeight + legendY, PictureHourWidth - 1, PictureHourWidth - 1)
    Canvas.DrawString(blocked, absFont, Brushes.Black, boxX + PictureHourWidth + 1, PictureHeight + PictureDayHeight + legendY - 1)

    boxX = PictureLeft + labelLefts(2)
    Canvas.FillRectangle(New SolidBrush(PictureColorReadOnly), boxX, PictureHeight + PictureDayHeight + legendY, PictureHourWidth - 1, PictureHourWidth - 1)
    Canvas.DrawRectangle(Pens.Black, boxX, PictureHeight + PictureDayHeight + legendY, PictureHourWidth - 1, PictureHourWidth - 1)
    Canvas.DrawString([readOnly], absFont, Brushes.Black, boxX + PictureHourWidth + 1, PictureHeight + PictureDayHeight + legendY - 1)

    If DrawDefault Then
      boxX = PictureLeft + labelLefts(3)
      Canvas.FillRectangle(New SolidBrush(PictureColorDefault), boxX, PictureHeight + PictureDayHeight + legendY, PictureHourWidth - 1, PictureHourWidth - 1)
      Canvas.DrawRectangle(Pens.Black, boxX, PictureHeight + PictureDayHeight + legendY, PictureHourWidth - 1, PictureHourWidth - 1)
      Canvas.DrawString([default], absFont, Brushes.Black, boxX + PictureHourWidth + 1, PictureHeight + PictureDayHeight + legendY - 1)
    End If

  End Sub

  ''' <summary>
  ''' Each weekday variable below holds (that day - FirstDayOfWeek + 7) Mod 7, its place in the
  ''' culture's week.
  ''' </summary>
  Public Shared Function GetShortDowString(ByVal Day As Integer) As String

    Dim label As String = String.Empty
    Dim sunday, monday, tuesday, wednesday, thursday, friday, saturday As Integer

    Dim dtFormat As System.Globalization.DateTimeFormatInfo = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat

    ' Get first day of the week.
    Select Case dtFormat.FirstDayOfWeek
      Case DayOfWeek.Sunday
        sunday = 0
        monday = 1
        tuesday = 2
        wednesday = 3
        thursday = 4
        friday = 5
        saturday = 6
      Case DayOfWeek.Monday
        sunday = 6
        monday = 0
        tuesday = 1
        wednesday = 2
        thursday = 3
        friday = 4
        saturday = 5
      Case DayOfWeek.Tuesday
        sunday = 5
        monday = 6
        tuesday = 0
        wednesday = 1
        thursday = 2
        friday = 3
        saturday = 4
      Case DayOfWeek.Wednesday
        sunday = 4
        monday = 5
        tuesday = 6
        wednesday = 0
        thursday = 1
        friday = 2
        saturday = 3
      Case DayOfWeek.Thursday
        sunday = 3
        monday = 4
        tuesday = 5
        wednesday = 6
        thursday = 0
        friday = 1
        saturday = 2
      Case DayOfWeek.Friday
        sunday = 2
        monday = 3
        tuesday = 4
        wednesday = 5
        thursday = 6
        friday = 0
        saturday = 1
      Case DayOfWeek.Saturday
        sunday = 1
        monday = 2
        tuesday = 3
        wednesday = 4
        thursday = 5
        friday = 6
        saturday = 0
    End Select

    ' Day is the day's place (0 to 6) in the culture's week, 0 being its first weekday. With a
    ' Monday-first culture, 6 gives Sunday. Any other value returns an empty string.
    Select Case Day
      ' The Case values are variables and are tested in order. All seven are distinct, so each Day
      ' from 0 to 6 matches exactly one of them.
      Case sunday
        label = (CType(dtFormat, System.Globalization.DateTimeFormatInfo)).GetShortestDayName(DayOfWeek.Sunday)
      Case monday
        label = (CType(dtFormat, System.Globalization.DateTimeFormatInfo)).GetShortestDayName(DayOfWeek.Monday)
      Case tuesday
        label = (CType(dtFormat, System.Globalization.DateTimeFormatInfo)).GetShortestDayName(DayOfWeek.Tuesday)
      Case wednesday
        label = (CType(dtFormat, System.Globalization.DateTimeFormatInfo)).GetShortestDayName(DayOfWeek.Wednesday)
      Case thursday
        label = (CType(dtFormat, System.Globalization.DateTimeFormatInfo)).GetShortestDayName(DayOfWeek.Thursday)
      Case friday
        label = (CType(dtFormat, System.Globalization.DateTimeFormatInfo)).GetShortestDayName(DayOfWeek.Friday)
      Case saturday
        label = (CType(dtFormat, System.Globalization.DateTimeFormatInfo)).GetShortestDayName(DayOfWeek.Saturday)
    End Select

    dtFormat = Nothing

    Return label

  End Function

  ''' <summary>
  ''' Used to center the image on the picture box.
  ''' </summary>
  Public Shared Sub SetImageOnPictureBox(ByVal Box As PictureBox, ByVal Img As Image)

    ' Builds a new bitmap the size of the box and draws Img centered on a transparent background.
    ' The bitmap is then assigned to Box.Image, which keeps using it.
    Dim bm As New Bitmap(Box.Width, Box.Height)
    Using g As Graphics = Graphics.FromImage(bm)
      ' Example: a 300x150 box and a 285x120 image give p = (7,15), because 7.5 truncates to 7. An
      ' image larger than the box gets a negative offset and is cropped evenly on both sides.
      Dim p As New Point(Convert.ToInt32(Math.Truncate((Box.Width - Img.Width) / 2)), Convert.ToInt32(Math.Truncate((Box.Height - Img.Height) / 2)))

      g.Clear(color.Transparent)
      g.DrawImage(Img, p)
    End Using
    Box.Image = bm

  End Sub

#End Region

End Class
