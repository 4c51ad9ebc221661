''' <summary>Restriction sets added, edited and copied in RestrictionEditor as SecurityDialog opens it, their
''' items in RestrictionItemEditor, both driven through their own controls; the weekly picture Drawing paints; a set in
''' force for a signed-in user. On a database of their own.</summary>
<Collection(TestDatabase.Collection)>
Public Class RestrictionTests
    Implements IDisposable

    Private ReadOnly _Db As New TestDatabase()
    Private Const Weekdays As DaysOfWeek = DaysOfWeek.Monday Or DaysOfWeek.Tuesday Or DaysOfWeek.Wednesday Or DaysOfWeek.Thursday Or DaysOfWeek.Friday

    Public Sub Dispose() Implements IDisposable.Dispose
        _Db.Dispose()
    End Sub

    ''' <summary>Opens the set editor as SecurityDialog does (RestrictionPK -1 for a new set) and lets Work use it; a
    ''' dialog Work leaves open is closed (Cancel).</summary>
    Private Shared Function ShowEditor(ByVal RestrictionPK As Integer, ByVal IsCopy As Boolean, ByVal Work As Action(Of RestrictionEditor)) As DialogResult
        Dim result As DialogResult
        Using editor As New RestrictionEditor(0, RestrictionPK, IsCopy)
            DialogCloser.Answer(Of RestrictionEditor)(Sub() result = editor.ShowDialog(),
                Sub(form)
                    Work(form)
                    If form.DialogResult = DialogResult.None Then form.Close()
                End Sub)
        End Using
        Return result
    End Function

    ''' <summary>Sets the item editor's days, start and end (hh:mm), workstation and action.</summary>
    Private Shared Sub FillItem(ByVal Item As RestrictionItemEditor, ByVal Days As DaysOfWeek, ByVal Start As String, ByVal [End] As String, ByVal Workstation As String, Optional ByVal Action As PermissionAction = PermissionAction.Blocked)
        For Each day As DayOfWeek In [Enum].GetValues(GetType(DayOfWeek))
            DialogCloser.Find(Of CheckBox)(Item, "ck" & day.ToString().Substring(0, 3)).Checked = (Days And (1 << day)) <> 0
        Next
        Dim startTime As TimeSpan = TimeSpan.Parse(Start)
        Dim endTime As TimeSpan = TimeSpan.Parse([End])
        DialogCloser.Find(Of NumericUpDown)(Item, "nudStartHours").Value = startTime.Hours
        DialogCloser.Find(Of NumericUpDown)(Item, "nudStartMinutes").Value = startTime.Minutes
        DialogCloser.Find(Of NumericUpDown)(Item, "nudEndHours").Value = endTime.Hours
        DialogCloser.Find(Of NumericUpDown)(Item, "nudEndMinutes").Value = endTime.Minutes
        DialogCloser.Enter(Item, "txtWorkstation", Workstation)
        DialogCloser.Find(Of ComboBox)(Item, "cboAction").SelectedValue = CInt(Action)
    End Sub

    ''' <summary>Opens the item editor with the set editor's button (Add, or Edit on list row Row), lets Work fill it
    ''' and clicks its OK. Returns the error marks of a refused item ("" when it closed with OK); that one is cancelled.</summary>
    Private Shared Function AnswerItem(ByVal Editor As RestrictionEditor, ByVal Row As Integer, ByVal Work As Action(Of RestrictionItemEditor)) As String
        Dim marks As String = String.Empty
        If Row >= 0 Then DialogCloser.Find(Of ListView)(Editor, "lvItems").Items(Row).Selected = True
        DialogCloser.Answer(Of RestrictionItemEditor)(Sub() DialogCloser.Click(Editor, If(Row < 0, "cmdAddItem", "cmdEditItem")),
            Sub(item)
                Work(item)
                DialogCloser.Click(item, "cmdSave")
                If item.DialogResult = DialogResult.OK Then Return
                marks = String.Join("|", From name In {"grpDOW", "nudStartMinutes", "txtWorkstation"} Select DialogCloser.ErrorText(item, name))
                DialogCloser.Click(item, "cmdCancel")
            End Sub)
        Return marks
    End Function

    Private Shared Function AddItem(ByVal Editor As RestrictionEditor, ByVal Days As DaysOfWeek, ByVal Start As String, ByVal [End] As String, ByVal Workstation As String, Optional ByVal Action As PermissionAction = PermissionAction.Blocked) As String
        Return AnswerItem(Editor, -1, Sub(item) FillItem(item, Days, Start, [End], Workstation, Action))
    End Function

    ''' <summary>The list's rows as the set editor shows them: days, start, end, workstation, action.</summary>
    Private Shared Function Listed(ByVal Editor As RestrictionEditor) As String()
        Return (From row As ListViewItem In DialogCloser.Find(Of ListView)(Editor, "lvItems").Items
                Select String.Join(" ", From cell As ListViewItem.ListViewSubItem In row.SubItems Select cell.Text)).ToArray()
    End Function

    Private Shared Function Title(ByVal Item As RestrictionItemEditor) As String
        Return DialogCloser.Find(Of VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader)(Item, "GradientFormHeader1").Title
    End Function

    ''' <summary>The stored items of a set, "days start-end workstation action" each, in the order they were added.</summary>
    Private Function Stored(ByVal RestrictionPK As Integer) As String
        Return CStr(_Db.Execute("SELECT group_concat(ri_DaysOfWeek || ' ' || ri_StartTime || '-' || ri_EndTime || ' ' || ri_Workstation || ' ' || ri_Action, '; ') " &
                                "FROM (SELECT * FROM SFSRestrictionItems WHERE ri_rs_pk = @p0 ORDER BY ri_pk)", RestrictionPK))
    End Function

    Private Function KeyOf(ByVal Name As String) As Integer
        Return CInt(_Db.Execute("SELECT rs_pk FROM SFSRestrictions WHERE rs_Name = @p0", Name))
    End Function

    ''' <summary>Adds a set in the editor: a name, the items AddItems adds, Save. Returns its key.</summary>
    Private Function NewSet(ByVal Name As String, ByVal AddItems As Action(Of RestrictionEditor)) As Integer
        Assert.Equal(DialogResult.OK, ShowEditor(-1, False, Sub(form)
                                                                DialogCloser.Enter(form, "txtName", Name)
                                                                AddItems(form)
                                                                DialogCloser.Click(form, "cmdSave")
                                                            End Sub))
        Return KeyOf(Name)
    End Function

    ' A new set gets a name, a description and two items: the defaults (Monday to Friday, 08:00-17:00, blocked)
    ' with an empty workstation, kept as "*", and Saturday from 09:00 to midnight on the wildcard workstation "LAB-*", granted.
    ' The list shows both; Save stores the set and its items under its new key.
    <Fact>
    Public Sub AddedSetIsStoredWithItsItems()
        Dim shown As String() = Nothing
        Dim titleShown As String = Nothing
        Dim marks As String = Nothing
        Dim pk As Integer = NewSet("Office hours", Sub(editor)
                                                       DialogCloser.Enter(editor, "txtDescription", "Weekdays only")
                                                       marks = AnswerItem(editor, -1, Sub(item) titleShown = Title(item))
                                                       marks &= AddItem(editor, DaysOfWeek.Saturday, "09:00", "00:00", "LAB-*", PermissionAction.Granted)
                                                       shown = Listed(editor)
                                                   End Sub)
        Assert.Equal("Add New Restriction Item", titleShown)
        Assert.Equal("", marks)
        Assert.Equal({"Mon Tue Wed Thu Fri 08:00 17:00 * Blocked", "Sat 09:00 24:00 LAB-* Granted"}, shown)
        Assert.Equal("Office hours|Weekdays only|0", _Db.Execute("SELECT rs_Name || '|' || rs_Description || '|' || rs_sproj_pk FROM SFSRestrictions WHERE rs_pk = @p0", pk))
        Assert.Equal("62 480-1020 * 0; 64 540-1440 LAB-* 2", Stored(pk))
    End Sub

    ' The stored set opens with its name and items; a read-only item that ends at midnight reopens showing 00:00
    ' and its action, and gets another workstation; another item is deleted; the set is renamed. Save stores all of it.
    <Fact>
    Public Sub EditedSetStoresItsChanges()
        Dim pk As Integer = NewSet("Late shift", Sub(editor)
                                                     AddItem(editor, Weekdays, "18:00", "00:00", "*", PermissionAction.ReadOnly)
                                                     AddItem(editor, DaysOfWeek.Sunday, "08:00", "12:00", "*")
                                                 End Sub)
        Dim endShown As Decimal = -1
        Dim nameShown As String = Nothing
        Dim titleShown As String = Nothing
        Assert.Equal(DialogResult.OK, ShowEditor(pk, False, Sub(form)
            nameShown = DialogCloser.Find(Of TextBox)(form, "txtName").Text
            AnswerItem(form, 0, Sub(item)
                                    endShown = DialogCloser.Find(Of NumericUpDown)(item, "nudEndHours").Value
                                    titleShown = Title(item)
                                    DialogCloser.Enter(item, "txtWorkstation", "PC-?")
                                End Sub)
            DialogCloser.Find(Of ListView)(form, "lvItems").Items(1).Selected = True
            DialogCloser.Click(form, "cmdDeleteItem")
            DialogCloser.Enter(form, "txtName", "Evenings")
            DialogCloser.Click(form, "cmdSave")
        End Sub))
        Assert.Equal("Late shift", nameShown)
        Assert.Equal(0, endShown)
        Assert.Equal("Edit Restriction Item", titleShown)
        Assert.Equal(pk, KeyOf("Evenings"))
        Assert.Equal("62 1080-1440 PC-? 1", Stored(pk))
    End Sub

    ' A copy opens with the source's items and no name; saved under a name of its own it is a new set with
    ' copies of the items, and the source keeps its own.
    <Fact>
    Public Sub CopiedSetIsANewSetWithCopiesOfTheItems()
        Dim source As Integer = NewSet("Office hours", Sub(editor)
                                                           AddItem(editor, Weekdays, "08:00", "17:00", "*")
                                                           AddItem(editor, DaysOfWeek.Saturday, "09:00", "12:00", "LAB-*")
                                                       End Sub)
        Dim nameShown As String = Nothing
        Dim shown As String() = Nothing
        Assert.Equal(DialogResult.OK, ShowEditor(source, True, Sub(form)
            nameShown = DialogCloser.Find(Of TextBox)(form, "txtName").Text
            shown = Listed(form)
            DialogCloser.Enter(form, "txtName", "Office hours (lab)")
            DialogCloser.Click(form, "cmdSave")
        End Sub))
        Dim copy As Integer = KeyOf("Office hours (lab)")
        Assert.Equal("", nameShown)
        Assert.Equal(2, shown.Length)
        Assert.NotEqual(source, copy)
        Assert.Equal("62 480-1020 * 0; 64 540-720 LAB-* 0", Stored(source))
        Assert.Equal(Stored(source), Stored(copy))
        Assert.Equal(4L, _Db.Execute("SELECT COUNT(*) FROM SFSRestrictionItems"))
    End Sub

    ' Cancel in the item editor drops a new item from the list; Cancel in the set editor stores nothing.
    <Fact>
    Public Sub CancelStoresNothing()
        Dim rows As Integer = -1
        Assert.Equal(DialogResult.Cancel, ShowEditor(-1, False, Sub(form)
            DialogCloser.Enter(form, "txtName", "Never saved")
            AddItem(form, Weekdays, "08:00", "17:00", "*")
            DialogCloser.Answer(Of RestrictionItemEditor)(Sub() DialogCloser.Click(form, "cmdAddItem"), Sub(item) DialogCloser.Click(item, "cmdCancel"))
            rows = Listed(form).Length
            DialogCloser.Click(form, "cmdCancel")
        End Sub))
        Assert.Equal(1, rows)
        Assert.Equal(0L, _Db.Execute("SELECT (SELECT COUNT(*) FROM SFSRestrictions) + (SELECT COUNT(*) FROM SFSRestrictionItems)"))
    End Sub

    ' The item editor refuses, each with its text at its control, and stays open: times that overlap (or touch) another
    ' item of the set for the same workstation on a shared day (names compared without case), an end not after the
    ' start, no day, and a workstation name outside the pattern. The same times on another workstation or day pass.
    <Fact>
    Public Sub ItemEditorRefusesBadItemsWithTheirTexts()
        Dim marked = Function(Field As String, Key As String) "ri_" & Field & ": " & LoginTests.Text(Key)
        Dim marks As New List(Of String)
        Dim rows As Integer
        ShowEditor(-1, False, Sub(form)
            marks.Add(AddItem(form, Weekdays, "08:00", "12:00", "PC-1"))
            marks.Add(AddItem(form, DaysOfWeek.Friday, "12:00", "13:00", "pc-1"))
            marks.Add(AddItem(form, DaysOfWeek.Monday, "07:00", "18:00", "PC-1"))
            marks.Add(AddItem(form, DaysOfWeek.Sunday, "10:00", "09:30", "PC-1"))
            marks.Add(AddItem(form, 0, "13:00", "14:00", "PC-1"))
            marks.Add(AddItem(form, DaysOfWeek.Sunday, "13:00", "14:00", "PC 1"))
            marks.Add(AddItem(form, Weekdays, "08:00", "12:00", "PC-2"))
            marks.Add(AddItem(form, DaysOfWeek.Saturday, "08:00", "12:00", "PC-1"))
            rows = Listed(form).Length
        End Sub)
        Dim overlaps As String = "|" & marked("StartTime", "SFST_TimeRangeOverlaps") & "|"
        Assert.Equal({"", overlaps, overlaps, "|" & marked("StartTime", "SFST_TimeEndBeforeStart") & "|", marked("DaysOfWeek", "SFST_DowRequired") & "||",
                      "||" & marked("Workstation", "SFST_WorkstationNameInvalid"), "", ""}, marks)
        Assert.Equal(3, rows)
    End Sub

    ' Save refuses a set without a name and one whose name another set has (in any project): the alert lists the
    ' rule, the name box is marked, the dialog stays open.
    <Fact>
    Public Sub SetWithoutNameOrWithATakenNameIsRefused()
        NewSet("Office hours", Sub(editor) AddItem(editor, Weekdays, "08:00", "17:00", "*"))
        _Db.Execute("UPDATE SFSRestrictions SET rs_sproj_pk = 7")
        Dim alerts As New List(Of String)
        Dim marks As New List(Of String)
        Assert.Equal(DialogResult.Cancel, ShowEditor(-1, False, Sub(form)
            For Each name As String In {"", "OFFICE HOURS"}
                DialogCloser.Enter(form, "txtName", name)
                alerts.Add(DialogCloser.AnswerMessage(Sub() DialogCloser.Click(form, "cmdSave"), "cmdOK"))
                marks.Add(DialogCloser.ErrorText(form, "txtName"))
            Next
        End Sub))
        Dim required As String = "rs_Name: " & LoginTests.Text("SFSTText - ErrorProviderRequiredFieldDescKey")
        Dim taken As String = "rs_Name: " & LoginTests.Text("SFST_DuplicateEntry")
        Assert.Equal({required, taken}, marks)
        Assert.EndsWith(required, alerts(0))
        Assert.EndsWith(taken, alerts(1))
        Assert.Equal(1L, _Db.Execute("SELECT COUNT(*) FROM SFSRestrictions"))
    End Sub

    ' The picture: the editor paints the stored items of the chosen workstation in their action's colour on
    ' their day rows (Sunday first) across the 24 hours; other workstations' items are not painted.
    <Fact>
    Public Sub WeeklyPictureShowsTheChosenWorkstationsItems()
        Dim pk As Integer = NewSet("Mornings", Sub(editor)
                                                   AddItem(editor, DaysOfWeek.Monday, "00:00", "12:00", "*")
                                                   AddItem(editor, DaysOfWeek.Tuesday, "00:00", "12:00", "LAB-*")
                                               End Sub)
        Dim blocked As Integer = System.Drawing.Color.FromArgb(192, 0, 0).ToArgb()
        Dim pixels As New List(Of Boolean)
        ShowEditor(pk, False, Sub(form)
            For Each workstation As String In {"*", "LAB-*"}
                DialogCloser.Find(Of ComboBox)(form, "cboWorkstation").SelectedItem = workstation
                Dim picture As System.Drawing.Bitmap = DirectCast(DialogCloser.Find(Of PictureBox)(form, "picContext").Image, System.Drawing.Bitmap)
                ' The 289-pixel picture is centred in the 296-pixel box; the morning is x 20 to 152, row n at 13 n.
                pixels.Add(picture.GetPixel(3 + 80, 13 * 2 + 6).ToArgb() = blocked)
                pixels.Add(picture.GetPixel(3 + 80, 13 * 3 + 6).ToArgb() = blocked)
                pixels.Add(picture.GetPixel(3 + 200, 13 * 2 + 6).ToArgb() = blocked)
            Next
        End Sub)
        Assert.Equal({True, False, False, False, True, False}, pixels)
    End Sub

    ' Drawing's grid ends at the right edge of the 24 hours, and its day labels follow its rows (Sunday first) whatever
    ' day the culture starts its week with.
    <Fact>
    Public Sub GridStopsAtMidnightAndDayLabelsFollowTheRows()
        Dim draw = Function() As System.Drawing.Bitmap
                       Dim picture As New System.Drawing.Bitmap(330, 124)
                       Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(picture)
                           Drawing.DrawInitialImage(g, True)
                           Drawing.DrawGrid(g)
                           Drawing.DrawLabels(g, System.Drawing.SystemFonts.DefaultFont, True)
                       End Using
                       Return picture
                   End Function
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim mondayFirst As Globalization.CultureInfo = CType(Globalization.CultureInfo.InvariantCulture.Clone(), Globalization.CultureInfo)
        mondayFirst.DateTimeFormat.FirstDayOfWeek = DayOfWeek.Monday
        Dim sundayFirst, shifted As System.Drawing.Bitmap
        Try
            Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
            sundayFirst = draw()
            Threading.Thread.CurrentThread.CurrentCulture = mondayFirst
            shifted = draw()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal(System.Drawing.Color.Black.ToArgb(), sundayFirst.GetPixel(284, 50).ToArgb())
        Assert.NotEqual(System.Drawing.Color.Black.ToArgb(), sundayFirst.GetPixel(306, 50).ToArgb())
        Assert.True(Enumerable.Range(0, 20).All(Function(x) Enumerable.Range(0, 124).All(Function(y) sundayFirst.GetPixel(x, y) = shifted.GetPixel(x, y))))
    End Sub

    ' A role permission granted with a set is blocked for a user who signs in inside the set's window (today, all day,
    ' any workstation) and granted once the set is edited so that today is outside it.
    <Fact>
    Public Sub RolePermissionIsBlockedInsideTheSetsWindowAndGrantedOutside()
        Dim today As DaysOfWeek = CType(1 << Date.Now.DayOfWeek, DaysOfWeek)
        Dim pk As Integer = NewSet("Closed today", Sub(editor) AddItem(editor, today, "00:00", "00:00", "*"))
        _Db.Execute("INSERT INTO SFSPermissions (pm_Key) VALUES ('Post')")
        _Db.Execute("INSERT INTO SFSRoles (rl_Role) VALUES ('Clerks')")
        _Db.Execute("INSERT INTO SFSRolesXPermissions (rp_rl_pk, rp_pm_pk, rp_Action, rp_Restriction) VALUES (1, 1, 2, @p0)", pk)
        Dim jack As BusinessObjects.SFSUsersBO = UserTests.SaveNewUser("jack", "Kx9#mPq2")
        _Db.Execute("INSERT INTO SFSUsersXRoles (ur_us_pk, ur_rl_pk) VALUES (@p0, 1)", jack.us_pk)
        Dim post = Function() As PermissionAction
                       Assert.Equal(Login.LoginResult.Success, Login.SetLoggedInUser("jack", "Kx9#mPq2", ""))
                       Return SecurityBasics.CurrentUser.GetPermission("Post").Action
                   End Function
        Assert.Equal(PermissionAction.Blocked, post())

        Assert.Equal(DialogResult.OK, ShowEditor(pk, False, Sub(form)
            AnswerItem(form, 0, Sub(item) FillItem(item, CType(127 - today, DaysOfWeek), "00:00", "00:00", "*"))
            DialogCloser.Click(form, "cmdSave")
        End Sub))
        Assert.Equal(PermissionAction.Granted, post())
    End Sub

End Class
