<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RestrictionEditor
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
        Me.Restrictions = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionsBO(Me.components)
        Me.RestrictionItems = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionItemsBO(Me.components)
        Me.ghMain = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        Me.grpRestriction = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.lblName = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.lblDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.grpItems = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.lvItems = New System.Windows.Forms.ListView()
        Me.colDays = New System.Windows.Forms.ColumnHeader()
        Me.colStart = New System.Windows.Forms.ColumnHeader()
        Me.colEnd = New System.Windows.Forms.ColumnHeader()
        Me.colWorkstation = New System.Windows.Forms.ColumnHeader()
        Me.colAction = New System.Windows.Forms.ColumnHeader()
        Me.cmdAddItem = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdEditItem = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdDeleteItem = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.grpPicture = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.lblWorkstation = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cboWorkstation = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.picContext = New System.Windows.Forms.PictureBox()
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        CType(Me.grpRestriction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRestriction.SuspendLayout()
        CType(Me.grpItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpItems.SuspendLayout()
        CType(Me.grpPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPicture.SuspendLayout()
        CType(Me.picContext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.RestrictionItems.ParentBusinessObject = Me.Restrictions
        Me.RestrictionItems.ParentContainer = Me
        Me.RestrictionItems.RowVersionOrTimestampColumn = "ri_Version"
        Me.RestrictionItems.SynchronizingObject = Me
        Me.RestrictionItems.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.LatestWins
        '
        'ghMain
        '
        Me.ghMain.DetailText = "Name the set and list its items: on which days, at which times and on which workstations a permission that uses the set is granted, read-only or blocked."
        Me.ghMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.ghMain.Location = New System.Drawing.Point(0, 0)
        Me.ghMain.Name = "ghMain"
        Me.ghMain.ParentContainer = Me
        Me.ghMain.PropertyToLocalize = "Title"
        Me.ghMain.Size = New System.Drawing.Size(610, 60)
        Me.ghMain.TabIndex = 0
        Me.ghMain.TabStop = False
        Me.ghMain.Title = "Restriction Set"
        Me.ghMain.TitleLocalizationKey = "SFSTText - Restriction Set"
        Me.ghMain.UseAlternateThemeColors = True
        '
        'grpRestriction
        '
        Me.grpRestriction.Controls.Add(Me.lblName)
        Me.grpRestriction.Controls.Add(Me.txtName)
        Me.grpRestriction.Controls.Add(Me.lblDescription)
        Me.grpRestriction.Controls.Add(Me.txtDescription)
        Me.grpRestriction.FillBody = False
        Me.grpRestriction.LocalizationKey = "SFSTText - Restriction Set"
        Me.grpRestriction.Location = New System.Drawing.Point(12, 66)
        Me.grpRestriction.Name = "grpRestriction"
        Me.grpRestriction.ParentContainer = Me
        Me.grpRestriction.Size = New System.Drawing.Size(586, 104)
        Me.grpRestriction.TabIndex = 0
        Me.grpRestriction.Title = "Restriction Set"
        Me.grpRestriction.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.DividerBar
        '
        'lblName
        '
        Me.lblName.IgnoreManageReadOnlyState = True
        Me.lblName.LocalizationKey = "SFSTLabel - Name:"
        Me.lblName.Location = New System.Drawing.Point(8, 24)
        Me.lblName.Name = "lblName"
        Me.lblName.ParentContainer = Me
        Me.lblName.Size = New System.Drawing.Size(72, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtName
        '
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "rs_Name"
        Me.txtName.BusinessObject = Me.Restrictions
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(86, 21)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(480, 20)
        Me.txtName.TabIndex = 1
        '
        'lblDescription
        '
        Me.lblDescription.IgnoreManageReadOnlyState = True
        Me.lblDescription.LocalizationKey = "SFSTLabel - Description:"
        Me.lblDescription.Location = New System.Drawing.Point(8, 50)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.ParentContainer = Me
        Me.lblDescription.Size = New System.Drawing.Size(72, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDescription
        '
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "rs_Description"
        Me.txtDescription.BusinessObject = Me.Restrictions
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(86, 47)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(480, 46)
        Me.txtDescription.TabIndex = 3
        '
        'grpItems
        '
        Me.grpItems.Controls.Add(Me.lvItems)
        Me.grpItems.Controls.Add(Me.cmdAddItem)
        Me.grpItems.Controls.Add(Me.cmdEditItem)
        Me.grpItems.Controls.Add(Me.cmdDeleteItem)
        Me.grpItems.FillBody = False
        Me.grpItems.LocalizationKey = "SFSTText - Restriction Items"
        Me.grpItems.Location = New System.Drawing.Point(12, 176)
        Me.grpItems.Name = "grpItems"
        Me.grpItems.ParentContainer = Me
        Me.grpItems.Size = New System.Drawing.Size(586, 160)
        Me.grpItems.TabIndex = 1
        Me.grpItems.Title = "Items"
        Me.grpItems.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.DividerBar
        '
        'lvItems
        '
        Me.lvItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDays, Me.colStart, Me.colEnd, Me.colWorkstation, Me.colAction})
        Me.lvItems.FullRowSelect = True
        Me.lvItems.HideSelection = False
        Me.lvItems.Location = New System.Drawing.Point(8, 20)
        Me.lvItems.MultiSelect = False
        Me.lvItems.Name = "lvItems"
        Me.lvItems.Size = New System.Drawing.Size(476, 132)
        Me.lvItems.TabIndex = 0
        Me.lvItems.View = System.Windows.Forms.View.Details
        '
        'colDays
        '
        Me.colDays.Text = "Days"
        Me.colDays.Width = 160
        '
        'colStart
        '
        Me.colStart.Text = "Start"
        Me.colStart.Width = 55
        '
        'colEnd
        '
        Me.colEnd.Text = "End"
        Me.colEnd.Width = 55
        '
        'colWorkstation
        '
        Me.colWorkstation.Text = "Workstation"
        Me.colWorkstation.Width = 110
        '
        'colAction
        '
        Me.colAction.Text = "Action"
        Me.colAction.Width = 75
        '
        'cmdAddItem
        '
        Me.cmdAddItem.LocalizationKey = "SFSTLabel - Add..."
        Me.cmdAddItem.Location = New System.Drawing.Point(492, 20)
        Me.cmdAddItem.Name = "cmdAddItem"
        Me.cmdAddItem.ParentContainer = Me
        Me.cmdAddItem.Size = New System.Drawing.Size(86, 23)
        Me.cmdAddItem.TabIndex = 1
        Me.cmdAddItem.Text = "&Add..."
        '
        'cmdEditItem
        '
        Me.cmdEditItem.Enabled = False
        Me.cmdEditItem.LocalizationKey = "SFSTLabel - Edit..."
        Me.cmdEditItem.Location = New System.Drawing.Point(492, 49)
        Me.cmdEditItem.Name = "cmdEditItem"
        Me.cmdEditItem.ParentContainer = Me
        Me.cmdEditItem.Size = New System.Drawing.Size(86, 23)
        Me.cmdEditItem.TabIndex = 2
        Me.cmdEditItem.Text = "&Edit..."
        '
        'cmdDeleteItem
        '
        Me.cmdDeleteItem.Enabled = False
        Me.cmdDeleteItem.LocalizationKey = "SFSTLabel - Delete"
        Me.cmdDeleteItem.Location = New System.Drawing.Point(492, 78)
        Me.cmdDeleteItem.Name = "cmdDeleteItem"
        Me.cmdDeleteItem.ParentContainer = Me
        Me.cmdDeleteItem.Size = New System.Drawing.Size(86, 23)
        Me.cmdDeleteItem.TabIndex = 3
        Me.cmdDeleteItem.Text = "&Delete"
        '
        'grpPicture
        '
        Me.grpPicture.Controls.Add(Me.lblWorkstation)
        Me.grpPicture.Controls.Add(Me.cboWorkstation)
        Me.grpPicture.Controls.Add(Me.picContext)
        Me.grpPicture.FillBody = False
        Me.grpPicture.LocalizationKey = "SFSTText - Saved Weekly Picture"
        Me.grpPicture.Location = New System.Drawing.Point(12, 342)
        Me.grpPicture.Name = "grpPicture"
        Me.grpPicture.ParentContainer = Me
        Me.grpPicture.Size = New System.Drawing.Size(586, 148)
        Me.grpPicture.TabIndex = 2
        Me.grpPicture.Title = "Weekly Picture (as saved)"
        Me.grpPicture.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.DividerBar
        '
        'lblWorkstation
        '
        Me.lblWorkstation.AutoSize = True
        Me.lblWorkstation.IgnoreManageReadOnlyState = True
        Me.lblWorkstation.LocalizationKey = "SFSTLabel - Workstation:"
        Me.lblWorkstation.Location = New System.Drawing.Point(8, 24)
        Me.lblWorkstation.Name = "lblWorkstation"
        Me.lblWorkstation.ParentContainer = Me
        Me.lblWorkstation.TabIndex = 0
        Me.lblWorkstation.Text = "Workstation:"
        '
        'cboWorkstation
        '
        Me.cboWorkstation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWorkstation.IgnoreManageReadOnlyState = True
        Me.cboWorkstation.Location = New System.Drawing.Point(8, 42)
        Me.cboWorkstation.Name = "cboWorkstation"
        Me.cboWorkstation.ParentContainer = Me
        Me.cboWorkstation.Size = New System.Drawing.Size(250, 21)
        Me.cboWorkstation.TabIndex = 1
        '
        'picContext
        '
        Me.picContext.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picContext.Location = New System.Drawing.Point(282, 16)
        Me.picContext.Name = "picContext"
        Me.picContext.Size = New System.Drawing.Size(296, 124)
        Me.picContext.TabIndex = 2
        Me.picContext.TabStop = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.LocalizationKey = "SFSTLabel - Save"
        Me.cmdSave.Location = New System.Drawing.Point(442, 518)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.LocalizationKey = "SFSTLabel - Cancel"
        Me.cmdCancel.Location = New System.Drawing.Point(523, 518)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.grpRestriction)
        Me.ThemedPanel1.Controls.Add(Me.grpItems)
        Me.ThemedPanel1.Controls.Add(Me.grpPicture)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(610, 550)
        Me.ThemedPanel1.TabIndex = 1
        '
        'RestrictionEditor
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoDeleteMessageKey = "SFSTText - AutoDeleteMessageKey"
        Me.AutoDeleteTitleKey = "SFSTText - AutoDeleteTitleKey"
        Me.AutoSaveChangesMessageKey = "SFSTText - AutoSaveChangeMessageKey"
        Me.AutoSaveChangesTitleKey = "SFSTText - AutoSaveChangesTitleKey"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoShowDeleteConfirmation = False
        Me.BrokenRulesAlertTextAdditionalRowsKey = "SFSTText - BrokenRulesAlertTextAdditionalRowsKey"
        Me.BrokenRulesAlertTextKey = "SFSTText - BrokenRulesAlertTextKey"
        Me.BrokenRulesAlertTitleKey = "SFSTText - BrokenRulesAlertTitleKey"
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(610, 550)
        Me.ControlBox = False
        Me.Controls.Add(Me.ghMain)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.ErrorProviderRequiredFieldDescKey = "SFSTText - ErrorProviderRequiredFieldDescKey"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "RestrictionEditor"
        Me.PrimaryBusinessObject = Me.Restrictions
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.grpRestriction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRestriction.ResumeLayout(False)
        Me.grpRestriction.PerformLayout()
        CType(Me.grpItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpItems.ResumeLayout(False)
        CType(Me.grpPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPicture.ResumeLayout(False)
        Me.grpPicture.PerformLayout()
        CType(Me.picContext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Restrictions As VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionsBO
    Friend WithEvents RestrictionItems As VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionItemsBO
    Friend WithEvents ghMain As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents grpRestriction As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents lblName As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents lblDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents grpItems As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents lvItems As System.Windows.Forms.ListView
    Friend WithEvents colDays As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStart As System.Windows.Forms.ColumnHeader
    Friend WithEvents colEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents colWorkstation As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAction As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdAddItem As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdEditItem As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdDeleteItem As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents grpPicture As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents lblWorkstation As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboWorkstation As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents picContext As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
End Class
