''' <summary>
''' Edits a restriction set: its name, description and items, each item through RestrictionItemEditor. The
''' changes stay in the form until Save, which stores the set and then its items; Cancel drops them. In copy mode
''' it makes a new set with copies of the source set's items. Restrictions holds the set after OK.
''' </summary>
Public Class RestrictionEditor

    Private ReadOnly _RestrictionPK As Integer

#Region " Constructors "
    ''' <param name="RestrictionPK">The set to edit, or -1 for a new one.</param>
    Public Sub New(ByVal ProjectPK As Integer, ByVal RestrictionPK As Integer)
        Me.New(ProjectPK, RestrictionPK, False)
    End Sub

    ''' <param name="IsCopy">True for a new set with copies of the items of set RestrictionPK.</param>
    Public Sub New(ByVal ProjectPK As Integer, ByVal RestrictionPK As Integer, ByVal IsCopy As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _RestrictionPK = RestrictionPK

        If IsCopy Then
            ' As a role copy does: the project and the items come from the source, the name and the
            ' description are left for the user to enter.
            Using source As New BusinessObjects.SFSRestrictionsBO
                source.FillByPrimaryKey(RestrictionPK)
                Restrictions.Add()
                Restrictions.rs_sproj_pk = source.rs_sproj_pk
            End Using
            Using sourceItems As New BusinessObjects.SFSRestrictionItemsBO
                sourceItems.FillByParentPrimaryKey(RestrictionPK)
                For Each item As BusinessObjects.SFSRestrictionItemsBO In sourceItems.GetEnumerable()
                    RestrictionItems.NewRow()
                    RestrictionItems.ri_Action = item.ri_Action
                    RestrictionItems.ri_DaysOfWeek = item.ri_DaysOfWeek
                    RestrictionItems.ri_StartTime = item.ri_StartTime
                    RestrictionItems.ri_EndTime = item.ri_EndTime
                    RestrictionItems.ri_Workstation = item.ri_Workstation
                Next
            End Using
        ElseIf RestrictionPK < 1 Then
            Restrictions.Add()
            Restrictions.rs_sproj_pk = ProjectPK
        Else
            Restrictions.FillByPrimaryKey(RestrictionPK)
            RestrictionItems.FillByParentPrimaryKey(RestrictionPK)
            Restrictions.Edit()
        End If
    End Sub
#End Region

#Region " Form Events "

    ''' <summary>Lists the items, each with its key in the Tag, and enables Edit and Delete for a selected one.</summary>
    Private Sub LoadItems()
        lvItems.Items.Clear()
        For Each item As BusinessObjects.SFSRestrictionItemsBO In RestrictionItems.GetEnumerable()
            Dim days As New List(Of String)
            For Each d As DayOfWeek In [Enum].GetValues(GetType(DayOfWeek))
                If (item.ri_DaysOfWeek And (1 << d)) <> 0 Then days.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetAbbreviatedDayName(d))
            Next
            lvItems.Items.Add(New ListViewItem(New String() {String.Join(" ", days), TimeText(item.ri_StartTime), TimeText(item.ri_EndTime), item.ri_Workstation, Tools.Common.GetEnumDisplayValue(item.ri_Action)}) With {.Tag = item.ri_pk})
        Next
        lvItems_SelectedIndexChanged(lvItems, EventArgs.Empty)
    End Sub

    ''' <summary>Minutes after midnight as hh:mm; the end of the day is 24:00.</summary>
    Private Shared Function TimeText(ByVal Minutes As Integer) As String
        Return (Minutes \ 60).ToString("00") & ":" & (Minutes Mod 60).ToString("00")
    End Function

    ''' <summary>
    ''' Opens the current item in RestrictionItemEditor, on a copy of all the items so that its overlap rule
    ''' sees the others. OK takes the edited values back into the item; Cancel drops an item that was new.
    ''' </summary>
    Private Sub EditItem(ByVal IsNew As Boolean)
        Using frmItem As New RestrictionItemEditor
            frmItem.RestrictionItems.CopyDataFrom(RestrictionItems, Business.BusinessCloneDataType.AppendDataToTableFromCompleteTable)
            frmItem.RestrictionItems.SeekToPrimaryKey(RestrictionItems.ri_pk)
            If frmItem.ShowDialog(Me) = DialogResult.OK Then
                RestrictionItems.CurrentRow.ItemArray = frmItem.RestrictionItems.CurrentRow.ItemArray
            ElseIf IsNew Then
                RestrictionItems.DeleteCurrentRow()
            End If
        End Using
        LoadItems()
    End Sub

    ''' <summary>Makes the item selected in the list the current one; False when none is selected.</summary>
    Private Function SeekSelectedItem() As Boolean
        Return lvItems.SelectedItems.Count = 1 AndAlso RestrictionItems.SeekToPrimaryKey(lvItems.SelectedItems(0).Tag)
    End Function

    ''' <summary>
    ''' The weekly picture of the chosen workstation. Drawing reads the items from the database, so it shows the
    ''' set as it was saved (for a copy, the source set; for a new set, no items).
    ''' </summary>
    Private Sub PopulateContextImage()
        Dim image As New Bitmap(289, 124)
        Using g As Graphics = Graphics.FromImage(image)
            Drawing.DrawInitialImage(g, True)
            Drawing.DrawContext(g, cboWorkstation.Text, _RestrictionPK)
            Drawing.DrawGrid(g)
            Drawing.DrawLabels(g, Font, True)
        End Using
        Drawing.SetImageOnPictureBox(picContext, image)
    End Sub

    Private Sub RestrictionEditor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        LoadItems()
        ' The workstations the items name, and "*", sorted: the first one is shown.
        Dim workstations As New List(Of String) From {"*"}
        For Each item As BusinessObjects.SFSRestrictionItemsBO In RestrictionItems.GetEnumerable()
            If Not workstations.Contains(item.ri_Workstation) Then workstations.Add(item.ri_Workstation)
        Next
        workstations.Sort()
        cboWorkstation.Items.AddRange(workstations.ToArray())
        cboWorkstation.SelectedIndex = 0
    End Sub

    Private Sub cboWorkstation_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboWorkstation.SelectedIndexChanged
        PopulateContextImage()
    End Sub

    Private Sub lvItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvItems.SelectedIndexChanged
        cmdEditItem.Enabled = lvItems.SelectedItems.Count = 1
        cmdDeleteItem.Enabled = cmdEditItem.Enabled
    End Sub

    Private Sub cmdAddItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddItem.Click
        ' The new item takes the set's key (a temporary one for a set not saved yet) and the defaults.
        RestrictionItems.NewRow()
        EditItem(True)
    End Sub

    Private Sub cmdEditItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditItem.Click, lvItems.DoubleClick
        If SeekSelectedItem() Then EditItem(False)
    End Sub

    Private Sub cmdDeleteItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDeleteItem.Click
        If SeekSelectedItem() Then
            RestrictionItems.DeleteCurrentRow()
            LoadItems()
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        ' Save stores the set, then its items with the set's new key; a broken rule keeps the dialog open.
        If Save() = Data.SaveUndoResult.Success Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Undo()
        DialogResult = DialogResult.Cancel
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        MyBase.OnHelpRequested(hevent)
        SecurityBasics.RequestSecurityHelp(Me, SecurityHelpTopics.Restrictions)
    End Sub

#End Region

End Class
