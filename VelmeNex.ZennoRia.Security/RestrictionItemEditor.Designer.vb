<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RestrictionItemEditor
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RestrictionItemEditor))
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.grpWorkstation = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.txtWorkstation = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.grpAction = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cboAction = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.grpContext = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.Label8 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label7 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.nudStartHours = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.nudStartMinutes = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.nudEndHours = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.nudEndMinutes = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.grpDOW = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.ckSun = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.ckMon = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.ckTue = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.ckWed = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.ckThu = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.ckFri = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.ckSat = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.Restrictions = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionsBO(Me.components)
        Me.RestrictionItems = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionItemsBO(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        CType(Me.grpWorkstation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWorkstation.SuspendLayout()
        CType(Me.grpAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAction.SuspendLayout()
        CType(Me.grpContext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpContext.SuspendLayout()
        CType(Me.nudStartHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEndHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEndMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDOW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDOW.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = ""
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(561, 40)
        Me.GradientFormHeader1.TabIndex = 1
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "Restriction Properties"
        Me.GradientFormHeader1.TitleLocalizationKey = "SFSTLabel - Restriction Properties"
        Me.GradientFormHeader1.TitleYOffset = 7
        Me.GradientFormHeader1.UseAlternateThemeColors = True
        '
        'grpWorkstation
        '
        Me.grpWorkstation.Controls.Add(Me.txtWorkstation)
        Me.grpWorkstation.FillBody = False
        Me.grpWorkstation.LocalizationKey = "SFSTLabel - Workstation"
        Me.grpWorkstation.Location = New System.Drawing.Point(299, 133)
        Me.grpWorkstation.Name = "grpWorkstation"
        Me.grpWorkstation.ParentContainer = Me
        Me.grpWorkstation.Size = New System.Drawing.Size(250, 80)
        Me.grpWorkstation.TabIndex = 3
        Me.grpWorkstation.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.System
        Me.grpWorkstation.Title = "Workstation"
        Me.grpWorkstation.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Text
        Me.grpWorkstation.TitleTextColor = System.Drawing.SystemColors.Highlight
        Me.grpWorkstation.TransparentBackground = False
        '
        'txtWorkstation
        '
        Me.txtWorkstation.BindingEditable = True
        Me.txtWorkstation.BusinessObjectEvaluated = True
        Me.txtWorkstation.Location = New System.Drawing.Point(8, 36)
        Me.txtWorkstation.Name = "txtWorkstation"
        Me.txtWorkstation.Size = New System.Drawing.Size(233, 20)
        Me.txtWorkstation.TabIndex = 0
        '
        'grpAction
        '
        Me.grpAction.Controls.Add(Me.cboAction)
        Me.grpAction.FillBody = False
        Me.grpAction.LocalizationKey = "SFSTLabel - RE Action"
        Me.grpAction.Location = New System.Drawing.Point(299, 47)
        Me.grpAction.Name = "grpAction"
        Me.grpAction.ParentContainer = Me
        Me.grpAction.Size = New System.Drawing.Size(250, 80)
        Me.grpAction.TabIndex = 2
        Me.grpAction.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.System
        Me.grpAction.Title = "Action"
        Me.grpAction.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Text
        Me.grpAction.TitleTextColor = System.Drawing.SystemColors.Highlight
        Me.grpAction.TransparentBackground = False
        '
        'cboAction
        '
        Me.cboAction.BusinessObjectEvaluated = True
        Me.cboAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAction.EnumSeparatePascalCase = True
        Me.cboAction.FormattingEnabled = True
        Me.cboAction.IgnoreManageReadOnlyState = True
        Me.cboAction.Location = New System.Drawing.Point(8, 36)
        Me.cboAction.Name = "cboAction"
        Me.cboAction.ParentContainer = Me
        Me.cboAction.PopulationEnumName = "VelmeNex.ZennoRia.Security.PermissionAction"
        Me.cboAction.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.EnumList
        Me.cboAction.Size = New System.Drawing.Size(233, 21)
        Me.cboAction.TabIndex = 0
        '
        'grpContext
        '
        Me.grpContext.Controls.Add(Me.Label8)
        Me.grpContext.Controls.Add(Me.Label7)
        Me.grpContext.Controls.Add(Me.Label1)
        Me.grpContext.Controls.Add(Me.nudStartHours)
        Me.grpContext.Controls.Add(Me.nudStartMinutes)
        Me.grpContext.Controls.Add(Me.nudEndHours)
        Me.grpContext.Controls.Add(Me.Label2)
        Me.grpContext.Controls.Add(Me.nudEndMinutes)
        Me.grpContext.FillBody = False
        Me.grpContext.LocalizationKey = "SFSTLabel - Time of Day"
        Me.grpContext.Location = New System.Drawing.Point(153, 47)
        Me.grpContext.Name = "grpContext"
        Me.grpContext.ParentContainer = Me
        Me.grpContext.Size = New System.Drawing.Size(140, 166)
        Me.grpContext.TabIndex = 1
        Me.grpContext.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.System
        Me.grpContext.Title = "Time of Day"
        Me.grpContext.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Text
        Me.grpContext.TransparentBackground = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.IgnoreManageReadOnlyState = True
        Me.Label8.Location = New System.Drawing.Point(56, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.ParentContainer = Me
        Me.Label8.Size = New System.Drawing.Size(11, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = ":"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.IgnoreManageReadOnlyState = True
        Me.Label7.Location = New System.Drawing.Point(56, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.ParentContainer = Me
        Me.Label7.Size = New System.Drawing.Size(11, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = ":"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.LocalizationKey = "SFSTLabel - Start Time"
        Me.Label1.Location = New System.Drawing.Point(7, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Start Time:"
        '
        'nudStartHours
        '
        Me.nudStartHours.BusinessObjectEvaluated = True
        Me.nudStartHours.Location = New System.Drawing.Point(9, 37)
        Me.nudStartHours.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudStartHours.Name = "nudStartHours"
        Me.nudStartHours.Size = New System.Drawing.Size(47, 20)
        Me.nudStartHours.TabIndex = 1
        Me.nudStartHours.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudStartMinutes
        '
        Me.nudStartMinutes.BusinessObjectEvaluated = True
        Me.nudStartMinutes.Location = New System.Drawing.Point(67, 37)
        Me.nudStartMinutes.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudStartMinutes.Name = "nudStartMinutes"
        Me.nudStartMinutes.Size = New System.Drawing.Size(47, 20)
        Me.nudStartMinutes.TabIndex = 2
        Me.nudStartMinutes.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudEndHours
        '
        Me.nudEndHours.BusinessObjectEvaluated = True
        Me.nudEndHours.Location = New System.Drawing.Point(9, 122)
        Me.nudEndHours.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudEndHours.Name = "nudEndHours"
        Me.nudEndHours.Size = New System.Drawing.Size(47, 20)
        Me.nudEndHours.TabIndex = 4
        Me.nudEndHours.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.LocalizationKey = "SFSTLabel - End Time"
        Me.Label2.Location = New System.Drawing.Point(7, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "End Time:"
        '
        'nudEndMinutes
        '
        Me.nudEndMinutes.BusinessObjectEvaluated = True
        Me.nudEndMinutes.Location = New System.Drawing.Point(67, 122)
        Me.nudEndMinutes.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudEndMinutes.Name = "nudEndMinutes"
        Me.nudEndMinutes.Size = New System.Drawing.Size(47, 20)
        Me.nudEndMinutes.TabIndex = 5
        Me.nudEndMinutes.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'grpDOW
        '
        Me.grpDOW.Controls.Add(Me.ckSun)
        Me.grpDOW.Controls.Add(Me.ckMon)
        Me.grpDOW.Controls.Add(Me.ckTue)
        Me.grpDOW.Controls.Add(Me.ckWed)
        Me.grpDOW.Controls.Add(Me.ckThu)
        Me.grpDOW.Controls.Add(Me.ckFri)
        Me.grpDOW.Controls.Add(Me.ckSat)
        Me.grpDOW.FillBody = False
        Me.grpDOW.LocalizationKey = "SFSTLabel - Days of Week"
        Me.grpDOW.Location = New System.Drawing.Point(12, 47)
        Me.grpDOW.Name = "grpDOW"
        Me.grpDOW.ParentContainer = Me
        Me.grpDOW.Size = New System.Drawing.Size(135, 166)
        Me.grpDOW.TabIndex = 0
        Me.grpDOW.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.System
        Me.grpDOW.Title = "Days of Week"
        Me.grpDOW.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Text
        Me.grpDOW.TransparentBackground = False
        '
        'ckSun
        '
        Me.ckSun.AutoSize = True
        Me.ckSun.BusinessObjectEvaluated = True
        Me.ckSun.LocalizationKey = "SFSTLabel - Dow Sunday"
        Me.ckSun.Location = New System.Drawing.Point(12, 20)
        Me.ckSun.Name = "ckSun"
        Me.ckSun.ParentContainer = Me
        Me.ckSun.Size = New System.Drawing.Size(62, 17)
        Me.ckSun.TabIndex = 0
        Me.ckSun.Text = "Sunday"
        '
        'ckMon
        '
        Me.ckMon.AutoSize = True
        Me.ckMon.BusinessObjectEvaluated = True
        Me.ckMon.LocalizationKey = "SFSTLabel - Dow Monday"
        Me.ckMon.Location = New System.Drawing.Point(12, 40)
        Me.ckMon.Name = "ckMon"
        Me.ckMon.ParentContainer = Me
        Me.ckMon.Size = New System.Drawing.Size(64, 17)
        Me.ckMon.TabIndex = 1
        Me.ckMon.Text = "Monday"
        '
        'ckTue
        '
        Me.ckTue.AutoSize = True
        Me.ckTue.BusinessObjectEvaluated = True
        Me.ckTue.LocalizationKey = "SFSTLabel - Dow Tuesday"
        Me.ckTue.Location = New System.Drawing.Point(12, 60)
        Me.ckTue.Name = "ckTue"
        Me.ckTue.ParentContainer = Me
        Me.ckTue.Size = New System.Drawing.Size(67, 17)
        Me.ckTue.TabIndex = 2
        Me.ckTue.Text = "Tuesday"
        '
        'ckWed
        '
        Me.ckWed.AutoSize = True
        Me.ckWed.BusinessObjectEvaluated = True
        Me.ckWed.LocalizationKey = "SFSTLabel - Dow Wednesday"
        Me.ckWed.Location = New System.Drawing.Point(12, 80)
        Me.ckWed.Name = "ckWed"
        Me.ckWed.ParentContainer = Me
        Me.ckWed.Size = New System.Drawing.Size(83, 17)
        Me.ckWed.TabIndex = 3
        Me.ckWed.Text = "Wednesday"
        '
        'ckThu
        '
        Me.ckThu.AutoSize = True
        Me.ckThu.BusinessObjectEvaluated = True
        Me.ckThu.LocalizationKey = "SFSTLabel - Dow Thursday"
        Me.ckThu.Location = New System.Drawing.Point(12, 100)
        Me.ckThu.Name = "ckThu"
        Me.ckThu.ParentContainer = Me
        Me.ckThu.Size = New System.Drawing.Size(70, 17)
        Me.ckThu.TabIndex = 4
        Me.ckThu.Text = "Thursday"
        '
        'ckFri
        '
        Me.ckFri.AutoSize = True
        Me.ckFri.BusinessObjectEvaluated = True
        Me.ckFri.LocalizationKey = "SFSTLabel - Dow Friday"
        Me.ckFri.Location = New System.Drawing.Point(12, 120)
        Me.ckFri.Name = "ckFri"
        Me.ckFri.ParentContainer = Me
        Me.ckFri.Size = New System.Drawing.Size(54, 17)
        Me.ckFri.TabIndex = 5
        Me.ckFri.Text = "Friday"
        '
        'ckSat
        '
        Me.ckSat.AutoSize = True
        Me.ckSat.BusinessObjectEvaluated = True
        Me.ckSat.LocalizationKey = "SFSTLabel - Dow Saturday"
        Me.ckSat.Location = New System.Drawing.Point(12, 140)
        Me.ckSat.Name = "ckSat"
        Me.ckSat.ParentContainer = Me
        Me.ckSat.Size = New System.Drawing.Size(68, 17)
        Me.ckSat.TabIndex = 6
        Me.ckSat.Text = "Saturday"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.LocalizationKey = "SFSTLabel - OK"
        Me.cmdSave.Location = New System.Drawing.Point(386, 232)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(82, 23)
        Me.cmdSave.TabIndex = 4
        Me.cmdSave.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.LocalizationKey = "SFSTLabel - Cancel"
        Me.cmdCancel.Location = New System.Drawing.Point(474, 232)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        '
        'Restrictions
        '
        Me.Restrictions.ParentContainer = Me
        Me.Restrictions.RowVersionOrTimestampColumn = "rs_Version"
        Me.Restrictions.SynchronizingObject = Me
        Me.Restrictions.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.LatestWins
        '
        'RestrictionItems
        '
        Me.RestrictionItems.ParentContainer = Me
        Me.RestrictionItems.RowVersionOrTimestampColumn = "ri_Version"
        Me.RestrictionItems.SynchronizingObject = Me
        Me.RestrictionItems.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.LatestWins
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.grpWorkstation)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Controls.Add(Me.grpAction)
        Me.ThemedPanel1.Controls.Add(Me.grpContext)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.grpDOW)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(561, 273)
        Me.ThemedPanel1.TabIndex = 6
        '
        'RestrictionItemEditor
        '
        Me.AutoDeleteMessageKey = "SFSTText - AutoDeleteMessageKey"
        Me.AutoDeleteTitleKey = "SFSTText - AutoDeleteTitleKey"
        Me.AutoSaveChangesMessageKey = "SFSTText - AutoSaveChangeMessageKey"
        Me.AutoSaveChangesTitleKey = "SFSTText - AutoSaveChangesTitleKey"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoShowSaveChangesMessage = False
        Me.BrokenRulesAlertTextAdditionalRowsKey = "SFSTText - BrokenRulesAlertTextAdditionalRowsKey"
        Me.BrokenRulesAlertTextKey = "SFSTText - BrokenRulesAlertTextKey"
        Me.BrokenRulesAlertTitleKey = "SFSTText - BrokenRulesAlertTitleKey"
        Me.ClientSize = New System.Drawing.Size(561, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.ErrorProviderRequiredFieldDescKey = "SFSTText - ErrorProviderRequiredFieldDescKey"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "RestrictionItemEditor"
        Me.PrimaryBusinessObject = Me.Restrictions
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.grpWorkstation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWorkstation.ResumeLayout(False)
        Me.grpWorkstation.PerformLayout()
        CType(Me.grpAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAction.ResumeLayout(False)
        CType(Me.grpContext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpContext.ResumeLayout(False)
        Me.grpContext.PerformLayout()
        CType(Me.nudStartHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEndHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEndMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDOW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDOW.ResumeLayout(False)
        Me.grpDOW.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents grpAction As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cboAction As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents grpContext As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label8 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label7 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents nudStartHours As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents txtWorkstation As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents nudStartMinutes As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents nudEndHours As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents nudEndMinutes As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents grpDOW As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ckSun As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents ckMon As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents ckTue As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents ckWed As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents ckThu As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents ckFri As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents ckSat As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents grpWorkstation As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Restrictions As BusinessObjects.SFSRestrictionsBO
    Friend WithEvents RestrictionItems As BusinessObjects.SFSRestrictionItemsBO
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
End Class
