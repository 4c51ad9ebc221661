Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserEditor
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserEditor))
        Dim ListPopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings()
        Me.ghMain = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.UsersBO = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersBO(Me.components)
        Me.txtPasswordConfirm = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.Label4 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtPassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtUserName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.chkIsActive = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.chkNextLogin = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.txtLastName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.Label6 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label7 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtMiddleName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.txtFirstName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.Label8 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.dtDeactivateAfter = New VelmeNex.ZennoRia.UI.Windows.Forms.DateTimePicker()
        Me.chkDeactivateAfter = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.chkAuditData = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.tsSessionTimeout = New VelmeNex.ZennoRia.Security.TimeSpanEditor()
        Me.chkUserCannotChangePassword = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.chkWindowsAuth = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.chkSessionTimout = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.chkPWNeverExpires = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.chkAdministrator = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.ThemedGroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.Textbox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.Label9 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.ThemedGroupBox6 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.ThemedGroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.tcUsers = New System.Windows.Forms.TabControl()
        Me.pgUserInfo = New System.Windows.Forms.TabPage()
        Me.ThemedPanel2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        Me.pgRoles = New System.Windows.Forms.TabPage()
        Me.ThemedGroupBox5 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.tvRoles = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckedTreeView()
        Me.imgListMain = New System.Windows.Forms.ImageList(Me.components)
        Me.pgPermissions = New System.Windows.Forms.TabPage()
        Me.ThemedGroupBox4 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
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
        Me.tvPermissions = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckedTreeView()
        Me.UsersXPermissionsBO = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersXPermissionsBO(Me.components)
        Me.UsersXRolesBO = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersXRolesBO(Me.components)
        Me.RolesBO = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSRolesBO(Me.components)
        Me.RestrictionItems = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionItemsBO(Me.components)
        Me.Permissions = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSPermissionsBO(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        Me.lnkExtendedInformation = New VelmeNex.ZennoRia.UI.Windows.Forms.LinkLabel()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox1.SuspendLayout()
        CType(Me.tsSessionTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox2.SuspendLayout()
        CType(Me.ThemedGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox3.SuspendLayout()
        Me.tcUsers.SuspendLayout()
        Me.pgUserInfo.SuspendLayout()
        Me.ThemedPanel2.SuspendLayout()
        Me.pgRoles.SuspendLayout()
        CType(Me.ThemedGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox5.SuspendLayout()
        Me.pgPermissions.SuspendLayout()
        CType(Me.ThemedGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox4.SuspendLayout()
        Me.pnlPermissionInfo.SuspendLayout()
        CType(Me.grpAuditing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuditing.SuspendLayout()
        CType(Me.grpActions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpActions.SuspendLayout()
        CType(Me.grpRestriction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRestriction.SuspendLayout()
        CType(Me.picContext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ghMain
        '
        Me.ghMain.DetailText = "Maintain the user information below."
        Me.ghMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.ghMain.HeaderImage = CType(resources.GetObject("ghMain.HeaderImage"), System.Drawing.Image)
        Me.ghMain.Location = New System.Drawing.Point(0, 0)
        Me.ghMain.Name = "ghMain"
        Me.ghMain.ParentContainer = Me
        Me.ghMain.PropertyToLocalize = "Title"
        Me.ghMain.Size = New System.Drawing.Size(672, 60)
        Me.ghMain.TabIndex = 0
        Me.ghMain.TabStop = False
        Me.ghMain.Title = "User Item Maintenance"
        Me.ghMain.UseAlternateThemeColors = True
        '
        'UsersBO
        '
        Me.UsersBO.IgnorePasswordMinAge = False
        Me.UsersBO.ParentContainer = Me
        Me.UsersBO.RowVersionOrTimestampColumn = "us_Version"
        Me.UsersBO.SynchronizingObject = Me
        Me.UsersBO.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.RowByPrimaryKey
        '
        'txtPasswordConfirm
        '
        Me.txtPasswordConfirm.BindingEditable = True
        Me.txtPasswordConfirm.BindingField = "us_ConfirmPassword"
        Me.txtPasswordConfirm.BusinessObject = Me.UsersBO
        Me.txtPasswordConfirm.BusinessObjectEvaluated = True
        Me.txtPasswordConfirm.Enabled = False
        Me.txtPasswordConfirm.Location = New System.Drawing.Point(106, 73)
        Me.txtPasswordConfirm.Name = "txtPasswordConfirm"
        Me.txtPasswordConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPasswordConfirm.Size = New System.Drawing.Size(205, 20)
        Me.txtPasswordConfirm.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.IgnoreManageReadOnlyState = True
        Me.Label4.LocalizationKey = "SFSTLabel - Confirm:"
        Me.Label4.Location = New System.Drawing.Point(5, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.ParentContainer = Me
        Me.Label4.Size = New System.Drawing.Size(95, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Confirm:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPassword
        '
        Me.txtPassword.BindingEditable = True
        Me.txtPassword.BindingField = "us_PasswordPlainText"
        Me.txtPassword.BusinessObject = Me.UsersBO
        Me.txtPassword.BusinessObjectEvaluated = True
        Me.txtPassword.Location = New System.Drawing.Point(106, 47)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword.Size = New System.Drawing.Size(205, 20)
        Me.txtPassword.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.IgnoreManageReadOnlyState = True
        Me.Label3.LocalizationKey = "SFSTLabel - Password:"
        Me.Label3.Location = New System.Drawing.Point(5, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.ParentContainer = Me
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Password:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserName
        '
        Me.txtUserName.BindingEditable = True
        Me.txtUserName.BindingField = "us_Username"
        Me.txtUserName.BusinessObject = Me.UsersBO
        Me.txtUserName.BusinessObjectEvaluated = True
        Me.txtUserName.Location = New System.Drawing.Point(106, 21)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(205, 20)
        Me.txtUserName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.LocalizationKey = "SFSTLabel - User Name:"
        Me.Label1.Location = New System.Drawing.Point(5, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Username:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkIsActive
        '
        Me.chkIsActive.AutoSize = True
        Me.chkIsActive.BindingField = "us_IsInactive"
        Me.chkIsActive.BusinessObject = Me.UsersBO
        Me.chkIsActive.BusinessObjectEvaluated = True
        Me.chkIsActive.LocalizationKey = "SFST_CK - Account Inactive"
        Me.chkIsActive.Location = New System.Drawing.Point(19, 26)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.ParentContainer = Me
        Me.chkIsActive.Size = New System.Drawing.Size(116, 17)
        Me.chkIsActive.TabIndex = 0
        Me.chkIsActive.Text = "Account is inactive"
        '
        'chkNextLogin
        '
        Me.chkNextLogin.AutoSize = True
        Me.chkNextLogin.BindingField = "us_UserMustChangePwNextLogin"
        Me.chkNextLogin.BusinessObject = Me.UsersBO
        Me.chkNextLogin.BusinessObjectEvaluated = True
        Me.chkNextLogin.IgnoreManageReadOnlyState = True
        Me.chkNextLogin.LocalizationKey = "SFST_CK - UserMustChangePWNextLogin"
        Me.chkNextLogin.Location = New System.Drawing.Point(19, 99)
        Me.chkNextLogin.Name = "chkNextLogin"
        Me.chkNextLogin.ParentContainer = Me
        Me.chkNextLogin.Size = New System.Drawing.Size(208, 17)
        Me.chkNextLogin.TabIndex = 3
        Me.chkNextLogin.Text = "User must change password next login"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.LocalizationKey = "SFSTLabel - Save"
        Me.cmdSave.Location = New System.Drawing.Point(508, 465)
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
        Me.cmdCancel.Location = New System.Drawing.Point(589, 465)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(71, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        '
        'txtLastName
        '
        Me.txtLastName.BindingEditable = True
        Me.txtLastName.BindingField = "us_LastName"
        Me.txtLastName.BusinessObject = Me.UsersBO
        Me.txtLastName.BusinessObjectEvaluated = True
        Me.txtLastName.Location = New System.Drawing.Point(88, 73)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(217, 20)
        Me.txtLastName.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.IgnoreManageReadOnlyState = True
        Me.Label6.LocalizationKey = "SFSTLabel - Last:"
        Me.Label6.Location = New System.Drawing.Point(5, 77)
        Me.Label6.Name = "Label6"
        Me.Label6.ParentContainer = Me
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Last:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.IgnoreManageReadOnlyState = True
        Me.Label7.LocalizationKey = "SFSTLabel - First:"
        Me.Label7.Location = New System.Drawing.Point(5, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.ParentContainer = Me
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "First:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMiddleName
        '
        Me.txtMiddleName.BindingEditable = True
        Me.txtMiddleName.BindingField = "us_MiddleName"
        Me.txtMiddleName.BusinessObject = Me.UsersBO
        Me.txtMiddleName.BusinessObjectEvaluated = True
        Me.txtMiddleName.Location = New System.Drawing.Point(88, 47)
        Me.txtMiddleName.Name = "txtMiddleName"
        Me.txtMiddleName.Size = New System.Drawing.Size(217, 20)
        Me.txtMiddleName.TabIndex = 3
        '
        'txtFirstName
        '
        Me.txtFirstName.BindingEditable = True
        Me.txtFirstName.BindingField = "us_FirstName"
        Me.txtFirstName.BusinessObject = Me.UsersBO
        Me.txtFirstName.BusinessObjectEvaluated = True
        Me.txtFirstName.Location = New System.Drawing.Point(88, 21)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(217, 20)
        Me.txtFirstName.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.IgnoreManageReadOnlyState = True
        Me.Label8.LocalizationKey = "SFSTLabel - Middle:"
        Me.Label8.Location = New System.Drawing.Point(5, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.ParentContainer = Me
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Middle:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox1.Controls.Add(Me.dtDeactivateAfter)
        Me.ThemedGroupBox1.Controls.Add(Me.chkDeactivateAfter)
        Me.ThemedGroupBox1.Controls.Add(Me.chkAuditData)
        Me.ThemedGroupBox1.Controls.Add(Me.tsSessionTimeout)
        Me.ThemedGroupBox1.Controls.Add(Me.chkUserCannotChangePassword)
        Me.ThemedGroupBox1.Controls.Add(Me.chkWindowsAuth)
        Me.ThemedGroupBox1.Controls.Add(Me.chkSessionTimout)
        Me.ThemedGroupBox1.Controls.Add(Me.chkPWNeverExpires)
        Me.ThemedGroupBox1.Controls.Add(Me.chkIsActive)
        Me.ThemedGroupBox1.Controls.Add(Me.chkNextLogin)
        Me.ThemedGroupBox1.Controls.Add(Me.chkAdministrator)
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.LocalizationKey = "SFSTText - Options"
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(0, 153)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(659, 209)
        Me.ThemedGroupBox1.TabIndex = 2
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Theme
        Me.ThemedGroupBox1.Title = "Options"
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EtchedHeading
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'dtDeactivateAfter
        '
        Me.dtDeactivateAfter.BindingField = "us_DeactivationTime"
        Me.dtDeactivateAfter.BusinessObject = Me.UsersBO
        Me.dtDeactivateAfter.BusinessObjectEvaluated = True
        Me.dtDeactivateAfter.Enabled = False
        Me.dtDeactivateAfter.IgnoreManageReadOnlyState = True
        Me.dtDeactivateAfter.Location = New System.Drawing.Point(346, 46)
        Me.dtDeactivateAfter.Name = "dtDeactivateAfter"
        Me.dtDeactivateAfter.Size = New System.Drawing.Size(235, 20)
        Me.dtDeactivateAfter.TabIndex = 9
        Me.dtDeactivateAfter.Value = New Date(2006, 6, 29, 0, 0, 0, 0)
        '
        'chkDeactivateAfter
        '
        Me.chkDeactivateAfter.AutoSize = True
        Me.chkDeactivateAfter.BindingField = "us_IsDeactivationTimeSet"
        Me.chkDeactivateAfter.BusinessObject = Me.UsersBO
        Me.chkDeactivateAfter.BusinessObjectEvaluated = True
        Me.chkDeactivateAfter.LocalizationKey = "SFST_CK - DeactivateAccount"
        Me.chkDeactivateAfter.Location = New System.Drawing.Point(326, 26)
        Me.chkDeactivateAfter.Name = "chkDeactivateAfter"
        Me.chkDeactivateAfter.ParentContainer = Me
        Me.chkDeactivateAfter.Size = New System.Drawing.Size(144, 17)
        Me.chkDeactivateAfter.TabIndex = 8
        Me.chkDeactivateAfter.Text = "Deactivate account after"
        '
        'chkAuditData
        '
        Me.chkAuditData.AutoSize = True
        Me.chkAuditData.BindingField = "us_AlwaysAuditData"
        Me.chkAuditData.BusinessObject = Me.UsersBO
        Me.chkAuditData.BusinessObjectEvaluated = True
        Me.chkAuditData.LocalizationKey = "SFST_CK - AlwaysAuditData"
        Me.chkAuditData.Location = New System.Drawing.Point(19, 173)
        Me.chkAuditData.Name = "chkAuditData"
        Me.chkAuditData.ParentContainer = Me
        Me.chkAuditData.Size = New System.Drawing.Size(175, 17)
        Me.chkAuditData.TabIndex = 7
        Me.chkAuditData.Text = "Audit data changes for this user"
        Me.chkAuditData.Visible = False
        '
        'tsSessionTimeout
        '
        Me.tsSessionTimeout.BindingField = "us_SessionTimeoutInterval"
        Me.tsSessionTimeout.BusinessObject = Me.UsersBO
        Me.tsSessionTimeout.Enabled = False
        Me.tsSessionTimeout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsSessionTimeout.IgnoreManageUIReadOnlyState = True
        Me.tsSessionTimeout.Location = New System.Drawing.Point(346, 121)
        Me.tsSessionTimeout.Name = "tsSessionTimeout"
        Me.tsSessionTimeout.ParentContainer = Me
        Me.tsSessionTimeout.ShowDays = False
        Me.tsSessionTimeout.Size = New System.Drawing.Size(139, 38)
        Me.tsSessionTimeout.TabIndex = 11
        Me.tsSessionTimeout.Value = 0L
        '
        'chkUserCannotChangePassword
        '
        Me.chkUserCannotChangePassword.AutoSize = True
        Me.chkUserCannotChangePassword.BindingField = "us_UserCannotChangePassword"
        Me.chkUserCannotChangePassword.BusinessObject = Me.UsersBO
        Me.chkUserCannotChangePassword.BusinessObjectEvaluated = True
        Me.chkUserCannotChangePassword.LocalizationKey = "SFST_CK - UserCannotChangePW"
        Me.chkUserCannotChangePassword.Location = New System.Drawing.Point(19, 124)
        Me.chkUserCannotChangePassword.Name = "chkUserCannotChangePassword"
        Me.chkUserCannotChangePassword.ParentContainer = Me
        Me.chkUserCannotChangePassword.Size = New System.Drawing.Size(171, 17)
        Me.chkUserCannotChangePassword.TabIndex = 4
        Me.chkUserCannotChangePassword.Text = "User cannot change password"
        '
        'chkWindowsAuth
        '
        Me.chkWindowsAuth.AutoSize = True
        Me.chkWindowsAuth.BindingField = "us_UseWindowsAuth"
        Me.chkWindowsAuth.BusinessObject = Me.UsersBO
        Me.chkWindowsAuth.BusinessObjectEvaluated = True
        Me.chkWindowsAuth.LocalizationKey = "SFST_CK - UseWindowsAuthentication"
        Me.chkWindowsAuth.Location = New System.Drawing.Point(19, 149)
        Me.chkWindowsAuth.Name = "chkWindowsAuth"
        Me.chkWindowsAuth.ParentContainer = Me
        Me.chkWindowsAuth.Size = New System.Drawing.Size(219, 17)
        Me.chkWindowsAuth.TabIndex = 5
        Me.chkWindowsAuth.Text = "Use Windows authentication for this user"
        '
        'chkSessionTimout
        '
        Me.chkSessionTimout.AutoSize = True
        Me.chkSessionTimout.BindingField = "us_IsSessionTimeoutSet"
        Me.chkSessionTimout.BusinessObject = Me.UsersBO
        Me.chkSessionTimout.BusinessObjectEvaluated = True
        Me.chkSessionTimout.LocalizationKey = "SFST_CK - OverrideSession"
        Me.chkSessionTimout.Location = New System.Drawing.Point(326, 101)
        Me.chkSessionTimout.Name = "chkSessionTimout"
        Me.chkSessionTimout.ParentContainer = Me
        Me.chkSessionTimout.Size = New System.Drawing.Size(232, 17)
        Me.chkSessionTimout.TabIndex = 10
        Me.chkSessionTimout.Text = "Override session timeout (0 = never timeout)"
        '
        'chkPWNeverExpires
        '
        Me.chkPWNeverExpires.AutoSize = True
        Me.chkPWNeverExpires.BindingField = "us_PasswordNeverExpires"
        Me.chkPWNeverExpires.BusinessObject = Me.UsersBO
        Me.chkPWNeverExpires.BusinessObjectEvaluated = True
        Me.chkPWNeverExpires.IgnoreManageReadOnlyState = True
        Me.chkPWNeverExpires.LocalizationKey = "SFST_CK - PasswordNeverExpires"
        Me.chkPWNeverExpires.Location = New System.Drawing.Point(19, 74)
        Me.chkPWNeverExpires.Name = "chkPWNeverExpires"
        Me.chkPWNeverExpires.ParentContainer = Me
        Me.chkPWNeverExpires.Size = New System.Drawing.Size(138, 17)
        Me.chkPWNeverExpires.TabIndex = 2
        Me.chkPWNeverExpires.Text = "Password never expires"
        '
        'chkAdministrator
        '
        Me.chkAdministrator.AutoSize = True
        Me.chkAdministrator.BindingField = "us_IsAdministrator"
        Me.chkAdministrator.BusinessObject = Me.UsersBO
        Me.chkAdministrator.BusinessObjectEvaluated = True
        Me.chkAdministrator.LocalizationKey = "SFST_CK - Administrator"
        Me.chkAdministrator.Location = New System.Drawing.Point(19, 49)
        Me.chkAdministrator.Name = "chkAdministrator"
        Me.chkAdministrator.ParentContainer = Me
        Me.chkAdministrator.Size = New System.Drawing.Size(86, 17)
        Me.chkAdministrator.TabIndex = 1
        Me.chkAdministrator.Text = "Administrator"
        '
        'ThemedGroupBox2
        '
        Me.ThemedGroupBox2.Controls.Add(Me.Textbox1)
        Me.ThemedGroupBox2.Controls.Add(Me.Label9)
        Me.ThemedGroupBox2.Controls.Add(Me.ThemedGroupBox6)
        Me.ThemedGroupBox2.Controls.Add(Me.txtLastName)
        Me.ThemedGroupBox2.Controls.Add(Me.txtFirstName)
        Me.ThemedGroupBox2.Controls.Add(Me.txtMiddleName)
        Me.ThemedGroupBox2.Controls.Add(Me.Label7)
        Me.ThemedGroupBox2.Controls.Add(Me.Label6)
        Me.ThemedGroupBox2.Controls.Add(Me.Label8)
        Me.ThemedGroupBox2.FillBody = False
        Me.ThemedGroupBox2.LocalizationKey = "SFSTText - Name"
        Me.ThemedGroupBox2.Location = New System.Drawing.Point(0, 1)
        Me.ThemedGroupBox2.Name = "ThemedGroupBox2"
        Me.ThemedGroupBox2.ParentContainer = Me
        Me.ThemedGroupBox2.Size = New System.Drawing.Size(320, 146)
        Me.ThemedGroupBox2.TabIndex = 0
        Me.ThemedGroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Theme
        Me.ThemedGroupBox2.Title = "Name"
        Me.ThemedGroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EtchedHeading
        Me.ThemedGroupBox2.TransparentBackground = False
        '
        'Textbox1
        '
        Me.Textbox1.BindingEditable = True
        Me.Textbox1.BindingField = "us_DisplayName"
        Me.Textbox1.BusinessObject = Me.UsersBO
        Me.Textbox1.BusinessObjectEvaluated = True
        Me.Textbox1.Location = New System.Drawing.Point(88, 113)
        Me.Textbox1.MaxLength = 100
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Size = New System.Drawing.Size(217, 20)
        Me.Textbox1.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.IgnoreManageReadOnlyState = True
        Me.Label9.LocalizationKey = "SFSTLabel - DisplayAs"
        Me.Label9.Location = New System.Drawing.Point(5, 117)
        Me.Label9.Name = "Label9"
        Me.Label9.ParentContainer = Me
        Me.Label9.Size = New System.Drawing.Size(81, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Display As:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThemedGroupBox6
        '
        Me.ThemedGroupBox6.FillBody = False
        Me.ThemedGroupBox6.Location = New System.Drawing.Point(8, 101)
        Me.ThemedGroupBox6.Name = "ThemedGroupBox6"
        Me.ThemedGroupBox6.ParentContainer = Me
        Me.ThemedGroupBox6.Size = New System.Drawing.Size(303, 6)
        Me.ThemedGroupBox6.TabIndex = 6
        Me.ThemedGroupBox6.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Theme
        Me.ThemedGroupBox6.Title = ""
        Me.ThemedGroupBox6.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Line
        Me.ThemedGroupBox6.TransparentBackground = False
        '
        'ThemedGroupBox3
        '
        Me.ThemedGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox3.Controls.Add(Me.lnkExtendedInformation)
        Me.ThemedGroupBox3.Controls.Add(Me.txtUserName)
        Me.ThemedGroupBox3.Controls.Add(Me.txtPassword)
        Me.ThemedGroupBox3.Controls.Add(Me.txtPasswordConfirm)
        Me.ThemedGroupBox3.Controls.Add(Me.Label1)
        Me.ThemedGroupBox3.Controls.Add(Me.Label4)
        Me.ThemedGroupBox3.Controls.Add(Me.Label3)
        Me.ThemedGroupBox3.FillBody = False
        Me.ThemedGroupBox3.LocalizationKey = "SFSTText - Login Information"
        Me.ThemedGroupBox3.Location = New System.Drawing.Point(325, 1)
        Me.ThemedGroupBox3.Name = "ThemedGroupBox3"
        Me.ThemedGroupBox3.ParentContainer = Me
        Me.ThemedGroupBox3.Size = New System.Drawing.Size(334, 146)
        Me.ThemedGroupBox3.TabIndex = 1
        Me.ThemedGroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Theme
        Me.ThemedGroupBox3.Title = "Login Information"
        Me.ThemedGroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EtchedHeading
        Me.ThemedGroupBox3.TransparentBackground = False
        '
        'tcUsers
        '
        Me.tcUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcUsers.Controls.Add(Me.pgUserInfo)
        Me.tcUsers.Controls.Add(Me.pgRoles)
        Me.tcUsers.Controls.Add(Me.pgPermissions)
        Me.tcUsers.Location = New System.Drawing.Point(3, 63)
        Me.tcUsers.Name = "tcUsers"
        Me.tcUsers.SelectedIndex = 0
        Me.tcUsers.Size = New System.Drawing.Size(667, 391)
        Me.tcUsers.TabIndex = 1
        '
        'pgUserInfo
        '
        Me.pgUserInfo.Controls.Add(Me.ThemedPanel2)
        Me.pgUserInfo.Location = New System.Drawing.Point(4, 22)
        Me.pgUserInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.pgUserInfo.Name = "pgUserInfo"
        Me.pgUserInfo.Size = New System.Drawing.Size(659, 365)
        Me.pgUserInfo.TabIndex = 0
        Me.pgUserInfo.Text = "User Information"
        Me.pgUserInfo.UseVisualStyleBackColor = True
        '
        'ThemedPanel2
        '
        Me.ThemedPanel2.Controls.Add(Me.ThemedGroupBox3)
        Me.ThemedPanel2.Controls.Add(Me.ThemedGroupBox2)
        Me.ThemedPanel2.Controls.Add(Me.ThemedGroupBox1)
        Me.ThemedPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel2.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel2.Name = "ThemedPanel2"
        Me.ThemedPanel2.RenderAsSolidBackground = True
        Me.ThemedPanel2.Size = New System.Drawing.Size(659, 365)
        Me.ThemedPanel2.TabIndex = 3
        '
        'pgRoles
        '
        Me.pgRoles.Controls.Add(Me.ThemedGroupBox5)
        Me.pgRoles.Location = New System.Drawing.Point(4, 22)
        Me.pgRoles.Name = "pgRoles"
        Me.pgRoles.Size = New System.Drawing.Size(659, 365)
        Me.pgRoles.TabIndex = 1
        Me.pgRoles.Text = "Roles"
        Me.pgRoles.UseVisualStyleBackColor = True
        '
        'ThemedGroupBox5
        '
        Me.ThemedGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox5.Controls.Add(Me.tvRoles)
        Me.ThemedGroupBox5.FillBody = False
        Me.ThemedGroupBox5.LocalizationKey = "SFSTText - Roles"
        Me.ThemedGroupBox5.Location = New System.Drawing.Point(0, 1)
        Me.ThemedGroupBox5.Name = "ThemedGroupBox5"
        Me.ThemedGroupBox5.ParentContainer = Me
        Me.ThemedGroupBox5.Size = New System.Drawing.Size(659, 363)
        Me.ThemedGroupBox5.TabIndex = 0
        Me.ThemedGroupBox5.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Theme
        Me.ThemedGroupBox5.Title = "Roles"
        Me.ThemedGroupBox5.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EtchedHeading
        Me.ThemedGroupBox5.TransparentBackground = False
        '
        'tvRoles
        '
        Me.tvRoles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvRoles.ImageIndex = 0
        Me.tvRoles.ImageList = Me.imgListMain
        Me.tvRoles.Location = New System.Drawing.Point(7, 18)
        Me.tvRoles.Name = "tvRoles"
        Me.tvRoles.SelectedImageIndex = 0
        Me.tvRoles.Size = New System.Drawing.Size(645, 338)
        Me.tvRoles.TabIndex = 0
        '
        'imgListMain
        '
        Me.imgListMain.ImageStream = CType(resources.GetObject("imgListMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListMain.Images.SetKeyName(0, "Granted")
        Me.imgListMain.Images.SetKeyName(1, "Blocked")
        Me.imgListMain.Images.SetKeyName(2, "Roles")
        Me.imgListMain.Images.SetKeyName(3, "Role")
        Me.imgListMain.Images.SetKeyName(4, "Permission Category")
        Me.imgListMain.Images.SetKeyName(5, "Permissions")
        Me.imgListMain.Images.SetKeyName(6, "Permission")
        Me.imgListMain.Images.SetKeyName(7, "ReadOnly")
        '
        'pgPermissions
        '
        Me.pgPermissions.Controls.Add(Me.ThemedGroupBox4)
        Me.pgPermissions.Location = New System.Drawing.Point(4, 22)
        Me.pgPermissions.Name = "pgPermissions"
        Me.pgPermissions.Size = New System.Drawing.Size(659, 365)
        Me.pgPermissions.TabIndex = 2
        Me.pgPermissions.Text = "Permissions"
        Me.pgPermissions.UseVisualStyleBackColor = True
        '
        'ThemedGroupBox4
        '
        Me.ThemedGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox4.Controls.Add(Me.pnlPermissionInfo)
        Me.ThemedGroupBox4.Controls.Add(Me.tvPermissions)
        Me.ThemedGroupBox4.FillBody = False
        Me.ThemedGroupBox4.LocalizationKey = "SFSTText - Permissions"
        Me.ThemedGroupBox4.Location = New System.Drawing.Point(0, 1)
        Me.ThemedGroupBox4.Name = "ThemedGroupBox4"
        Me.ThemedGroupBox4.ParentContainer = Me
        Me.ThemedGroupBox4.Size = New System.Drawing.Size(658, 363)
        Me.ThemedGroupBox4.TabIndex = 0
        Me.ThemedGroupBox4.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Theme
        Me.ThemedGroupBox4.Title = "Permissions"
        Me.ThemedGroupBox4.TitleHeadingGradientBegin = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ThemedGroupBox4.TitleHeadingGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ThemedGroupBox4.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EtchedHeading
        Me.ThemedGroupBox4.TransparentBackground = False
        '
        'pnlPermissionInfo
        '
        Me.pnlPermissionInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPermissionInfo.Controls.Add(Me.grpAuditing)
        Me.pnlPermissionInfo.Controls.Add(Me.grpActions)
        Me.pnlPermissionInfo.Controls.Add(Me.grpRestriction)
        Me.pnlPermissionInfo.Location = New System.Drawing.Point(341, 18)
        Me.pnlPermissionInfo.Name = "pnlPermissionInfo"
        Me.pnlPermissionInfo.Size = New System.Drawing.Size(312, 335)
        Me.pnlPermissionInfo.TabIndex = 6
        '
        'grpAuditing
        '
        Me.grpAuditing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAuditing.Controls.Add(Me.chkPermAuditData)
        Me.grpAuditing.Controls.Add(Me.chkPermAuditApp)
        Me.grpAuditing.FillBody = False
        Me.grpAuditing.LocalizationKey = "SFSTLabel - Auditing"
        Me.grpAuditing.Location = New System.Drawing.Point(0, 53)
        Me.grpAuditing.Name = "grpAuditing"
        Me.grpAuditing.ParentContainer = Me
        Me.grpAuditing.Size = New System.Drawing.Size(310, 69)
        Me.grpAuditing.TabIndex = 4
        Me.grpAuditing.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Theme
        Me.grpAuditing.Title = "Auditing"
        Me.grpAuditing.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAuditing.TitleShadow = False
        Me.grpAuditing.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EtchedHeading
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
        Me.grpActions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpActions.Controls.Add(Me.cboAction)
        Me.grpActions.Controls.Add(Me.Label5)
        Me.grpActions.FillBody = False
        Me.grpActions.LocalizationKey = "SFSTText - DefaultAction"
        Me.grpActions.Location = New System.Drawing.Point(0, 0)
        Me.grpActions.Name = "grpActions"
        Me.grpActions.ParentContainer = Me
        Me.grpActions.Size = New System.Drawing.Size(310, 51)
        Me.grpActions.TabIndex = 1
        Me.grpActions.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Theme
        Me.grpActions.Title = "Default Action"
        Me.grpActions.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpActions.TitleShadow = False
        Me.grpActions.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EtchedHeading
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
        Me.cboAction.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enum
        Me.cboAction.Size = New System.Drawing.Size(296, 21)
        Me.cboAction.Sorted = False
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
        Me.grpRestriction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRestriction.Controls.Add(Me.Label2)
        Me.grpRestriction.Controls.Add(Me.cboWorkstation)
        Me.grpRestriction.Controls.Add(Me.cboRestriction)
        Me.grpRestriction.Controls.Add(Me.picContext)
        Me.grpRestriction.FillBody = False
        Me.grpRestriction.LocalizationKey = "SFSTText - Restriction"
        Me.grpRestriction.Location = New System.Drawing.Point(0, 124)
        Me.grpRestriction.Name = "grpRestriction"
        Me.grpRestriction.ParentContainer = Me
        Me.grpRestriction.Size = New System.Drawing.Size(310, 208)
        Me.grpRestriction.TabIndex = 2
        Me.grpRestriction.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Theme
        Me.grpRestriction.Title = "Restriction"
        Me.grpRestriction.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRestriction.TitleShadow = False
        Me.grpRestriction.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EtchedHeading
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
        Me.cboRestriction.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.BusinessObject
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
        'tvPermissions
        '
        Me.tvPermissions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvPermissions.HideSelection = False
        Me.tvPermissions.ImageIndex = 0
        Me.tvPermissions.ImageList = Me.imgListMain
        Me.tvPermissions.Location = New System.Drawing.Point(7, 18)
        Me.tvPermissions.Name = "tvPermissions"
        Me.tvPermissions.SelectedImageIndex = 0
        Me.tvPermissions.ShowNodeToolTips = True
        Me.tvPermissions.Size = New System.Drawing.Size(327, 338)
        Me.tvPermissions.TabIndex = 0
        '
        'UsersXPermissionsBO
        '
        Me.UsersXPermissionsBO.ParentBusinessObject = Me.UsersBO
        Me.UsersXPermissionsBO.ParentContainer = Me
        Me.UsersXPermissionsBO.SynchronizingObject = Me
        Me.UsersXPermissionsBO.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'UsersXRolesBO
        '
        Me.UsersXRolesBO.ParentBusinessObject = Me.UsersBO
        Me.UsersXRolesBO.ParentContainer = Me
        Me.UsersXRolesBO.SynchronizingObject = Me
        Me.UsersXRolesBO.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'RolesBO
        '
        Me.RolesBO.ParentContainer = Me
        Me.RolesBO.RowVersionOrTimestampColumn = "rl_version"
        Me.RolesBO.SynchronizingObject = Me
        Me.RolesBO.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.RowByPrimaryKey
        '
        'RestrictionItems
        '
        Me.RestrictionItems.ParentContainer = Me
        Me.RestrictionItems.RowVersionOrTimestampColumn = "ri_Version"
        Me.RestrictionItems.SynchronizingObject = Me
        Me.RestrictionItems.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.RowByPrimaryKey
        '
        'Permissions
        '
        Me.Permissions.ParentContainer = Me
        Me.Permissions.RowVersionOrTimestampColumn = "pm_version"
        Me.Permissions.SynchronizingObject = Me
        Me.Permissions.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.RowByPrimaryKey
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(672, 500)
        Me.ThemedPanel1.TabIndex = 3
        '
        'lnkExtendedInformation
        '
        Me.lnkExtendedInformation.IgnoreManageReadOnlyState = True
        Me.lnkExtendedInformation.Location = New System.Drawing.Point(103, 101)
        Me.lnkExtendedInformation.Name = "lnkExtendedInformation"
        Me.lnkExtendedInformation.ParentContainer = Me
        Me.lnkExtendedInformation.Size = New System.Drawing.Size(208, 32)
        Me.lnkExtendedInformation.TabIndex = 12
        Me.lnkExtendedInformation.TabStop = True
        Me.lnkExtendedInformation.Text = "Extended Information"
        '
        'UserEditor
        '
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
        Me.ClientSize = New System.Drawing.Size(672, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.tcUsers)
        Me.Controls.Add(Me.ghMain)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.DoubleBuffered = True
        Me.ErrorProviderRequiredFieldDescKey = "SFSTText - ErrorProviderRequiredFieldDescKey"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.IncludeInFormUndoType = VelmeNex.ZennoRia.Business.IncludeInFormTypeOptions.All
        Me.MinimumSize = New System.Drawing.Size(680, 534)
        Me.Name = "UserEditor"
        Me.PrimaryBusinessObject = Me.UsersBO
        Me.RegistryRepositoryKey = "HKEY_CURRENT_USER\Software\VelmeNex\Security\Editor\UserEditor"
        Me.RememberFormMaximizedState = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "" & Global.Microsoft.VisualBasic.ChrW(160)
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox1.ResumeLayout(False)
        Me.ThemedGroupBox1.PerformLayout()
        CType(Me.tsSessionTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox2.ResumeLayout(False)
        Me.ThemedGroupBox2.PerformLayout()
        CType(Me.ThemedGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox3.ResumeLayout(False)
        Me.ThemedGroupBox3.PerformLayout()
        Me.tcUsers.ResumeLayout(False)
        Me.pgUserInfo.ResumeLayout(False)
        Me.ThemedPanel2.ResumeLayout(False)
        Me.pgRoles.ResumeLayout(False)
        CType(Me.ThemedGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox5.ResumeLayout(False)
        Me.pgPermissions.ResumeLayout(False)
        CType(Me.ThemedGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox4.ResumeLayout(False)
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
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ghMain As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents UsersBO As VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersBO
    Friend WithEvents txtPasswordConfirm As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label4 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtPassword As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtUserName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents txtLastName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label6 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label7 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtMiddleName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents txtFirstName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label8 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents chkNextLogin As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents chkIsActive As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedGroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedGroupBox3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents chkAdministrator As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents tcUsers As System.Windows.Forms.TabControl
    Friend WithEvents pgUserInfo As System.Windows.Forms.TabPage
    Friend WithEvents pgRoles As System.Windows.Forms.TabPage
    Friend WithEvents pgPermissions As System.Windows.Forms.TabPage
    Friend WithEvents UsersXRolesBO As VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersXRolesBO
    Friend WithEvents UsersXPermissionsBO As VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersXPermissionsBO
    Friend WithEvents ThemedGroupBox5 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents tvRoles As VelmeNex.ZennoRia.UI.Windows.Forms.CheckedTreeView
    Friend WithEvents RolesBO As VelmeNex.ZennoRia.Security.BusinessObjects.SFSRolesBO
    Friend WithEvents ThemedGroupBox4 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents tvPermissions As VelmeNex.ZennoRia.UI.Windows.Forms.CheckedTreeView
    Friend WithEvents chkSessionTimout As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents dtDeactivateAfter As VelmeNex.ZennoRia.UI.Windows.Forms.DateTimePicker
    Friend WithEvents chkDeactivateAfter As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents chkPWNeverExpires As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents tsSessionTimeout As VelmeNex.ZennoRia.Security.TimeSpanEditor
    Friend WithEvents chkWindowsAuth As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents chkUserCannotChangePassword As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents imgListMain As System.Windows.Forms.ImageList
    Friend WithEvents chkAuditData As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents pnlPermissionInfo As System.Windows.Forms.Panel
    Friend WithEvents grpAuditing As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents chkPermAuditData As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents chkPermAuditApp As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents grpActions As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cboAction As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents grpRestriction As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboWorkstation As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents cboRestriction As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents picContext As System.Windows.Forms.PictureBox
    Friend WithEvents RestrictionItems As VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionItemsBO
    Friend WithEvents Permissions As VelmeNex.ZennoRia.Security.BusinessObjects.SFSPermissionsBO
    Friend WithEvents ThemedPanel2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents Textbox1 As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label9 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ThemedGroupBox6 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents lnkExtendedInformation As VelmeNex.ZennoRia.UI.Windows.Forms.LinkLabel
End Class
