Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Business


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoleEditor
	Inherits StandardForm

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents ghMain As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RoleEditor))
		Dim ListPopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings()
		Me.RolesBO = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSRolesBO(Me.components)
		Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
		Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
		Me.ghMain = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
		Me.tvPermissions = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckedTreeView()
		Me.imgListMain = New System.Windows.Forms.ImageList(Me.components)
		Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
		Me.txtRoleDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
		Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
		Me.txtRole = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
		Me.Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
		Me.ThemedGroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
		Me.pnlPermissionInfo = New System.Windows.Forms.Panel()
		Me.grpAuditing = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
		Me.chkPermAuditData = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
		Me.chkPermAuditApp = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
		Me.grpActions = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
		Me.cboAction = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
		Me.Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
		Me.grpRestriction = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
		Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
		Me.cboWorkstation = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
		Me.cboRestriction = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
		Me.picContext = New System.Windows.Forms.PictureBox()
		Me.RolesXPermissionsBO = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSRolesXPermissionsBO(Me.components)
		Me.PermissionsBO = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSPermissionsBO(Me.components)
		Me.TabControl1 = New VelmeNex.ZennoRia.UI.Windows.Forms.TabControl()
		Me.tabRoleInfo = New VelmeNex.ZennoRia.UI.Windows.Forms.TabPage()
		Me.ThemedGroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
		Me.chkAuditData = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
		Me.chkAuditApp = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
		Me.ThemedPanel2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
		Me.tabPermissions = New VelmeNex.ZennoRia.UI.Windows.Forms.TabPage()
		Me.ThemedPanel3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
		Me.RestrictionItems = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionItemsBO(Me.components)
		Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
		CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ThemedGroupBox1.SuspendLayout()
		CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ThemedGroupBox2.SuspendLayout()
		Me.pnlPermissionInfo.SuspendLayout()
		CType(Me.grpAuditing, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpAuditing.SuspendLayout()
		CType(Me.grpActions, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpActions.SuspendLayout()
		CType(Me.grpRestriction, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpRestriction.SuspendLayout()
		CType(Me.picContext, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabControl1.SuspendLayout()
		Me.tabRoleInfo.SuspendLayout()
		CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ThemedGroupBox3.SuspendLayout()
		Me.tabPermissions.SuspendLayout()
		Me.ThemedPanel3.SuspendLayout()
		Me.ThemedPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'RolesBO
		'
		Me.RolesBO.ParentContainer = Me
		Me.RolesBO.RowVersionOrTimestampColumn = "rl_version"
		Me.RolesBO.SynchronizingObject = Me
		Me.RolesBO.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.UseOriginalData
		'
		'cmdSave
		'
		Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSave.LocalizationKey = "SFSTLabel - Save"
		Me.cmdSave.Location = New System.Drawing.Point(443, 466)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.ParentContainer = Me
		Me.cmdSave.Size = New System.Drawing.Size(75, 23)
		Me.cmdSave.TabIndex = 0
		Me.cmdSave.Text = "&Save"
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.LocalizationKey = "SFSTLabel - Cancel"
		Me.cmdCancel.Location = New System.Drawing.Point(524, 466)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.ParentContainer = Me
		Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
		Me.cmdCancel.TabIndex = 1
		Me.cmdCancel.Text = "Cancel"
		'
		'ghMain
		'
		Me.ghMain.DetailText = "Maintain the role information below."
		Me.ghMain.Dock = System.Windows.Forms.DockStyle.Top
		Me.ghMain.HeaderImage = CType(resources.GetObject("ghMain.HeaderImage"), System.Drawing.Image)
		Me.ghMain.Location = New System.Drawing.Point(0, 0)
		Me.ghMain.Name = "ghMain"
		Me.ghMain.ParentContainer = Me
		Me.ghMain.PropertyToLocalize = "Title"
		Me.ghMain.Size = New System.Drawing.Size(610, 60)
		Me.ghMain.TabIndex = 0
		Me.ghMain.TabStop = False
		Me.ghMain.Title = "Role Item Maintenance"
		Me.ghMain.UseAlternateThemeColors = True
		'
		'tvPermissions
		'
		Me.tvPermissions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
							Or System.Windows.Forms.AnchorStyles.Left) _
							Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tvPermissions.HideSelection = False
		Me.tvPermissions.ImageIndex = 0
		Me.tvPermissions.ImageList = Me.imgListMain
		Me.tvPermissions.Location = New System.Drawing.Point(7, 18)
		Me.tvPermissions.Name = "tvPermissions"
		Me.tvPermissions.SelectedImageIndex = 0
		Me.tvPermissions.ShowNodeToolTips = True
		Me.tvPermissions.Size = New System.Drawing.Size(259, 332)
		Me.tvPermissions.TabIndex = 0
		'
		'imgListMain
		'
		Me.imgListMain.ImageStream = CType(resources.GetObject("imgListMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imgListMain.TransparentColor = System.Drawing.Color.Transparent
		Me.imgListMain.Images.SetKeyName(0, "Permissions")
		Me.imgListMain.Images.SetKeyName(1, "Permission")
		Me.imgListMain.Images.SetKeyName(2, "Granted")
		Me.imgListMain.Images.SetKeyName(3, "Blocked")
		Me.imgListMain.Images.SetKeyName(4, "Permission Category")
		Me.imgListMain.Images.SetKeyName(5, "ReadOnly")
		'
		'ThemedGroupBox1
		'
		Me.ThemedGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
							Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.ThemedGroupBox1.Controls.Add(Me.txtRoleDescription)
		Me.ThemedGroupBox1.Controls.Add(Me.Label1)
		Me.ThemedGroupBox1.Controls.Add(Me.txtRole)
		Me.ThemedGroupBox1.Controls.Add(Me.Label3)
		Me.ThemedGroupBox1.FillBody = False
		Me.ThemedGroupBox1.LocalizationKey = "SFSTText - Role Information"
		Me.ThemedGroupBox1.Location = New System.Drawing.Point(2, 4)
		Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
		Me.ThemedGroupBox1.ParentContainer = Me
		Me.ThemedGroupBox1.Size = New System.Drawing.Size(589, 103)
		Me.ThemedGroupBox1.TabIndex = 0
		Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
		Me.ThemedGroupBox1.Title = "Role Information"
		Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.DividerBar
		Me.ThemedGroupBox1.TransparentBackground = False
		'
		'txtRoleDescription
		'
		Me.txtRoleDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
							Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtRoleDescription.BindingEditable = True
		Me.txtRoleDescription.BindingField = "rl_Description"
		Me.txtRoleDescription.BusinessObject = Me.RolesBO
		Me.txtRoleDescription.BusinessObjectEvaluated = True
		Me.txtRoleDescription.Location = New System.Drawing.Point(86, 48)
		Me.txtRoleDescription.Multiline = True
		Me.txtRoleDescription.Name = "txtRoleDescription"
		Me.txtRoleDescription.Size = New System.Drawing.Size(487, 44)
		Me.txtRoleDescription.TabIndex = 3
		'
		'Label1
		'
		Me.Label1.IgnoreManageReadOnlyState = True
		Me.Label1.LocalizationKey = "SFSTLabel - Role:"
		Me.Label1.Location = New System.Drawing.Point(11, 25)
		Me.Label1.Name = "Label1"
		Me.Label1.ParentContainer = Me
		Me.Label1.Size = New System.Drawing.Size(69, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Role:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtRole
		'
		Me.txtRole.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
							Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtRole.BindingEditable = True
		Me.txtRole.BindingField = "rl_Role"
		Me.txtRole.BusinessObject = Me.RolesBO
		Me.txtRole.BusinessObjectEvaluated = True
		Me.txtRole.Location = New System.Drawing.Point(86, 21)
		Me.txtRole.Name = "txtRole"
		Me.txtRole.Size = New System.Drawing.Size(487, 20)
		Me.txtRole.TabIndex = 1
		'
		'Label3
		'
		Me.Label3.IgnoreManageReadOnlyState = True
		Me.Label3.LocalizationKey = "SFSTLabel - Description:"
		Me.Label3.Location = New System.Drawing.Point(11, 48)
		Me.Label3.Name = "Label3"
		Me.Label3.ParentContainer = Me
		Me.Label3.Size = New System.Drawing.Size(69, 13)
		Me.Label3.TabIndex = 2
		Me.Label3.Text = "Description:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ThemedGroupBox2
		'
		Me.ThemedGroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
							Or System.Windows.Forms.AnchorStyles.Left) _
							Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ThemedGroupBox2.Controls.Add(Me.tvPermissions)
		Me.ThemedGroupBox2.Controls.Add(Me.pnlPermissionInfo)
		Me.ThemedGroupBox2.FillBody = False
		Me.ThemedGroupBox2.Location = New System.Drawing.Point(3, 4)
		Me.ThemedGroupBox2.Name = "ThemedGroupBox2"
		Me.ThemedGroupBox2.ParentContainer = Me
		Me.ThemedGroupBox2.Size = New System.Drawing.Size(589, 358)
		Me.ThemedGroupBox2.TabIndex = 1
		Me.ThemedGroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
		Me.ThemedGroupBox2.Title = "Permissions"
		Me.ThemedGroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.DividerBar
		Me.ThemedGroupBox2.TransparentBackground = False
		'
		'pnlPermissionInfo
		'
		Me.pnlPermissionInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pnlPermissionInfo.Controls.Add(Me.grpAuditing)
		Me.pnlPermissionInfo.Controls.Add(Me.grpActions)
		Me.pnlPermissionInfo.Controls.Add(Me.grpRestriction)
		Me.pnlPermissionInfo.Location = New System.Drawing.Point(272, 18)
		Me.pnlPermissionInfo.Name = "pnlPermissionInfo"
		Me.pnlPermissionInfo.Size = New System.Drawing.Size(312, 336)
		Me.pnlPermissionInfo.TabIndex = 5
		'
		'grpAuditing
		'
		Me.grpAuditing.Controls.Add(Me.chkPermAuditData)
		Me.grpAuditing.Controls.Add(Me.chkPermAuditApp)
		Me.grpAuditing.FillBody = False
		Me.grpAuditing.LocalizationKey = "SFSTLabel - Auditing"
		Me.grpAuditing.Location = New System.Drawing.Point(0, 53)
		Me.grpAuditing.Name = "grpAuditing"
		Me.grpAuditing.ParentContainer = Me
		Me.grpAuditing.Size = New System.Drawing.Size(310, 69)
		Me.grpAuditing.TabIndex = 4
		Me.grpAuditing.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
		Me.grpAuditing.Title = "Auditing"
		Me.grpAuditing.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpAuditing.TitleShadow = False
		Me.grpAuditing.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.DividerBar
		Me.grpAuditing.TitleTextColor = System.Drawing.SystemColors.Highlight
		Me.grpAuditing.TransparentBackground = False
		'
		'chkPermAuditData
		'
		Me.chkPermAuditData.AutoSize = True
		Me.chkPermAuditData.BusinessObjectEvaluated = True
		Me.chkPermAuditData.Enabled = False
		Me.chkPermAuditData.IgnoreManageReadOnlyState = True
		Me.chkPermAuditData.LocalizationKey = "SFSTText - AuditDataEvents"
		Me.chkPermAuditData.Location = New System.Drawing.Point(7, 43)
		Me.chkPermAuditData.Name = "chkPermAuditData"
		Me.chkPermAuditData.ParentContainer = Me
		Me.chkPermAuditData.Size = New System.Drawing.Size(195, 17)
		Me.chkPermAuditData.TabIndex = 1
		Me.chkPermAuditData.Text = "Audit data events for this permission"
		'
		'chkPermAuditApp
		'
		Me.chkPermAuditApp.AutoSize = True
		Me.chkPermAuditApp.BusinessObjectEvaluated = True
		Me.chkPermAuditApp.Enabled = False
		Me.chkPermAuditApp.IgnoreManageReadOnlyState = True
		Me.chkPermAuditApp.LocalizationKey = "SFSTText - AuditAppEvents"
		Me.chkPermAuditApp.Location = New System.Drawing.Point(7, 22)
		Me.chkPermAuditApp.Name = "chkPermAuditApp"
		Me.chkPermAuditApp.ParentContainer = Me
		Me.chkPermAuditApp.Size = New System.Drawing.Size(225, 17)
		Me.chkPermAuditApp.TabIndex = 0
		Me.chkPermAuditApp.Text = "Audit application events for this permission"
		'
		'grpActions
		'
		Me.grpActions.Controls.Add(Me.cboAction)
		Me.grpActions.Controls.Add(Me.Label5)
		Me.grpActions.FillBody = False
		Me.grpActions.LocalizationKey = "SFSTText - DefaultAction"
		Me.grpActions.Location = New System.Drawing.Point(0, 0)
		Me.grpActions.Name = "grpActions"
		Me.grpActions.ParentContainer = Me
		Me.grpActions.Size = New System.Drawing.Size(310, 51)
		Me.grpActions.TabIndex = 1
		Me.grpActions.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
		Me.grpActions.Title = "Default Action"
		Me.grpActions.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpActions.TitleShadow = False
		Me.grpActions.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.DividerBar
		Me.grpActions.TitleTextColor = System.Drawing.SystemColors.Highlight
		Me.grpActions.TransparentBackground = False
		'
		'cboAction
		'
		Me.cboAction.BusinessObjectEvaluated = True
		Me.cboAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboAction.EnumSeparatePascalCase = True
		Me.cboAction.FormattingEnabled = True
		Me.cboAction.IgnoreManageReadOnlyState = True
		Me.cboAction.Location = New System.Drawing.Point(7, 20)
		Me.cboAction.Name = "cboAction"
		Me.cboAction.ParentContainer = Me
		Me.cboAction.PopulationEnumName = "VelmeNex.ZennoRia.Security.PermissionAction"
		Me.cboAction.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.FromEnum
		Me.cboAction.Size = New System.Drawing.Size(296, 21)
		Me.cboAction.TabIndex = 0
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.IgnoreManageReadOnlyState = True
		Me.Label5.Location = New System.Drawing.Point(7, 120)
		Me.Label5.Name = "Label5"
		Me.Label5.ParentContainer = Me
		Me.Label5.Size = New System.Drawing.Size(74, 13)
		Me.Label5.TabIndex = 3
		Me.Label5.Text = "Message Key:"
		'
		'grpRestriction
		'
		Me.grpRestriction.Controls.Add(Me.Label2)
		Me.grpRestriction.Controls.Add(Me.cboWorkstation)
		Me.grpRestriction.Controls.Add(Me.cboRestriction)
		Me.grpRestriction.Controls.Add(Me.picContext)
		Me.grpRestriction.FillBody = False
		Me.grpRestriction.LocalizationKey = "SFSTText - Restriction"
		Me.grpRestriction.Location = New System.Drawing.Point(0, 124)
		Me.grpRestriction.Name = "grpRestriction"
		Me.grpRestriction.ParentContainer = Me
		Me.grpRestriction.Size = New System.Drawing.Size(310, 207)
		Me.grpRestriction.TabIndex = 2
		Me.grpRestriction.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
		Me.grpRestriction.Title = "Restriction"
		Me.grpRestriction.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpRestriction.TitleShadow = False
		Me.grpRestriction.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.DividerBar
		Me.grpRestriction.TitleTextColor = System.Drawing.SystemColors.Highlight
		Me.grpRestriction.TransparentBackground = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.IgnoreManageReadOnlyState = True
		Me.Label2.LocalizationKey = "SFSTLabel - Workstation"
		Me.Label2.Location = New System.Drawing.Point(7, 47)
		Me.Label2.Name = "Label2"
		Me.Label2.ParentContainer = Me
		Me.Label2.Size = New System.Drawing.Size(67, 13)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "Workstation:"
		'
		'cboWorkstation
		'
		Me.cboWorkstation.BusinessObjectEvaluated = True
		Me.cboWorkstation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboWorkstation.FormattingEnabled = True
		Me.cboWorkstation.Location = New System.Drawing.Point(124, 43)
		Me.cboWorkstation.Name = "cboWorkstation"
		Me.cboWorkstation.ParentContainer = Me
		Me.cboWorkstation.Size = New System.Drawing.Size(179, 21)
		Me.cboWorkstation.TabIndex = 2
		'
		'cboRestriction
		'
		Me.cboRestriction.BusinessObjectEvaluated = True
		Me.cboRestriction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboRestriction.Location = New System.Drawing.Point(7, 17)
		Me.cboRestriction.Name = "cboRestriction"
		Me.cboRestriction.ParentContainer = Me
		ListPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionsBO"
		ListPopulationSettings1.DisplayFieldNames.AddRange(New String() {"rs_Name"})
		ListPopulationSettings1.DropDownFormatString = ""
		ListPopulationSettings1.FormatString = "{0}"
		ListPopulationSettings1.MethodToExecute = "FillAll;System.Int32"
		ListPopulationSettings1.ValueMember = "rs_pk"
		Me.cboRestriction.PopulationDataSourceSettings = ListPopulationSettings1
		Me.cboRestriction.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.FromOtherDataSource
		Me.cboRestriction.Size = New System.Drawing.Size(296, 21)
		Me.cboRestriction.TabIndex = 1
		Me.cboRestriction.TopMostItem.TopMostDescription = "(none)"
		Me.cboRestriction.TopMostItem.TopMostValue = "0"
		'
		'picContext
		'
		Me.picContext.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picContext.Location = New System.Drawing.Point(7, 73)
		Me.picContext.Name = "picContext"
		Me.picContext.Size = New System.Drawing.Size(296, 124)
		Me.picContext.TabIndex = 1
		Me.picContext.TabStop = False
		'
		'RolesXPermissionsBO
		'
		Me.RolesXPermissionsBO.ParentBusinessObject = Me.RolesBO
		Me.RolesXPermissionsBO.ParentContainer = Me
		Me.RolesXPermissionsBO.SynchronizingObject = Me
		Me.RolesXPermissionsBO.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		'
		'PermissionsBO
		'
		Me.PermissionsBO.ParentContainer = Me
		Me.PermissionsBO.RowVersionOrTimestampColumn = "pm_version"
		Me.PermissionsBO.SynchronizingObject = Me
		Me.PermissionsBO.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.UseOriginalData
		'
		'TabControl1
		'
		Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
							Or System.Windows.Forms.AnchorStyles.Left) _
							Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TabControl1.Controls.Add(Me.tabRoleInfo)
		Me.TabControl1.Controls.Add(Me.tabPermissions)
		Me.TabControl1.Location = New System.Drawing.Point(4, 62)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.ParentContainer = Me
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(603, 392)
		Me.TabControl1.TabIndex = 4
		Me.TabControl1.TabPages.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.TabPage() {Me.tabRoleInfo, Me.tabPermissions})
		'
		'tabRoleInfo
		'
		Me.tabRoleInfo.Controls.Add(Me.ThemedGroupBox3)
		Me.tabRoleInfo.Controls.Add(Me.ThemedGroupBox1)
		Me.tabRoleInfo.Controls.Add(Me.ThemedPanel2)
		Me.tabRoleInfo.Location = New System.Drawing.Point(4, 22)
		Me.tabRoleInfo.Name = "tabRoleInfo"
		Me.tabRoleInfo.ParentContainer = Me
		Me.tabRoleInfo.Size = New System.Drawing.Size(595, 366)
		Me.tabRoleInfo.TabIndex = 0
		Me.tabRoleInfo.Text = "Role Information"
		Me.tabRoleInfo.UseVisualStyleBackColor = True
		'
		'ThemedGroupBox3
		'
		Me.ThemedGroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
							Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.ThemedGroupBox3.Controls.Add(Me.chkAuditData)
		Me.ThemedGroupBox3.Controls.Add(Me.chkAuditApp)
		Me.ThemedGroupBox3.FillBody = False
		Me.ThemedGroupBox3.LocalizationKey = "SFSTLabel - Auditing"
		Me.ThemedGroupBox3.Location = New System.Drawing.Point(2, 120)
		Me.ThemedGroupBox3.Name = "ThemedGroupBox3"
		Me.ThemedGroupBox3.ParentContainer = Me
		Me.ThemedGroupBox3.Size = New System.Drawing.Size(589, 76)
		Me.ThemedGroupBox3.TabIndex = 4
		Me.ThemedGroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
		Me.ThemedGroupBox3.Title = "Auditing"
		Me.ThemedGroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.DividerBar
		Me.ThemedGroupBox3.TransparentBackground = False
		'
		'chkAuditData
		'
		Me.chkAuditData.AutoSize = True
		Me.chkAuditData.BindingField = "rl_AlwaysAuditData"
		Me.chkAuditData.BusinessObject = Me.RolesBO
		Me.chkAuditData.BusinessObjectEvaluated = True
		Me.chkAuditData.Enabled = False
		Me.chkAuditData.IgnoreManageReadOnlyState = True
		Me.chkAuditData.LocalizationKey = "SFSTLabel - Always Audit Data Permission"
		Me.chkAuditData.Location = New System.Drawing.Point(86, 45)
		Me.chkAuditData.Name = "chkAuditData"
		Me.chkAuditData.ParentContainer = Me
		Me.chkAuditData.Size = New System.Drawing.Size(198, 17)
		Me.chkAuditData.TabIndex = 13
		Me.chkAuditData.Text = "Always audit data events for this role"
		'
		'chkAuditApp
		'
		Me.chkAuditApp.AutoSize = True
		Me.chkAuditApp.BindingField = "rl_AlwaysAuditApp"
		Me.chkAuditApp.BusinessObject = Me.RolesBO
		Me.chkAuditApp.BusinessObjectEvaluated = True
		Me.chkAuditApp.Enabled = False
		Me.chkAuditApp.IgnoreManageReadOnlyState = True
		Me.chkAuditApp.LocalizationKey = "SFSTLabel - Always Audit App Permission"
		Me.chkAuditApp.Location = New System.Drawing.Point(86, 24)
		Me.chkAuditApp.Name = "chkAuditApp"
		Me.chkAuditApp.ParentContainer = Me
		Me.chkAuditApp.Size = New System.Drawing.Size(228, 17)
		Me.chkAuditApp.TabIndex = 12
		Me.chkAuditApp.Text = "Always audit application events for this role"
		'
		'ThemedPanel2
		'
		Me.ThemedPanel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ThemedPanel2.Location = New System.Drawing.Point(0, 0)
		Me.ThemedPanel2.Name = "ThemedPanel2"
		Me.ThemedPanel2.RenderAsSolidBackground = True
		Me.ThemedPanel2.Size = New System.Drawing.Size(595, 366)
		Me.ThemedPanel2.TabIndex = 5
		'
		'tabPermissions
		'
		Me.tabPermissions.Controls.Add(Me.ThemedPanel3)
		Me.tabPermissions.Location = New System.Drawing.Point(4, 22)
		Me.tabPermissions.Name = "tabPermissions"
		Me.tabPermissions.ParentContainer = Me
		Me.tabPermissions.Size = New System.Drawing.Size(595, 366)
		Me.tabPermissions.TabIndex = 1
		Me.tabPermissions.Text = "Permissions"
		Me.tabPermissions.UseVisualStyleBackColor = True
		Me.tabPermissions.Visible = False
		'
		'ThemedPanel3
		'
		Me.ThemedPanel3.Controls.Add(Me.ThemedGroupBox2)
		Me.ThemedPanel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ThemedPanel3.Location = New System.Drawing.Point(0, 0)
		Me.ThemedPanel3.Name = "ThemedPanel3"
		Me.ThemedPanel3.RenderAsSolidBackground = True
		Me.ThemedPanel3.Size = New System.Drawing.Size(595, 366)
		Me.ThemedPanel3.TabIndex = 8
		'
		'RestrictionItems
		'
		Me.RestrictionItems.ParentContainer = Me
		Me.RestrictionItems.RowVersionOrTimestampColumn = "ri_Version"
		Me.RestrictionItems.SynchronizingObject = Me
		Me.RestrictionItems.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.UseOriginalData
		'
		'ThemedPanel1
		'
		Me.ThemedPanel1.Controls.Add(Me.cmdSave)
		Me.ThemedPanel1.Controls.Add(Me.TabControl1)
		Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
		Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
		Me.ThemedPanel1.Name = "ThemedPanel1"
		Me.ThemedPanel1.RenderAsSolidBackground = True
		Me.ThemedPanel1.Size = New System.Drawing.Size(610, 502)
		Me.ThemedPanel1.TabIndex = 5
		'
		'RoleEditor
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
		Me.ClientSize = New System.Drawing.Size(610, 502)
		Me.ControlBox = False
		Me.Controls.Add(Me.ghMain)
		Me.Controls.Add(Me.ThemedPanel1)
		Me.ErrorProviderRequiredFieldDescKey = "SFSTText - ErrorProviderRequiredFieldDescKey"
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.IncludeInFormUndoType = VelmeNex.ZennoRia.Business.IncludeInFormTypeOptions.IncludeInAddNewAndUndo
		Me.MinimumSize = New System.Drawing.Size(618, 536)
		Me.Name = "RoleEditor"
		Me.PrimaryBusinessObject = Me.RolesBO
		Me.RegistryRepositoryKey = "HKEY_CURRENT_USER\Software\VelmeNex\Security\Editor\RoleEditor"
		Me.RememberFormLocation = False
		Me.RememberFormMaximizedState = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = ChrW(160)
		CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ThemedGroupBox1.ResumeLayout(False)
		Me.ThemedGroupBox1.PerformLayout()
		CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ThemedGroupBox2.ResumeLayout(False)
		Me.pnlPermissionInfo.ResumeLayout(False)
		CType(Me.grpAuditing, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpAuditing.ResumeLayout(False)
		Me.grpAuditing.PerformLayout()
		CType(Me.grpActions, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpActions.ResumeLayout(False)
		Me.grpActions.PerformLayout()
		CType(Me.grpRestriction, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpRestriction.ResumeLayout(False)
		Me.grpRestriction.PerformLayout()
		CType(Me.picContext, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabControl1.ResumeLayout(False)
		Me.tabRoleInfo.ResumeLayout(False)
		CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ThemedGroupBox3.ResumeLayout(False)
		Me.ThemedGroupBox3.PerformLayout()
		Me.tabPermissions.ResumeLayout(False)
		Me.ThemedPanel3.ResumeLayout(False)
		Me.ThemedPanel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub    
#Region "Properites and Attributes"

	' Misc
       Friend WithEvents RolesBO As BusinessObjects.SFSRolesBO
	Friend WithEvents tvPermissions As CheckedTreeView
	Friend WithEvents txtRole As Textbox
	Friend WithEvents txtRoleDescription As Textbox
	Friend WithEvents RolesXPermissionsBO As Security.BusinessObjects.SFSRolesXPermissionsBO
	Friend WithEvents PermissionsBO As Security.BusinessObjects.SFSPermissionsBO
	Friend WithEvents picContext As System.Windows.Forms.PictureBox
	Friend WithEvents cboAction As Windows.Forms.ComboBox
	Friend WithEvents cboRestriction As Windows.Forms.ComboBox
	Friend WithEvents cboWorkstation As Windows.Forms.ComboBox
	Friend WithEvents pnlPermissionInfo As System.Windows.Forms.Panel
       Friend WithEvents RestrictionItems As BusinessObjects.SFSRestrictionItemsBO
	Friend WithEvents imgListMain As System.Windows.Forms.ImageList
	Private WithEvents cmdSave As Windows.Forms.Button
	Private WithEvents cmdCancel As Windows.Forms.Button
	Private WithEvents ThemedGroupBox1 As Windows.Forms.ThemedGroupBox
	Private WithEvents Label1 As Windows.Forms.Label
	Private WithEvents Label3 As Windows.Forms.Label
	Private WithEvents ThemedGroupBox2 As Windows.Forms.ThemedGroupBox
	Private WithEvents grpRestriction As Windows.Forms.ThemedGroupBox
	Private WithEvents grpActions As Windows.Forms.ThemedGroupBox
	Private WithEvents Label5 As Windows.Forms.Label
	Private WithEvents grpAuditing As Windows.Forms.ThemedGroupBox
	Private WithEvents chkPermAuditData As Windows.Forms.CheckBox
	Private WithEvents chkPermAuditApp As Windows.Forms.CheckBox
	Private WithEvents TabControl1 As Windows.Forms.TabControl
	Private WithEvents tabRoleInfo As Windows.Forms.TabPage
	Private WithEvents tabPermissions As Windows.Forms.TabPage
	Private WithEvents ThemedGroupBox3 As Windows.Forms.ThemedGroupBox
	Private WithEvents chkAuditData As Windows.Forms.CheckBox
	Private WithEvents chkAuditApp As Windows.Forms.CheckBox
	Private WithEvents Label2 As Windows.Forms.Label
	Friend WithEvents ThemedPanel1 As Windows.Forms.ThemedPanel
	Friend WithEvents ThemedPanel2 As Windows.Forms.ThemedPanel
	Friend WithEvents ThemedPanel3 As Windows.Forms.ThemedPanel

#End Region
End Class
