<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoleCopyDialog
    Inherits UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RoleCopyDialog))
        Dim ListViewPopulationSettings1 As VelmeNex.ZennoRia.UI.ListViewPopulationSettings = New VelmeNex.ZennoRia.UI.ListViewPopulationSettings()
        Dim ListViewPopulationColumn1 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn()
        Dim ListViewPopulationColumn2 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn()
        Me.ghMain = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.cmdOK = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.rdoCreateNew = New System.Windows.Forms.RadioButton()
        Me.rdoCopyExisting = New System.Windows.Forms.RadioButton()
        Me.lvRoles = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView()
        Me.colImage = New System.Windows.Forms.ColumnHeader()
        Me.colRole = New System.Windows.Forms.ColumnHeader()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox1.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ghMain
        '
        Me.ghMain.DetailText = "Source: Doctor"
        Me.ghMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.ghMain.HeaderImage = CType(resources.GetObject("ghMain.HeaderImage"), System.Drawing.Image)
        Me.ghMain.Location = New System.Drawing.Point(0, 0)
        Me.ghMain.Name = "ghMain"
        Me.ghMain.ParentContainer = Me
        Me.ghMain.PropertyToLocalize = "Title"
        Me.ghMain.Size = New System.Drawing.Size(413, 60)
        Me.ghMain.TabIndex = 0
        Me.ghMain.TabStop = False
        Me.ghMain.Title = "Role Copy"
        Me.ghMain.UseAlternateThemeColors = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.[Enabled] = False
        Me.cmdOK.LocalizationKey = "SFSTLabel - OK"
        Me.cmdOK.Location = New System.Drawing.Point(245, 373)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.ParentContainer = Me
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.LocalizationKey = "SFSTLabel - Cancel"
        Me.cmdCancel.Location = New System.Drawing.Point(326, 373)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'rdoCreateNew
        '
        Me.rdoCreateNew.AutoSize = True
        Me.rdoCreateNew.Location = New System.Drawing.Point(8, 20)
        Me.rdoCreateNew.Name = "rdoCreateNew"
        Me.rdoCreateNew.Size = New System.Drawing.Size(104, 17)
        Me.rdoCreateNew.TabIndex = 3
        Me.rdoCreateNew.TabStop = True
        Me.rdoCreateNew.Text = "Create new Role"
        Me.rdoCreateNew.UseVisualStyleBackColor = True
        '
        'rdoCopyExisting
        '
        Me.rdoCopyExisting.AutoSize = True
        Me.rdoCopyExisting.Location = New System.Drawing.Point(8, 43)
        Me.rdoCopyExisting.Name = "rdoCopyExisting"
        Me.rdoCopyExisting.Size = New System.Drawing.Size(164, 17)
        Me.rdoCopyExisting.TabIndex = 4
        Me.rdoCopyExisting.TabStop = True
        Me.rdoCopyExisting.Text = "Copy settings to Existing Role"
        Me.rdoCopyExisting.UseVisualStyleBackColor = True
        '
        'lvRoles
        '
        Me.lvRoles.CausesValidation = False
        Me.lvRoles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colImage, Me.colRole})
        Me.lvRoles.[Enabled] = False
        Me.lvRoles.FullRowSelect = True
        Me.lvRoles.HideSelection = False
        Me.lvRoles.Location = New System.Drawing.Point(8, 67)
        Me.lvRoles.MultiSelect = False
        Me.lvRoles.Name = "lvRoles"
        Me.lvRoles.ParentContainer = Me
        ListViewPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSRolesBO"
        ListViewPopulationSettings1.DisplayFieldNames.AddRange(New String() {"rl_Role"})
        ListViewPopulationSettings1.DropDownFormatString = ""
        ListViewPopulationColumn1.FormatString = ""
        ListViewPopulationColumn1.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.FormattedString
        ListViewPopulationColumn2.FormatString = "{0}"
        ListViewPopulationColumn2.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.FormattedString
        ListViewPopulationSettings1.FormatColumns.AddRange(New VelmeNex.ZennoRia.UI.ListViewPopulationColumn() {ListViewPopulationColumn1, ListViewPopulationColumn2})
        ListViewPopulationSettings1.FormatString = "{0}"
        ListViewPopulationSettings1.MethodToExecute = "FillAll;System.Int32"
        ListViewPopulationSettings1.ValueMember = "rl_pk"
        Me.lvRoles.PopulationDataSourceSettings = ListViewPopulationSettings1
        Me.lvRoles.Size = New System.Drawing.Size(387, 218)
        Me.lvRoles.SmallImageList = Me.imgList
        Me.lvRoles.TabIndex = 5
        Me.lvRoles.UseCompatibleStateImageBehavior = False
        Me.lvRoles.View = System.Windows.Forms.View.Details
        '
        'colImage
        '
        Me.colImage.Text = ""
        Me.colImage.Width = 24
        '
        'colRole
        '
        Me.colRole.Text = "Role Name"
        Me.colRole.Width = 335
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "Role")
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Controls.Add(Me.lvRoles)
        Me.ThemedGroupBox1.Controls.Add(Me.rdoCreateNew)
        Me.ThemedGroupBox1.Controls.Add(Me.rdoCopyExisting)
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.LocalizationKey = "SFSTText - Destination"
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(5, 66)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(403, 294)
        Me.ThemedGroupBox1.TabIndex = 6
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.ShowBorder
        Me.ThemedGroupBox1.Title = "Destination"
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Text
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.ThemedGroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.cmdOK)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(413, 410)
        Me.ThemedPanel1.TabIndex = 7
        '
        'RoleCopyDialog
        '
        Me.AutoDeleteMessageKey = "SFSTText - AutoDeleteMessageKey"
        Me.AutoDeleteTitleKey = "SFSTText - AutoDeleteTitleKey"
        Me.AutoSaveChangesMessageKey = "SFSTText - AutoSaveChangeMessageKey"
        Me.AutoSaveChangesTitleKey = "SFSTText - AutoSaveChangesTitleKey"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BrokenRulesAlertTextAdditionalRowsKey = "SFSTText - BrokenRulesAlertTextAdditionalRowsKey"
        Me.BrokenRulesAlertTextKey = "SFSTText - BrokenRulesAlertTextKey"
        Me.BrokenRulesAlertTitleKey = "SFSTText - BrokenRulesAlertTitleKey"
        Me.ClientSize = New System.Drawing.Size(413, 410)
        Me.ControlBox = False
        Me.Controls.Add(Me.ghMain)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.ErrorProviderRequiredFieldDescKey = "SFSTText - ErrorProviderRequiredFieldDescKey"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "RoleCopyDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox1.ResumeLayout(False)
        Me.ThemedGroupBox1.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ghMain As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents cmdOK As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents lvRoles As VelmeNex.ZennoRia.UI.Windows.Forms.ListView
    Friend WithEvents colImage As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRole As System.Windows.Forms.ColumnHeader
    Friend WithEvents rdoCopyExisting As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCreateNew As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
End Class
