' A dialog for editing one restriction item: which days it applies to, a start and end time, a
' workstation and an action. On load it copies the item's values into the controls and picks an
' "add" or "edit" title from the row state. Save writes the controls back into the item, validates
' it, and either marks the failing controls or closes with OK. The values are written before
' validation, so the item keeps the edits even when the rules fail.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI

Public Class RestrictionItemEditor

#Region " Constructors "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call
    End Sub
#End Region

#Region " Form Events "

    Private Sub PopulateProperties()
        ckSun.Checked = RestrictionItems.IsSundaySelected
        ckMon.Checked = RestrictionItems.IsMondaySelected
        ckTue.Checked = RestrictionItems.IsTuesdaySelected
        ckWed.Checked = RestrictionItems.IsWednesdaySelected
        ckThu.Checked = RestrictionItems.IsThursdaySelected
        ckFri.Checked = RestrictionItems.IsFridaySelected
        ckSat.Checked = RestrictionItems.IsSaturdaySelected

        nudStartHours.Value = RestrictionItems.StartHour
        nudStartMinutes.Value = RestrictionItems.StartMinutes
        ' A stored end hour of 24 shows as 0, which undoes the midnight mapping in GatherBO.
        nudEndHours.Value = RestrictionItems.EndHour Mod 24
        nudEndMinutes.Value = RestrictionItems.EndMinutes

        cboAction.SelectedValue = RestrictionItems.ri_Action
        txtWorkstation.Text = RestrictionItems.ri_Workstation

    End Sub

    Private Sub GatherBO()

        RestrictionItems.IsSundaySelected = ckSun.Checked
        RestrictionItems.IsMondaySelected = ckMon.Checked
        RestrictionItems.IsTuesdaySelected = ckTue.Checked
        RestrictionItems.IsWednesdaySelected = ckWed.Checked
        RestrictionItems.IsThursdaySelected = ckThu.Checked
        RestrictionItems.IsFridaySelected = ckFri.Checked
        RestrictionItems.IsSaturdaySelected = ckSat.Checked

        RestrictionItems.StartHour = Convert.ToInt32(nudStartHours.Value)
        RestrictionItems.StartMinutes = Convert.ToInt32(nudStartMinutes.Value)
        ' An end time of 00:00 is stored as hour 24 so that it means the end of the day. For
        ' example, 00:00 is saved as 24:00 and shown again as 0:00. An end of 0:30 keeps hour 0.
        If nudEndHours.Value = 0 AndAlso nudEndMinutes.Value = 0 Then
            RestrictionItems.EndHour = 24
        Else
            RestrictionItems.EndHour = Convert.ToInt32(nudEndHours.Value)
        End If
        RestrictionItems.EndMinutes = Convert.ToInt32(nudEndMinutes.Value)

        ' An empty workstation is saved as "*".
        If txtWorkstation.Text.Length = 0 Then
            RestrictionItems.ri_Workstation = "*"
        Else
            RestrictionItems.ri_Workstation = txtWorkstation.Text
        End If

        ' The combo's selected value is converted to an integer and then cast to the action enum.
        RestrictionItems.ri_Action = CType(CInt(cboAction.SelectedValue), PermissionAction)

    End Sub

    Private Sub ContextItemEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateProperties()

        ' A row in the Added state means a new restriction, so the title reads "add" rather than
        ' "edit".
        If (RestrictionItems.CurrentRow.RowState = DataRowState.Added) Then
            GradientFormHeader1.Title = Localization.RetrieveTextValue("SFSTLabel - Add New Restriction")
        Else
            GradientFormHeader1.Title = Localization.RetrieveTextValue("SFSTLabel - Edit Restriction")
        End If

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Markers left by an earlier failed save are cleared first, so only the current broken
        ' rules are shown.
        ClearErrorProvider()

        GatherBO()

        If Not RestrictionItems.CheckRulesOnRow Then
            Dim ErrorList As BrokenRule
            For Each ErrorList In RestrictionItems.BrokenRules.ToArray()
                ' Rules are matched to controls by the ending of their field name. StartTime
                ' errors appear on the start-minutes box. Rules whose field names match none of
                ' these endings get no marker.
                If (ErrorList.FieldName.EndsWith("StartTime", StringComparison.OrdinalIgnoreCase)) Then
                    SetErrorProvider(nudStartMinutes, ErrorList.Description)
                ElseIf ErrorList.FieldName.EndsWith("DaysOfWeek", StringComparison.OrdinalIgnoreCase) Then
                    SetErrorProvider(grpDOW, ErrorList.Description)
                ElseIf ErrorList.FieldName.EndsWith("WorkStation", StringComparison.OrdinalIgnoreCase) Then
                    SetErrorProvider(txtWorkstation, ErrorList.Description)
                End If
            Next
        Else
            ' Setting DialogResult on a modal form closes it.
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        MyBase.OnHelpRequested(hevent)
        ' The base handler runs first, and then the restrictions help topic is opened.
        SecurityBasics.RequestSecurityHelp(Me, SecurityHelpTopics.Restrictions)
    End Sub

#End Region

End Class
