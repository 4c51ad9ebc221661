<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserCopyDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Forms overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserCopyDialog))
        Dim ListViewPopulationSettings6 As VelmeNex.ZennoRia.UI.ListViewPopulationSettings = New VelmeNex.ZennoRia.UI.ListViewPopulationSettings
        Dim ListViewPopulationColumn8 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim ListViewPopulationColumn9 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim ListViewPopulationColumn7 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Me.ghMain = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.cmdOK = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.rdoCreateNew = New System.Windows.Forms.RadioButton
        Me.rdoCopyExisting = New System.Windows.Forms.RadioButton
        Me.lvUsers = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView
        Me.colImage = New System.Windows.Forms.ColumnHeader
        Me.colUser = New System.Windows.Forms.ColumnHeader
        Me.colFullName = New System.Windows.Forms.ColumnHeader
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox1.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ghMain
        '
        Me.ghMain.DetailText = "Source: Doe, John K."
        Me.ghMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.ghMain.HeaderImage = CType(resources.GetObject("ghMain.HeaderImage"), System.Drawing.Image)
        Me.ghMain.Location = New System.Drawing.Point(0, 0)
        Me.ghMain.Name = "ghMain"
        Me.ghMain.ParentContainer = Me
        Me.ghMain.PropertyToLocalize = "Title"
        Me.ghMain.Size = New System.Drawing.Size(413, 60)
        Me.ghMain.TabIndex = 0
        Me.ghMain.TabStop = False
        Me.ghMain.Title = "User Copy"
        Me.ghMain.UseAlternateThemeColors = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Enabled = False
        Me.cmdOK.LocalizationKey = "SFSTLabel - OK"
        Me.cmdOK.Location = New System.Drawing.Point(244, 371)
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
        Me.cmdCancel.Location = New System.Drawing.Point(325, 371)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'rdoCreateNew
        '
        Me.rdoCreateNew.AutoSize = True
        Me.rdoCreateNew.Location = New System.Drawing.Point(8, 18)
        Me.rdoCreateNew.Name = "rdoCreateNew"
        Me.rdoCreateNew.Size = New System.Drawing.Size(104, 17)
        Me.rdoCreateNew.TabIndex = 3
        Me.rdoCreateNew.TabStop = True
        Me.rdoCreateNew.Text = "Create new User"
        Me.rdoCreateNew.UseVisualStyleBackColor = True
        '
        'rdoCopyExisting
        '
        Me.rdoCopyExisting.AutoSize = True
        Me.rdoCopyExisting.Location = New System.Drawing.Point(8, 41)
        Me.rdoCopyExisting.Name = "rdoCopyExisting"
        Me.rdoCopyExisting.Size = New System.Drawing.Size(164, 17)
        Me.rdoCopyExisting.TabIndex = 4
        Me.rdoCopyExisting.TabStop = True
        Me.rdoCopyExisting.Text = "Copy settings to Existing User"
        Me.rdoCopyExisting.UseVisualStyleBackColor = True
        '
        'lvUsers
        '
        Me.lvUsers.CausesValidation = False
        Me.lvUsers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colImage, Me.colUser, Me.colFullName})
        Me.lvUsers.Enabled = False
        Me.lvUsers.FullRowSelect = True
        Me.lvUsers.HideSelection = False
        Me.lvUsers.Location = New System.Drawing.Point(8, 65)
        Me.lvUsers.MultiSelect = False
        Me.lvUsers.Name = "lvUsers"
        Me.lvUsers.ParentContainer = Me
        ListViewPopulationSettings6.BusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersBO"
        ListViewPopulationSettings6.DisplayFieldNames.AddRange(New String() {"us_Username", "us_FullName"})
        ListViewPopulationSettings6.DropDownFormatString = ""
        ListViewPopulationColumn8.FormatString = ""
        ListViewPopulationColumn8.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.NoPopulation
        ListViewPopulationColumn9.FormatString = "{0}"
        ListViewPopulationColumn9.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.NoPopulation
        ListViewPopulationColumn7.FormatString = "{1}"
        ListViewPopulationColumn7.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.NoPopulation
        ListViewPopulationSettings6.FormatColumns.AddRange(New VelmeNex.ZennoRia.UI.ListViewPopulationColumn() {ListViewPopulationColumn8, ListViewPopulationColumn9, ListViewPopulationColumn7})
        ListViewPopulationSettings6.FormatString = "{0}"
        ListViewPopulationSettings6.MethodToExecute = "FillAll;System.Int32"
        ListViewPopulationSettings6.ValueMember = "us_pk"
        Me.lvUsers.PopulationDataSourceSettings = ListViewPopulationSettings6
        Me.lvUsers.Size = New System.Drawing.Size(387, 218)
        Me.lvUsers.SmallImageList = Me.imgList
        Me.lvUsers.TabIndex = 5
        Me.lvUsers.UseCompatibleStateImageBehavior = False
        Me.lvUsers.View = System.Windows.Forms.View.Details
        '
        'colImage
        '
        Me.colImage.Text = ""
        Me.colImage.Width = 24
        '
        'colUser
        '
        Me.colUser.Text = "User Name"
        Me.colUser.Width = 150
        '
        'colFullName
        '
        Me.colFullName.Text = "Full Name"
        Me.colFullName.Width = 190
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "User")
        Me.imgList.Images.SetKeyName(1, "User Inactive")
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Controls.Add(Me.lvUsers)
        Me.ThemedGroupBox1.Controls.Add(Me.rdoCreateNew)
        Me.ThemedGroupBox1.Controls.Add(Me.rdoCopyExisting)
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.LocalizationKey = "SFSTText - Destination"
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(5, 65)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(403, 292)
        Me.ThemedGroupBox1.TabIndex = 6
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseApplicationSetting
        Me.ThemedGroupBox1.Title = "Destination"
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.FormHeaderTitle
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
        'UserCopyDialog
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
        Me.Name = "UserCopyDialog"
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
    Friend WithEvents lvUsers As VelmeNex.ZennoRia.UI.Windows.Forms.ListView
    Friend WithEvents colImage As System.Windows.Forms.ColumnHeader
    Friend WithEvents colUser As System.Windows.Forms.ColumnHeader
    Friend WithEvents rdoCopyExisting As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCreateNew As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents colFullName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
End Class
