Imports VelmeNex.ZennoRia.UI.Windows.Forms

Partial Class SecurityDialog
    Inherits StandardForm

    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SecurityDialog))
        Dim DetailWindowItem1 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim DetailWindowItem2 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim ListViewPopulationSettings1 As VelmeNex.ZennoRia.UI.ListViewPopulationSettings = New Global.VelmeNex.ZennoRia.UI.ListViewPopulationSettings()
        Dim ListViewPopulationColumn1 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New Global.VelmeNex.ZennoRia.UI.ListViewPopulationColumn()
        Dim ListViewPopulationColumn2 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New Global.VelmeNex.ZennoRia.UI.ListViewPopulationColumn()
        Dim DetailWindowItem3 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim DetailWindowItem4 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim DetailWindowItem5 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim DetailWindowItem6 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim DetailWindowItem7 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim DetailWindowItem8 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim DetailWindowItem9 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim DetailWindowItem10 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        Dim DetailWindowItem11 As VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem = New Global.VelmeNex.ZennoRia.UI.Windows.Forms.DetailWindowItem()
        ToolStripPanelBottom = New ToolStripPanel()
        ToolStripPanelTop = New ToolStripPanel()
        ToolStripPanelRight = New ToolStripPanel()
        ToolStripPanelLeft = New ToolStripPanel()
        ContentPanel = New ToolStripContentPanel()
        ToolStripContainer1 = New ToolStripContainer()
        splMain = New System.Windows.Forms.SplitContainer()
        tvType = New System.Windows.Forms.TreeView()
        cmType = New ThemedContextMenuStrip(components)
        cmType_UserAdd = New ToolStripMenuItem()
        cmType_UserEdit = New ToolStripMenuItem()
        cmType_UserCopy = New ToolStripMenuItem()
        cmType_UserDelete = New ToolStripMenuItem()
        cmType_UserFilter = New ToolStripMenuItem()
        cmType_UsersSep = New ToolStripSeparator()
        cmType_RoleAdd = New ToolStripMenuItem()
        cmType_RoleEdit = New ToolStripMenuItem()
        cmType_RoleCopy = New ToolStripMenuItem()
        cmType_RoleDelete = New ToolStripMenuItem()
        cmType_PermissionSep = New ToolStripSeparator()
        cmType_PermissionAdd = New ToolStripMenuItem()
        cmType_PermissionEdit = New ToolStripMenuItem()
        cmType_PermissionCopy = New ToolStripMenuItem()
        cmType_PermissionDelete = New ToolStripMenuItem()
        cmType_PermissionCopyKey = New ToolStripMenuItem()
        cmType_RestrictionSep = New ToolStripSeparator()
        cmType_RestrictionAdd = New ToolStripMenuItem()
        cmType_RestrictionEdit = New ToolStripMenuItem()
        cmType_RestrictionCopy = New ToolStripMenuItem()
        cmType_RestrictionDelete = New ToolStripMenuItem()
        imgListMain = New ImageList(components)
        pmRightPanels = New PanelManager()
        pnlPreferences = New PanelManagerPage()
        ThemedGroupBox2 = New ThemedGroupBox()
        TimeSpanEditor2 = New TimeSpanEditor()
        Preferences = New BusinessObjects.SFSPreferencesBO(components)
        Label10 = New Label()
        TimeSpanEditor4 = New TimeSpanEditor()
        Label11 = New Label()
        ThemedGroupBox3 = New ThemedGroupBox()
        Label3 = New Label()
        Label5 = New Label()
        TimeSpanEditor3 = New TimeSpanEditor()
        NumericUpDown3 = New NumericUpDown()
        cmdPrefsEdit = New Button()
        ThemedGroupBox1 = New ThemedGroupBox()
        ThemedGroupBox5 = New ThemedGroupBox()
        ThemedGroupBox4 = New ThemedGroupBox()
        nudPassExpiration = New NumericUpDown()
        TimeSpanEditor5 = New TimeSpanEditor()
        TimeSpanEditor1 = New TimeSpanEditor()
        lblPwHistory = New Label()
        lblMinPwChanges = New Label()
        lblPwDuration = New Label()
        cmdPrefsCancel = New Button()
        cmdPrefsSave = New Button()
        grpPassword = New ThemedGroupBox()
        Label8 = New Label()
        chkPasswordComplex = New CheckBox()
        nudMinLength = New NumericUpDown()
        nudMaxLength = New NumericUpDown()
        Label2 = New Label()
        Label1 = New Label()
        grdPreferences = New GradientFormHeader(components)
        pnlRole = New PanelManagerPage()
        splRoles = New System.Windows.Forms.SplitContainer()
        grpRolesPermissions = New ThemedGroupBox()
        cmdRolePermsCollapse = New System.Windows.Forms.PictureBox()
        cmdRolePermsExpand = New System.Windows.Forms.PictureBox()
        tvRolesPermissions = New System.Windows.Forms.TreeView()
        ssRolePermissions = New ThemedStatusStrip()
        lblRolePermssions = New ToolStripStatusLabel()
        lblRolePermissionsGranted = New ToolStripStatusLabel()
        lblRolePermissionsDenied = New ToolStripStatusLabel()
        lblRolePermissionsReadOnly = New ToolStripStatusLabel()
        grpRolesUsers = New ThemedGroupBox()
        tvRolesUsers = New System.Windows.Forms.TreeView()
        ssRoleUsers = New ThemedStatusStrip()
        lblRoleUsers = New ToolStripStatusLabel()
        lblRoleUsersAssigned = New ToolStripStatusLabel()
        grpRole = New ThemedGroupBox()
        tdwRole = New ThemedDetailWindow()
        pnlList = New PanelManagerPage()
        lvDetail = New ListView()
        lvDetail_Col1 = New ColumnHeader()
        lvDetail_Col2 = New ColumnHeader()
        ssMain = New ThemedStatusStrip()
        ssLabel = New ToolStripStatusLabel()
        gfhDetail = New GradientFormHeader(components)
        pnlRestriction = New PanelManagerPage()
        splRestrictions = New System.Windows.Forms.SplitContainer()
        grpRestrictionRoles = New ThemedGroupBox()
        tvRestrictionRoles = New System.Windows.Forms.TreeView()
        ssRestrictionRoles = New ThemedStatusStrip()
        ssRestrictionRoles_Label1 = New ToolStripStatusLabel()
        ssRestrictionRoles_Count = New ToolStripStatusLabel()
        grpRestrictionUsers = New ThemedGroupBox()
        tvRestrictionUsers = New System.Windows.Forms.TreeView()
        ssRestrictionUsers = New ThemedStatusStrip()
        ssRestrictionUsers_Label1 = New ToolStripStatusLabel()
        ssRestrictionUsers_Count = New ToolStripStatusLabel()
        grpRestriction = New ThemedGroupBox()
        cboWorkstation = New ComboBox()
        picContext = New System.Windows.Forms.PictureBox()
        Label7 = New Label()
        pnlPermission = New PanelManagerPage()
        splPermissions = New System.Windows.Forms.SplitContainer()
        grpPermissionsRoles = New ThemedGroupBox()
        tvPermissionsRoles = New System.Windows.Forms.TreeView()
        ssPermissionRoles = New ThemedStatusStrip()
        lblPermissionsRoles = New ToolStripStatusLabel()
        lblPermissionRolesGranted = New ToolStripStatusLabel()
        lblPermissionRolesDenied = New ToolStripStatusLabel()
        lblPermissionRolesReadOnly = New ToolStripStatusLabel()
        grpPermissionsUsers = New ThemedGroupBox()
        cmdPermUsersCollapse = New System.Windows.Forms.PictureBox()
        cmdPermUsersExpand = New System.Windows.Forms.PictureBox()
        tvPermissionsUsers = New System.Windows.Forms.TreeView()
        ssPermissionUsers = New ThemedStatusStrip()
        lblPermissionUsers = New ToolStripStatusLabel()
        lblPermissionUsersGranted = New ToolStripStatusLabel()
        lblPermissionUsersDenied = New ToolStripStatusLabel()
        lblPermissionUsersReadOnly = New ToolStripStatusLabel()
        grpPermissions = New ThemedGroupBox()
        tdwPermission = New ThemedDetailWindow()
        pnlUser = New PanelManagerPage()
        splUsers = New System.Windows.Forms.SplitContainer()
        grpUsersRoles = New ThemedGroupBox()
        tvUsersRoles = New System.Windows.Forms.TreeView()
        ssUserRoles = New ThemedStatusStrip()
        lblUserRoles = New ToolStripStatusLabel()
        lblUserRolesAssigned = New ToolStripStatusLabel()
        grpUsersPermissions = New ThemedGroupBox()
        cmdUserPermsCollapse = New System.Windows.Forms.PictureBox()
        cmdUserPermsExpand = New System.Windows.Forms.PictureBox()
        tvUsersPermissions = New System.Windows.Forms.TreeView()
        ssUserPermissions = New ThemedStatusStrip()
        lblUserPermissions = New ToolStripStatusLabel()
        lblUserPermissionGranted = New ToolStripStatusLabel()
        lblUserPermissionsDenied = New ToolStripStatusLabel()
        lblUserPermissionsReadOnly = New ToolStripStatusLabel()
        grpUser = New ThemedGroupBox()
        tdwUser = New ThemedDetailWindow()
        pnlInvalidUser = New PanelManagerPage()
        lblMessage = New System.Windows.Forms.Label()
        lblTitle = New System.Windows.Forms.Label()
        PictureBox1 = New System.Windows.Forms.PictureBox()
        tsMain = New ThemedToolStrip()
        tsMain_UsersLabel = New ToolStripLabel()
        tsMain_UsersAdd = New ToolStripButton()
        tsMain_UsersEdit = New ToolStripButton()
        tsMain_UserDelete = New ToolStripButton()
        tsMain_UsersSep1 = New ToolStripSeparator()
        tsMain_UsersFilter = New ToolStripButton()
        tsMain_UsersSep2 = New ToolStripSeparator()
        tsMain_RolesLabel = New ToolStripLabel()
        tsMain_RolesAdd = New ToolStripButton()
        tsMain_RolesEdit = New ToolStripButton()
        tsMain_RolesDelete = New ToolStripButton()
        tsMain_PermissionSep1 = New ToolStripSeparator()
        tsMain_PermissionLabel = New ToolStripLabel()
        tsMain_PermissionAdd = New ToolStripButton()
        tsMain_PermissionEdit = New ToolStripButton()
        tsMain_PermissionDelete = New ToolStripButton()
        tsMain_RestrictionSep1 = New ToolStripSeparator()
        tsMain_RestrictionLabel = New ToolStripLabel()
        tsMain_RestrictionAdd = New ToolStripButton()
        tsMain_RestrictionEdit = New ToolStripButton()
        tsMain_RestrictionDelete = New ToolStripButton()
        tsMain_ProjectSep1 = New ToolStripSeparator()
        tsMain_ProjectLabel = New ToolStripLabel()
        tsMain_ProjectProperties = New ToolStripButton()
        tsMain_ExitSep1 = New ToolStripSeparator()
        tsMain_Exit = New ToolStripButton()
        Users = New BusinessObjects.SFSUsersBO(components)
        cmUsers = New ThemedContextMenuStrip(components)
        cmUsers_UserAdd = New ToolStripMenuItem()
        cmUsers_UserEdit = New ToolStripMenuItem()
        cmUsers_UserCopy = New ToolStripMenuItem()
        cmUsers_UserDelete = New ToolStripMenuItem()
        cmUsers_UserFilter = New ToolStripMenuItem()
        lblUser = New ToolStripLabel()
        Roles = New BusinessObjects.SFSRolesBO(components)
        SecurityProjects = New BusinessObjects.SFSProjectsBO(components)
        cmRoles = New ThemedContextMenuStrip(components)
        cmRoles_Add = New ToolStripMenuItem()
        cmRoles_Edit = New ToolStripMenuItem()
        cmRoles_Copy = New ToolStripMenuItem()
        cmRoles_Delete = New ToolStripMenuItem()
        Permissions = New BusinessObjects.SFSPermissionsBO(components)
        cmPermissions = New ThemedContextMenuStrip(components)
        cmPermissions_Add = New ToolStripMenuItem()
        cmPermissions_Edit = New ToolStripMenuItem()
        cmPermissions_Copy = New ToolStripMenuItem()
        cmPermissions_Delete = New ToolStripMenuItem()
        cmPermissions_Sep1 = New ToolStripSeparator()
        cmPermissions_CopyKey = New ToolStripMenuItem()
        Restrictions = New BusinessObjects.SFSRestrictionsBO(components)
        RestrictionItems = New BusinessObjects.SFSRestrictionItemsBO(components)
        cmRestrictions = New ThemedContextMenuStrip(components)
        cmRestrictions_Add = New ToolStripMenuItem()
        cmRestrictions_Edit = New ToolStripMenuItem()
        cmRestrictions_Copy = New ToolStripMenuItem()
        cmRestrictions_Delete = New ToolStripMenuItem()
        ghMain = New GradientFormHeader(components)
        ToolTip1 = New ToolTip(components)
        HelpProvider1 = New HelpProvider()
        ToolStripContainer1.ContentPanel.SuspendLayout()
        ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        ToolStripContainer1.SuspendLayout()
        CType(splMain, ComponentModel.ISupportInitialize).BeginInit()
        splMain.Panel1.SuspendLayout()
        splMain.Panel2.SuspendLayout()
        splMain.SuspendLayout()
        cmType.SuspendLayout()
        CType(pmRightPanels, ComponentModel.ISupportInitialize).BeginInit()
        pmRightPanels.SuspendLayout()
        pnlPreferences.SuspendLayout()
        CType(ThemedGroupBox2, ComponentModel.ISupportInitialize).BeginInit()
        ThemedGroupBox2.SuspendLayout()
        CType(TimeSpanEditor2, ComponentModel.ISupportInitialize).BeginInit()
        CType(TimeSpanEditor4, ComponentModel.ISupportInitialize).BeginInit()
        CType(ThemedGroupBox3, ComponentModel.ISupportInitialize).BeginInit()
        ThemedGroupBox3.SuspendLayout()
        CType(TimeSpanEditor3, ComponentModel.ISupportInitialize).BeginInit()
        CType(NumericUpDown3, ComponentModel.ISupportInitialize).BeginInit()
        CType(ThemedGroupBox1, ComponentModel.ISupportInitialize).BeginInit()
        ThemedGroupBox1.SuspendLayout()
        CType(ThemedGroupBox5, ComponentModel.ISupportInitialize).BeginInit()
        CType(ThemedGroupBox4, ComponentModel.ISupportInitialize).BeginInit()
        CType(nudPassExpiration, ComponentModel.ISupportInitialize).BeginInit()
        CType(TimeSpanEditor5, ComponentModel.ISupportInitialize).BeginInit()
        CType(TimeSpanEditor1, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpPassword, ComponentModel.ISupportInitialize).BeginInit()
        grpPassword.SuspendLayout()
        CType(nudMinLength, ComponentModel.ISupportInitialize).BeginInit()
        CType(nudMaxLength, ComponentModel.ISupportInitialize).BeginInit()
        pnlRole.SuspendLayout()
        CType(splRoles, ComponentModel.ISupportInitialize).BeginInit()
        splRoles.Panel1.SuspendLayout()
        splRoles.Panel2.SuspendLayout()
        splRoles.SuspendLayout()
        CType(grpRolesPermissions, ComponentModel.ISupportInitialize).BeginInit()
        grpRolesPermissions.SuspendLayout()
        CType(cmdRolePermsCollapse, ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdRolePermsExpand, ComponentModel.ISupportInitialize).BeginInit()
        ssRolePermissions.SuspendLayout()
        CType(grpRolesUsers, ComponentModel.ISupportInitialize).BeginInit()
        grpRolesUsers.SuspendLayout()
        ssRoleUsers.SuspendLayout()
        CType(grpRole, ComponentModel.ISupportInitialize).BeginInit()
        grpRole.SuspendLayout()
        pnlList.SuspendLayout()
        ssMain.SuspendLayout()
        pnlRestriction.SuspendLayout()
        CType(splRestrictions, ComponentModel.ISupportInitialize).BeginInit()
        splRestrictions.Panel1.SuspendLayout()
        splRestrictions.Panel2.SuspendLayout()
        splRestrictions.SuspendLayout()
        CType(grpRestrictionRoles, ComponentModel.ISupportInitialize).BeginInit()
        grpRestrictionRoles.SuspendLayout()
        ssRestrictionRoles.SuspendLayout()
        CType(grpRestrictionUsers, ComponentModel.ISupportInitialize).BeginInit()
        grpRestrictionUsers.SuspendLayout()
        ssRestrictionUsers.SuspendLayout()
        CType(grpRestriction, ComponentModel.ISupportInitialize).BeginInit()
        grpRestriction.SuspendLayout()
        CType(picContext, ComponentModel.ISupportInitialize).BeginInit()
        pnlPermission.SuspendLayout()
        CType(splPermissions, ComponentModel.ISupportInitialize).BeginInit()
        splPermissions.Panel1.SuspendLayout()
        splPermissions.Panel2.SuspendLayout()
        splPermissions.SuspendLayout()
        CType(grpPermissionsRoles, ComponentModel.ISupportInitialize).BeginInit()
        grpPermissionsRoles.SuspendLayout()
        ssPermissionRoles.SuspendLayout()
        CType(grpPermissionsUsers, ComponentModel.ISupportInitialize).BeginInit()
        grpPermissionsUsers.SuspendLayout()
        CType(cmdPermUsersCollapse, ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdPermUsersExpand, ComponentModel.ISupportInitialize).BeginInit()
        ssPermissionUsers.SuspendLayout()
        CType(grpPermissions, ComponentModel.ISupportInitialize).BeginInit()
        grpPermissions.SuspendLayout()
        pnlUser.SuspendLayout()
        CType(splUsers, ComponentModel.ISupportInitialize).BeginInit()
        splUsers.Panel1.SuspendLayout()
        splUsers.Panel2.SuspendLayout()
        splUsers.SuspendLayout()
        CType(grpUsersRoles, ComponentModel.ISupportInitialize).BeginInit()
        grpUsersRoles.SuspendLayout()
        ssUserRoles.SuspendLayout()
        CType(grpUsersPermissions, ComponentModel.ISupportInitialize).BeginInit()
        grpUsersPermissions.SuspendLayout()
        CType(cmdUserPermsCollapse, ComponentModel.ISupportInitialize).BeginInit()
        CType(cmdUserPermsExpand, ComponentModel.ISupportInitialize).BeginInit()
        ssUserPermissions.SuspendLayout()
        CType(grpUser, ComponentModel.ISupportInitialize).BeginInit()
        grpUser.SuspendLayout()
        pnlInvalidUser.SuspendLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        tsMain.SuspendLayout()
        cmUsers.SuspendLayout()
        cmRoles.SuspendLayout()
        cmPermissions.SuspendLayout()
        cmRestrictions.SuspendLayout()
        SuspendLayout()
        ' 
        ' ToolStripPanelBottom
        ' 
        ToolStripPanelBottom.Location = New Point(0, 0)
        ToolStripPanelBottom.Name = "ToolStripPanelBottom"
        ToolStripPanelBottom.Orientation = Orientation.Horizontal
        ToolStripPanelBottom.RowMargin = New Padding(0)
        ToolStripPanelBottom.Size = New Size(0, 0)
        ' 
        ' ToolStripPanelTop
        ' 
        ToolStripPanelTop.Location = New Point(0, 0)
        ToolStripPanelTop.Name = "ToolStripPanelTop"
        ToolStripPanelTop.Orientation = Orientation.Horizontal
        ToolStripPanelTop.RowMargin = New Padding(0)
        ToolStripPanelTop.Size = New Size(0, 0)
        ' 
        ' ToolStripPanelRight
        ' 
        ToolStripPanelRight.Location = New Point(0, 0)
        ToolStripPanelRight.Name = "ToolStripPanelRight"
        ToolStripPanelRight.Orientation = Orientation.Horizontal
        ToolStripPanelRight.RowMargin = New Padding(0)
        ToolStripPanelRight.Size = New Size(0, 0)
        ' 
        ' ToolStripPanelLeft
        ' 
        ToolStripPanelLeft.Location = New Point(0, 0)
        ToolStripPanelLeft.Name = "ToolStripPanelLeft"
        ToolStripPanelLeft.Orientation = Orientation.Horizontal
        ToolStripPanelLeft.RowMargin = New Padding(0)
        ToolStripPanelLeft.Size = New Size(0, 0)
        ' 
        ' ContentPanel
        ' 
        ContentPanel.Size = New Size(200, 100)
        ' 
        ' ToolStripContainer1
        ' 
        ' 
        ' ToolStripContainer1.ContentPanel
        ' 
        ToolStripContainer1.ContentPanel.Controls.Add(splMain)
        ToolStripContainer1.ContentPanel.Size = New Size(846, 480)
        ToolStripContainer1.Dock = DockStyle.Fill
        ToolStripContainer1.Location = New Point(0, 60)
        ToolStripContainer1.Name = "ToolStripContainer1"
        ToolStripContainer1.Size = New Size(846, 512)
        ToolStripContainer1.TabIndex = 1
        ToolStripContainer1.Text = "ToolStripContainer1"
        ' 
        ' ToolStripContainer1.TopToolStripPanel
        ' 
        ToolStripContainer1.TopToolStripPanel.Controls.Add(tsMain)
        ' 
        ' splMain
        ' 
        splMain.Dock = DockStyle.Fill
        splMain.Location = New Point(0, 0)
        splMain.Name = "splMain"
        ' 
        ' splMain.Panel1
        ' 
        splMain.Panel1.Controls.Add(tvType)
        ' 
        ' splMain.Panel2
        ' 
        splMain.Panel2.Controls.Add(pmRightPanels)
        splMain.Size = New Size(846, 480)
        splMain.SplitterDistance = 282
        splMain.TabIndex = 0
        splMain.Text = "SplitContainer1"
        ' 
        ' tvType
        ' 
        tvType.ContextMenuStrip = cmType
        tvType.Dock = DockStyle.Fill
        tvType.FullRowSelect = True
        tvType.HideSelection = False
        tvType.ImageIndex = 0
        tvType.ImageList = imgListMain
        tvType.ItemHeight = 18
        tvType.Location = New Point(0, 0)
        tvType.Name = "tvType"
        tvType.SelectedImageIndex = 0
        tvType.ShowNodeToolTips = True
        tvType.Size = New Size(282, 480)
        tvType.TabIndex = 0
        ' 
        ' cmType
        ' 
        cmType.ImageScalingSize = New Size(24, 24)
        cmType.Items.AddRange(New ToolStripItem() {cmType_UserAdd, cmType_UserEdit, cmType_UserCopy, cmType_UserDelete, cmType_UserFilter, cmType_UsersSep, cmType_RoleAdd, cmType_RoleEdit, cmType_RoleCopy, cmType_RoleDelete, cmType_PermissionSep, cmType_PermissionAdd, cmType_PermissionEdit, cmType_PermissionCopy, cmType_PermissionDelete, cmType_PermissionCopyKey, cmType_RestrictionSep, cmType_RestrictionAdd, cmType_RestrictionEdit, cmType_RestrictionCopy, cmType_RestrictionDelete})
        cmType.Name = "cmType"
        cmType.Size = New Size(202, 562)
        ' 
        ' cmType_UserAdd
        ' 
        cmType_UserAdd.Image = CType(resources.GetObject("cmType_UserAdd.Image"), Image)
        cmType_UserAdd.Name = "cmType_UserAdd"
        cmType_UserAdd.Size = New Size(201, 30)
        cmType_UserAdd.Text = "New User..."
        ' 
        ' cmType_UserEdit
        ' 
        cmType_UserEdit.Image = CType(resources.GetObject("cmType_UserEdit.Image"), Image)
        cmType_UserEdit.Name = "cmType_UserEdit"
        cmType_UserEdit.Size = New Size(201, 30)
        cmType_UserEdit.Text = "Edit User..."
        ' 
        ' cmType_UserCopy
        ' 
        cmType_UserCopy.Image = CType(resources.GetObject("cmType_UserCopy.Image"), Image)
        cmType_UserCopy.Name = "cmType_UserCopy"
        cmType_UserCopy.Size = New Size(201, 30)
        cmType_UserCopy.Text = "Copy User..."
        ' 
        ' cmType_UserDelete
        ' 
        cmType_UserDelete.Image = CType(resources.GetObject("cmType_UserDelete.Image"), Image)
        cmType_UserDelete.Name = "cmType_UserDelete"
        cmType_UserDelete.Size = New Size(201, 30)
        cmType_UserDelete.Text = "Delete User"
        ' 
        ' cmType_UserFilter
        ' 
        cmType_UserFilter.Checked = True
        cmType_UserFilter.CheckOnClick = True
        cmType_UserFilter.CheckState = CheckState.Checked
        cmType_UserFilter.Image = CType(resources.GetObject("cmType_UserFilter.Image"), Image)
        cmType_UserFilter.Name = "cmType_UserFilter"
        cmType_UserFilter.Size = New Size(201, 30)
        cmType_UserFilter.Text = "Hide Inactive Users"
        ' 
        ' cmType_UsersSep
        ' 
        cmType_UsersSep.Name = "cmType_UsersSep"
        cmType_UsersSep.Size = New Size(198, 6)
        ' 
        ' cmType_RoleAdd
        ' 
        cmType_RoleAdd.Image = CType(resources.GetObject("cmType_RoleAdd.Image"), Image)
        cmType_RoleAdd.Name = "cmType_RoleAdd"
        cmType_RoleAdd.Size = New Size(201, 30)
        cmType_RoleAdd.Text = "New &Role..."
        ' 
        ' cmType_RoleEdit
        ' 
        cmType_RoleEdit.Image = CType(resources.GetObject("cmType_RoleEdit.Image"), Image)
        cmType_RoleEdit.Name = "cmType_RoleEdit"
        cmType_RoleEdit.Size = New Size(201, 30)
        cmType_RoleEdit.Text = "Edit Role..."
        ' 
        ' cmType_RoleCopy
        ' 
        cmType_RoleCopy.Image = CType(resources.GetObject("cmType_RoleCopy.Image"), Image)
        cmType_RoleCopy.Name = "cmType_RoleCopy"
        cmType_RoleCopy.Size = New Size(201, 30)
        cmType_RoleCopy.Text = "Copy Role..."
        ' 
        ' cmType_RoleDelete
        ' 
        cmType_RoleDelete.Image = CType(resources.GetObject("cmType_RoleDelete.Image"), Image)
        cmType_RoleDelete.Name = "cmType_RoleDelete"
        cmType_RoleDelete.Size = New Size(201, 30)
        cmType_RoleDelete.Text = "Delete Role"
        ' 
        ' cmType_PermissionSep
        ' 
        cmType_PermissionSep.Name = "cmType_PermissionSep"
        cmType_PermissionSep.Size = New Size(198, 6)
        ' 
        ' cmType_PermissionAdd
        ' 
        cmType_PermissionAdd.Image = CType(resources.GetObject("cmType_PermissionAdd.Image"), Image)
        cmType_PermissionAdd.Name = "cmType_PermissionAdd"
        cmType_PermissionAdd.Size = New Size(201, 30)
        cmType_PermissionAdd.Text = "New Permission..."
        ' 
        ' cmType_PermissionEdit
        ' 
        cmType_PermissionEdit.Image = CType(resources.GetObject("cmType_PermissionEdit.Image"), Image)
        cmType_PermissionEdit.Name = "cmType_PermissionEdit"
        cmType_PermissionEdit.Size = New Size(201, 30)
        cmType_PermissionEdit.Text = "Edit Permission..."
        ' 
        ' cmType_PermissionCopy
        ' 
        cmType_PermissionCopy.Image = CType(resources.GetObject("cmType_PermissionCopy.Image"), Image)
        cmType_PermissionCopy.Name = "cmType_PermissionCopy"
        cmType_PermissionCopy.Size = New Size(201, 30)
        cmType_PermissionCopy.Text = "Copy Permission..."
        ' 
        ' cmType_PermissionDelete
        ' 
        cmType_PermissionDelete.Image = CType(resources.GetObject("cmType_PermissionDelete.Image"), Image)
        cmType_PermissionDelete.Name = "cmType_PermissionDelete"
        cmType_PermissionDelete.Size = New Size(201, 30)
        cmType_PermissionDelete.Text = "Delete Permission"
        ' 
        ' cmType_PermissionCopyKey
        ' 
        cmType_PermissionCopyKey.Image = CType(resources.GetObject("cmType_PermissionCopyKey.Image"), Image)
        cmType_PermissionCopyKey.Name = "cmType_PermissionCopyKey"
        cmType_PermissionCopyKey.Size = New Size(201, 30)
        cmType_PermissionCopyKey.Text = "Copy Key to Clipboard"
        cmType_PermissionCopyKey.ToolTipText = "Copy the selected permission's key to the clipboard"
        ' 
        ' cmType_RestrictionSep
        ' 
        cmType_RestrictionSep.Name = "cmType_RestrictionSep"
        cmType_RestrictionSep.Size = New Size(198, 6)
        ' 
        ' cmType_RestrictionAdd
        ' 
        cmType_RestrictionAdd.Image = CType(resources.GetObject("cmType_RestrictionAdd.Image"), Image)
        cmType_RestrictionAdd.Name = "cmType_RestrictionAdd"
        cmType_RestrictionAdd.Size = New Size(201, 30)
        cmType_RestrictionAdd.Text = "New Restriction..."
        ' 
        ' cmType_RestrictionEdit
        ' 
        cmType_RestrictionEdit.Image = CType(resources.GetObject("cmType_RestrictionEdit.Image"), Image)
        cmType_RestrictionEdit.Name = "cmType_RestrictionEdit"
        cmType_RestrictionEdit.Size = New Size(201, 30)
        cmType_RestrictionEdit.Text = "Edit Restriction..."
        ' 
        ' cmType_RestrictionCopy
        ' 
        cmType_RestrictionCopy.Image = CType(resources.GetObject("cmType_RestrictionCopy.Image"), Image)
        cmType_RestrictionCopy.Name = "cmType_RestrictionCopy"
        cmType_RestrictionCopy.Size = New Size(201, 30)
        cmType_RestrictionCopy.Text = "Copy Restriction..."
        ' 
        ' cmType_RestrictionDelete
        ' 
        cmType_RestrictionDelete.Image = CType(resources.GetObject("cmType_RestrictionDelete.Image"), Image)
        cmType_RestrictionDelete.Name = "cmType_RestrictionDelete"
        cmType_RestrictionDelete.Size = New Size(201, 30)
        cmType_RestrictionDelete.Text = "Delete Restriction"
        ' 
        ' imgListMain
        ' 
        imgListMain.ImageStream = CType(resources.GetObject("imgListMain.ImageStream"), ImageListStreamer)
        imgListMain.TransparentColor = Color.Transparent
        imgListMain.Images.SetKeyName(0, "User")
        imgListMain.Images.SetKeyName(1, "Users")
        imgListMain.Images.SetKeyName(2, "Role")
        imgListMain.Images.SetKeyName(3, "Roles")
        imgListMain.Images.SetKeyName(4, "Permission")
        imgListMain.Images.SetKeyName(5, "Permission Category")
        imgListMain.Images.SetKeyName(6, "Permissions")
        imgListMain.Images.SetKeyName(7, "Preferences")
        imgListMain.Images.SetKeyName(8, "Granted")
        imgListMain.Images.SetKeyName(9, "Blocked")
        imgListMain.Images.SetKeyName(10, "ReadOnly")
        imgListMain.Images.SetKeyName(11, "User Inactive")
        imgListMain.Images.SetKeyName(12, "User Bad")
        imgListMain.Images.SetKeyName(13, "Restrictions")
        imgListMain.Images.SetKeyName(14, "Restriction")
        imgListMain.Images.SetKeyName(15, "User Admin")
        ' 
        ' pmRightPanels
        ' 
        pmRightPanels.Controls.Add(pnlPreferences)
        pmRightPanels.Controls.Add(pnlRole)
        pmRightPanels.Controls.Add(pnlList)
        pmRightPanels.Controls.Add(pnlRestriction)
        pmRightPanels.Controls.Add(pnlPermission)
        pmRightPanels.Controls.Add(pnlUser)
        pmRightPanels.Controls.Add(pnlInvalidUser)
        pmRightPanels.Dock = DockStyle.Fill
        pmRightPanels.Location = New Point(0, 0)
        pmRightPanels.MinimumSize = New Size(560, 481)
        pmRightPanels.Name = "pmRightPanels"
        pmRightPanels.PageCollection.AddRange(New PanelManagerPage() {pnlPreferences, pnlUser, pnlRole, pnlPermission, pnlRestriction, pnlList, pnlInvalidUser})
        pmRightPanels.ParentContainer = Me
        pmRightPanels.ShowPageNumbersInDesigner = True
        pmRightPanels.Size = New Size(560, 481)
        pmRightPanels.TabIndex = 5
        ' 
        ' pnlPreferences
        ' 
        pnlPreferences.Controls.Add(ThemedGroupBox2)
        pnlPreferences.Controls.Add(ThemedGroupBox3)
        pnlPreferences.Controls.Add(cmdPrefsEdit)
        pnlPreferences.Controls.Add(ThemedGroupBox1)
        pnlPreferences.Controls.Add(cmdPrefsCancel)
        pnlPreferences.Controls.Add(cmdPrefsSave)
        pnlPreferences.Controls.Add(grpPassword)
        pnlPreferences.Controls.Add(grdPreferences)
        pnlPreferences.Dock = DockStyle.Fill
        pnlPreferences.Location = New Point(0, 0)
        pnlPreferences.Name = "pnlPreferences"
        pnlPreferences.PageDescription = "Global Preferences"
        pnlPreferences.RenderAsSolidBackground = True
        pnlPreferences.Size = New Size(560, 481)
        pnlPreferences.TabIndex = 0
        ' 
        ' ThemedGroupBox2
        ' 
        ThemedGroupBox2.Controls.Add(TimeSpanEditor2)
        ThemedGroupBox2.Controls.Add(Label10)
        ThemedGroupBox2.Controls.Add(TimeSpanEditor4)
        ThemedGroupBox2.Controls.Add(Label11)
        ThemedGroupBox2.FillBody = False
        ThemedGroupBox2.LocalizationKey = "SFSTText - Timers"
        ThemedGroupBox2.Location = New Point(0, 316)
        ThemedGroupBox2.Name = "ThemedGroupBox2"
        ThemedGroupBox2.ParentContainer = Me
        ThemedGroupBox2.Size = New Size(555, 86)
        ThemedGroupBox2.TabIndex = 12
        ThemedGroupBox2.ThemeSupport = ApplicationThemeSupport.Inherit
        ThemedGroupBox2.Title = "Timers"
        ThemedGroupBox2.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        ThemedGroupBox2.TransparentBackground = False
        ' 
        ' TimeSpanEditor2
        ' 
        TimeSpanEditor2.BindingField = "sp_WaitTimeAfterLoginFailure"
        TimeSpanEditor2.BusinessObject = Preferences
        TimeSpanEditor2.Location = New Point(11, 36)
        TimeSpanEditor2.Name = "TimeSpanEditor2"
        TimeSpanEditor2.ParentContainer = Me
        TimeSpanEditor2.ShowDays = False
        TimeSpanEditor2.ShowHours = False
        TimeSpanEditor2.Size = New Size(96, 38)
        TimeSpanEditor2.TabIndex = 6
        TimeSpanEditor2.Value = 0L
        ' 
        ' Preferences
        ' 
        Preferences.ParentContainer = Me
        Preferences.SynchronizingObject = Me
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.IgnoreManageReadOnlyState = True
        Label10.LocalizationKey = "SFSTText - PasswordIntervals"
        Label10.Location = New Point(13, 18)
        Label10.Name = "Label10"
        Label10.ParentContainer = Me
        Label10.Size = New Size(121, 13)
        Label10.TabIndex = 7
        Label10.Text = "Password input intervals"
        ' 
        ' TimeSpanEditor4
        ' 
        TimeSpanEditor4.BindingField = "sp_SessionTimeout"
        TimeSpanEditor4.BusinessObject = Preferences
        TimeSpanEditor4.Location = New Point(255, 36)
        TimeSpanEditor4.Name = "TimeSpanEditor4"
        TimeSpanEditor4.ParentContainer = Me
        TimeSpanEditor4.ShowDays = False
        TimeSpanEditor4.Size = New Size(139, 38)
        TimeSpanEditor4.TabIndex = 10
        TimeSpanEditor4.Value = 0L
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.IgnoreManageReadOnlyState = True
        Label11.LocalizationKey = "SFSTText - SessionLock"
        Label11.Location = New Point(257, 18)
        Label11.Name = "Label11"
        Label11.ParentContainer = Me
        Label11.Size = New Size(144, 13)
        Label11.TabIndex = 9
        Label11.Text = "Session inactivity before lock"
        ' 
        ' ThemedGroupBox3
        ' 
        ThemedGroupBox3.Controls.Add(Label3)
        ThemedGroupBox3.Controls.Add(Label5)
        ThemedGroupBox3.Controls.Add(TimeSpanEditor3)
        ThemedGroupBox3.Controls.Add(NumericUpDown3)
        ThemedGroupBox3.FillBody = False
        ThemedGroupBox3.LocalizationKey = "SFSTText - FailedLogins"
        ThemedGroupBox3.Location = New Point(0, 212)
        ThemedGroupBox3.Name = "ThemedGroupBox3"
        ThemedGroupBox3.ParentContainer = Me
        ThemedGroupBox3.Size = New Size(555, 98)
        ThemedGroupBox3.TabIndex = 11
        ThemedGroupBox3.ThemeSupport = ApplicationThemeSupport.Inherit
        ThemedGroupBox3.Title = "Failed Logins before deactivation"
        ThemedGroupBox3.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        ThemedGroupBox3.TransparentBackground = False
        ' 
        ' Label3
        ' 
        Label3.IgnoreManageReadOnlyState = True
        Label3.LocalizationKey = "SFSTText - AllocatedTimeSpan"
        Label3.Location = New Point(5, 70)
        Label3.Name = "Label3"
        Label3.ParentContainer = Me
        Label3.Size = New Size(117, 13)
        Label3.TabIndex = 8
        Label3.Text = "Allocated time span"
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label5
        ' 
        Label5.IgnoreManageReadOnlyState = True
        Label5.LocalizationKey = "SFSTText - LoginAttempts"
        Label5.Location = New Point(5, 27)
        Label5.Name = "Label5"
        Label5.ParentContainer = Me
        Label5.Size = New Size(117, 13)
        Label5.TabIndex = 0
        Label5.Text = "Login attempts"
        Label5.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' TimeSpanEditor3
        ' 
        TimeSpanEditor3.BindingField = "sp_MaxInvalidLoginAttemptsTime"
        TimeSpanEditor3.BusinessObject = Preferences
        TimeSpanEditor3.Location = New Point(142, 50)
        TimeSpanEditor3.Name = "TimeSpanEditor3"
        TimeSpanEditor3.ParentContainer = Me
        TimeSpanEditor3.Size = New Size(183, 38)
        TimeSpanEditor3.TabIndex = 3
        TimeSpanEditor3.Value = 0L
        ' 
        ' NumericUpDown3
        ' 
        NumericUpDown3.BindingField = "sp_MaxInvalidLoginAttempts"
        NumericUpDown3.BusinessObject = Preferences
        NumericUpDown3.BusinessObjectEvaluated = True
        NumericUpDown3.Location = New Point(145, 23)
        NumericUpDown3.Name = "NumericUpDown3"
        NumericUpDown3.Size = New Size(53, 20)
        NumericUpDown3.TabIndex = 1
        ' 
        ' cmdPrefsEdit
        ' 
        cmdPrefsEdit.LocalizationKey = "SFSTText - Edit"
        cmdPrefsEdit.Location = New Point(318, 445)
        cmdPrefsEdit.Name = "cmdPrefsEdit"
        cmdPrefsEdit.ParentContainer = Me
        cmdPrefsEdit.Size = New Size(75, 23)
        cmdPrefsEdit.TabIndex = 9
        cmdPrefsEdit.Text = "Edit"
        ' 
        ' ThemedGroupBox1
        ' 
        ThemedGroupBox1.Controls.Add(ThemedGroupBox5)
        ThemedGroupBox1.Controls.Add(ThemedGroupBox4)
        ThemedGroupBox1.Controls.Add(nudPassExpiration)
        ThemedGroupBox1.Controls.Add(TimeSpanEditor5)
        ThemedGroupBox1.Controls.Add(TimeSpanEditor1)
        ThemedGroupBox1.Controls.Add(lblPwHistory)
        ThemedGroupBox1.Controls.Add(lblMinPwChanges)
        ThemedGroupBox1.Controls.Add(lblPwDuration)
        ThemedGroupBox1.FillBody = False
        ThemedGroupBox1.LocalizationKey = "SFSTText - PasswordRestrictions"
        ThemedGroupBox1.Location = New Point(175, 47)
        ThemedGroupBox1.Name = "ThemedGroupBox1"
        ThemedGroupBox1.ParentContainer = Me
        ThemedGroupBox1.Size = New Size(380, 159)
        ThemedGroupBox1.TabIndex = 6
        ThemedGroupBox1.ThemeSupport = ApplicationThemeSupport.Inherit
        ThemedGroupBox1.Title = "Password Restrictions"
        ThemedGroupBox1.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        ' 
        ' ThemedGroupBox5
        ' 
        ThemedGroupBox5.FillBody = False
        ThemedGroupBox5.Location = New Point(8, 111)
        ThemedGroupBox5.Name = "ThemedGroupBox5"
        ThemedGroupBox5.ParentContainer = Me
        ThemedGroupBox5.Size = New Size(365, 3)
        ThemedGroupBox5.TabIndex = 9
        ThemedGroupBox5.ThemeSupport = ApplicationThemeSupport.Inherit
        ThemedGroupBox5.Title = ""
        ThemedGroupBox5.TitleStyle = UI.ThemedGroupBoxTitleType.ThinHorizonalBar
        ThemedGroupBox5.TransparentBackground = False
        ' 
        ' ThemedGroupBox4
        ' 
        ThemedGroupBox4.FillBody = False
        ThemedGroupBox4.Location = New Point(8, 57)
        ThemedGroupBox4.Name = "ThemedGroupBox4"
        ThemedGroupBox4.ParentContainer = Me
        ThemedGroupBox4.Size = New Size(365, 3)
        ThemedGroupBox4.TabIndex = 8
        ThemedGroupBox4.ThemeSupport = ApplicationThemeSupport.Inherit
        ThemedGroupBox4.Title = ""
        ThemedGroupBox4.TitleStyle = UI.ThemedGroupBoxTitleType.ThinHorizonalBar
        ThemedGroupBox4.TransparentBackground = False
        ' 
        ' nudPassExpiration
        ' 
        nudPassExpiration.BindingField = "sp_PwBeforeRepeat"
        nudPassExpiration.BusinessObject = Preferences
        nudPassExpiration.BusinessObjectEvaluated = True
        nudPassExpiration.Location = New Point(240, 125)
        nudPassExpiration.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        nudPassExpiration.Name = "nudPassExpiration"
        nudPassExpiration.Size = New Size(48, 20)
        nudPassExpiration.TabIndex = 7
        nudPassExpiration.Value = New Decimal(New Integer() {10, 0, 0, 0})
        ' 
        ' TimeSpanEditor5
        ' 
        TimeSpanEditor5.BindingField = "sp_PwMaxAge"
        TimeSpanEditor5.BusinessObject = Preferences
        TimeSpanEditor5.Location = New Point(237, 63)
        TimeSpanEditor5.Name = "TimeSpanEditor5"
        TimeSpanEditor5.ParentContainer = Me
        TimeSpanEditor5.ShowMinutes = False
        TimeSpanEditor5.ShowSeconds = False
        TimeSpanEditor5.Size = New Size(87, 38)
        TimeSpanEditor5.TabIndex = 4
        TimeSpanEditor5.Value = 0L
        ' 
        ' TimeSpanEditor1
        ' 
        TimeSpanEditor1.BindingField = "sp_PwMinAge"
        TimeSpanEditor1.BusinessObject = Preferences
        TimeSpanEditor1.Location = New Point(237, 13)
        TimeSpanEditor1.Name = "TimeSpanEditor1"
        TimeSpanEditor1.ParentContainer = Me
        TimeSpanEditor1.ShowSeconds = False
        TimeSpanEditor1.Size = New Size(130, 38)
        TimeSpanEditor1.TabIndex = 1
        TimeSpanEditor1.Value = 0L
        ' 
        ' lblPwHistory
        ' 
        lblPwHistory.IgnoreManageReadOnlyState = True
        lblPwHistory.LocalizationKey = "SFSTText - PasswordHistory"
        lblPwHistory.Location = New Point(5, 129)
        lblPwHistory.Name = "lblPwHistory"
        lblPwHistory.ParentContainer = Me
        lblPwHistory.Size = New Size(223, 13)
        lblPwHistory.TabIndex = 6
        lblPwHistory.Text = "Unique passwords before reuse "
        lblPwHistory.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblMinPwChanges
        ' 
        lblMinPwChanges.IgnoreManageReadOnlyState = True
        lblMinPwChanges.LocalizationKey = "SFSTText - MinTimeBetweenPwChanges"
        lblMinPwChanges.Location = New Point(5, 31)
        lblMinPwChanges.Name = "lblMinPwChanges"
        lblMinPwChanges.ParentContainer = Me
        lblMinPwChanges.Size = New Size(223, 13)
        lblMinPwChanges.TabIndex = 0
        lblMinPwChanges.Text = "Minimum time between password changes"
        lblMinPwChanges.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblPwDuration
        ' 
        lblPwDuration.IgnoreManageReadOnlyState = True
        lblPwDuration.LocalizationKey = "SFSTText - PasswordDuration"
        lblPwDuration.Location = New Point(5, 82)
        lblPwDuration.Name = "lblPwDuration"
        lblPwDuration.ParentContainer = Me
        lblPwDuration.Size = New Size(223, 13)
        lblPwDuration.TabIndex = 3
        lblPwDuration.Text = "Users must change password after"
        lblPwDuration.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' cmdPrefsCancel
        ' 
        cmdPrefsCancel.DialogResult = DialogResult.Cancel
        cmdPrefsCancel.Enabled = False
        cmdPrefsCancel.LocalizationKey = "SFSTLabel - Cancel"
        cmdPrefsCancel.Location = New Point(480, 445)
        cmdPrefsCancel.Name = "cmdPrefsCancel"
        cmdPrefsCancel.ParentContainer = Me
        cmdPrefsCancel.Size = New Size(75, 23)
        cmdPrefsCancel.TabIndex = 5
        cmdPrefsCancel.Text = "Cancel"
        ' 
        ' cmdPrefsSave
        ' 
        cmdPrefsSave.Enabled = False
        cmdPrefsSave.LocalizationKey = "SFSTLabel - Save"
        cmdPrefsSave.Location = New Point(399, 445)
        cmdPrefsSave.Name = "cmdPrefsSave"
        cmdPrefsSave.ParentContainer = Me
        cmdPrefsSave.Size = New Size(75, 23)
        cmdPrefsSave.TabIndex = 3
        cmdPrefsSave.Text = "&Save"
        ' 
        ' grpPassword
        ' 
        grpPassword.Controls.Add(Label8)
        grpPassword.Controls.Add(chkPasswordComplex)
        grpPassword.Controls.Add(nudMinLength)
        grpPassword.Controls.Add(nudMaxLength)
        grpPassword.Controls.Add(Label2)
        grpPassword.Controls.Add(Label1)
        grpPassword.FillBody = False
        grpPassword.LocalizationKey = "SFSTText - PasswordStrength"
        grpPassword.Location = New Point(0, 47)
        grpPassword.Name = "grpPassword"
        grpPassword.ParentContainer = Me
        grpPassword.Size = New Size(170, 159)
        grpPassword.TabIndex = 4
        grpPassword.ThemeSupport = ApplicationThemeSupport.Inherit
        grpPassword.Title = "Password Strength"
        grpPassword.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpPassword.TransparentBackground = False
        ' 
        ' Label8
        ' 
        Label8.IgnoreManageReadOnlyState = True
        Label8.LocalizationKey = "SFSTText - ComplexPasswords"
        Label8.Location = New Point(5, 109)
        Label8.Name = "Label8"
        Label8.ParentContainer = Me
        Label8.Size = New Size(100, 13)
        Label8.TabIndex = 6
        Label8.Text = "Complex passwords"
        Label8.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' chkPasswordComplex
        ' 
        chkPasswordComplex.AutoSize = True
        chkPasswordComplex.BindingField = "sp_PwAreComplex"
        chkPasswordComplex.BusinessObject = Preferences
        chkPasswordComplex.BusinessObjectEvaluated = True
        chkPasswordComplex.CheckAlign = ContentAlignment.MiddleRight
        chkPasswordComplex.Location = New Point(128, 108)
        chkPasswordComplex.Name = "chkPasswordComplex"
        chkPasswordComplex.ParentContainer = Me
        chkPasswordComplex.Size = New Size(15, 14)
        chkPasswordComplex.TabIndex = 5
        ' 
        ' nudMinLength
        ' 
        nudMinLength.BindingField = "sp_PwMinLength"
        nudMinLength.BusinessObject = Preferences
        nudMinLength.BusinessObjectEvaluated = True
        nudMinLength.Location = New Point(109, 67)
        nudMinLength.Maximum = New Decimal(New Integer() {14, 0, 0, 0})
        nudMinLength.Name = "nudMinLength"
        nudMinLength.Size = New Size(53, 20)
        nudMinLength.TabIndex = 3
        nudMinLength.Value = New Decimal(New Integer() {3, 0, 0, 0})
        ' 
        ' nudMaxLength
        ' 
        nudMaxLength.BindingField = "sp_PwMaxLength"
        nudMaxLength.BusinessObject = Preferences
        nudMaxLength.BusinessObjectEvaluated = True
        nudMaxLength.Location = New Point(109, 29)
        nudMaxLength.Maximum = New Decimal(New Integer() {28, 0, 0, 0})
        nudMaxLength.Minimum = New Decimal(New Integer() {14, 0, 0, 0})
        nudMaxLength.Name = "nudMaxLength"
        nudMaxLength.Size = New Size(53, 20)
        nudMaxLength.TabIndex = 1
        nudMaxLength.Value = New Decimal(New Integer() {14, 0, 0, 0})
        ' 
        ' Label2
        ' 
        Label2.IgnoreManageReadOnlyState = True
        Label2.LocalizationKey = "SFSTText - MinLength"
        Label2.Location = New Point(5, 71)
        Label2.Name = "Label2"
        Label2.ParentContainer = Me
        Label2.Size = New Size(94, 13)
        Label2.TabIndex = 2
        Label2.Text = "Minimum Length"
        Label2.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label1
        ' 
        Label1.IgnoreManageReadOnlyState = True
        Label1.LocalizationKey = "SFSTText - MaxLength"
        Label1.Location = New Point(5, 33)
        Label1.Name = "Label1"
        Label1.ParentContainer = Me
        Label1.Size = New Size(95, 13)
        Label1.TabIndex = 0
        Label1.Text = "Maximum Length"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' grdPreferences
        ' 
        grdPreferences.DetailText = ""
        grdPreferences.Dock = DockStyle.Top
        grdPreferences.HeaderImage = CType(resources.GetObject("grdPreferences.HeaderImage"), Image)
        grdPreferences.LineColor = SystemColors.ControlDarkDark
        grdPreferences.Location = New Point(0, 0)
        grdPreferences.Name = "grdPreferences"
        grdPreferences.ParentContainer = Me
        grdPreferences.PrimaryGradient = SystemColors.ControlLightLight
        grdPreferences.PropertyToLocalize = "Title"
        grdPreferences.SecondaryGradient = SystemColors.Control
        grdPreferences.Size = New Size(560, 40)
        grdPreferences.TabIndex = 10
        grdPreferences.TabStop = False
        grdPreferences.ThemeSupport = ApplicationThemeSupport.Inherit
        grdPreferences.Title = "Global Preferences"
        grdPreferences.TitleColor = SystemColors.Highlight
        grdPreferences.TitleFont = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        grdPreferences.TitleLocalizationKey = "SFSTText - GlobalPreferences"
        grdPreferences.TitleShadow = False
        grdPreferences.TitleXOffset = 5
        grdPreferences.UseAlternateThemeColors = True
        ' 
        ' pnlRole
        ' 
        pnlRole.Controls.Add(splRoles)
        pnlRole.Controls.Add(grpRole)
        pnlRole.Dock = DockStyle.Fill
        pnlRole.Location = New Point(0, 0)
        pnlRole.Name = "pnlRole"
        pnlRole.Padding = New Padding(0, 0, 4, 0)
        pnlRole.PageDescription = "Role Panel"
        pnlRole.RenderAsSolidBackground = True
        pnlRole.Size = New Size(560, 481)
        pnlRole.TabIndex = 0
        ' 
        ' splRoles
        ' 
        splRoles.Dock = DockStyle.Fill
        splRoles.Location = New Point(0, 65)
        splRoles.Name = "splRoles"
        ' 
        ' splRoles.Panel1
        ' 
        splRoles.Panel1.Controls.Add(grpRolesPermissions)
        splRoles.Panel1.Controls.Add(ssRolePermissions)
        splRoles.Panel1.Padding = New Padding(0, 4, 0, 0)
        ' 
        ' splRoles.Panel2
        ' 
        splRoles.Panel2.Controls.Add(grpRolesUsers)
        splRoles.Panel2.Controls.Add(ssRoleUsers)
        splRoles.Panel2.Padding = New Padding(0, 4, 0, 0)
        splRoles.Size = New Size(556, 416)
        splRoles.SplitterDistance = 239
        splRoles.TabIndex = 4
        ' 
        ' grpRolesPermissions
        ' 
        grpRolesPermissions.Controls.Add(cmdRolePermsCollapse)
        grpRolesPermissions.Controls.Add(cmdRolePermsExpand)
        grpRolesPermissions.Controls.Add(tvRolesPermissions)
        grpRolesPermissions.Dock = DockStyle.Fill
        grpRolesPermissions.FillBody = False
        grpRolesPermissions.LocalizationKey = "SFSTLabel - Permissions Assigned:"
        grpRolesPermissions.Location = New Point(0, 4)
        grpRolesPermissions.Name = "grpRolesPermissions"
        grpRolesPermissions.ParentContainer = Me
        grpRolesPermissions.Size = New Size(239, 383)
        grpRolesPermissions.TabIndex = 3
        grpRolesPermissions.ThemeSupport = ApplicationThemeSupport.Inherit
        grpRolesPermissions.Title = "Permisions Assigned:"
        grpRolesPermissions.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpRolesPermissions.TransparentBackground = False
        ' 
        ' cmdRolePermsCollapse
        ' 
        cmdRolePermsCollapse.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdRolePermsCollapse.Image = My.Resources.Resources.Minus
        cmdRolePermsCollapse.Location = New Point(218, 3)
        cmdRolePermsCollapse.Name = "cmdRolePermsCollapse"
        cmdRolePermsCollapse.Size = New Size(9, 9)
        cmdRolePermsCollapse.TabIndex = 4
        cmdRolePermsCollapse.TabStop = False
        ToolTip1.SetToolTip(cmdRolePermsCollapse, "Collapse All")
        ' 
        ' cmdRolePermsExpand
        ' 
        cmdRolePermsExpand.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdRolePermsExpand.Image = My.Resources.Resources.Plus
        cmdRolePermsExpand.Location = New Point(207, 3)
        cmdRolePermsExpand.Name = "cmdRolePermsExpand"
        cmdRolePermsExpand.Size = New Size(9, 9)
        cmdRolePermsExpand.TabIndex = 3
        cmdRolePermsExpand.TabStop = False
        ToolTip1.SetToolTip(cmdRolePermsExpand, "Expand All")
        ' 
        ' tvRolesPermissions
        ' 
        tvRolesPermissions.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        tvRolesPermissions.ImageIndex = 0
        tvRolesPermissions.ImageList = imgListMain
        tvRolesPermissions.Location = New Point(6, 17)
        tvRolesPermissions.Name = "tvRolesPermissions"
        tvRolesPermissions.SelectedImageIndex = 0
        tvRolesPermissions.ShowNodeToolTips = True
        tvRolesPermissions.Size = New Size(227, 363)
        tvRolesPermissions.TabIndex = 2
        ' 
        ' ssRolePermissions
        ' 
        ssRolePermissions.ImageScalingSize = New Size(24, 24)
        ssRolePermissions.Items.AddRange(New ToolStripItem() {lblRolePermssions, lblRolePermissionsGranted, lblRolePermissionsDenied, lblRolePermissionsReadOnly})
        ssRolePermissions.Location = New Point(0, 387)
        ssRolePermissions.Name = "ssRolePermissions"
        ssRolePermissions.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ssRolePermissions.ShowItemToolTips = True
        ssRolePermissions.Size = New Size(239, 29)
        ssRolePermissions.SizingGrip = False
        ssRolePermissions.TabIndex = 4
        ssRolePermissions.Text = "ssRolePermissions"
        ' 
        ' lblRolePermssions
        ' 
        lblRolePermssions.Name = "lblRolePermssions"
        lblRolePermssions.Size = New Size(73, 24)
        lblRolePermssions.Text = "Permissions:"
        ' 
        ' lblRolePermissionsGranted
        ' 
        lblRolePermissionsGranted.Image = My.Resources.Resources.Granted_16
        lblRolePermissionsGranted.Name = "lblRolePermissionsGranted"
        lblRolePermissionsGranted.Size = New Size(40, 24)
        lblRolePermissionsGranted.Text = "..."
        ' 
        ' lblRolePermissionsDenied
        ' 
        lblRolePermissionsDenied.Image = My.Resources.Resources.Blocked_16
        lblRolePermissionsDenied.Name = "lblRolePermissionsDenied"
        lblRolePermissionsDenied.Size = New Size(40, 24)
        lblRolePermissionsDenied.Text = "..."
        ' 
        ' lblRolePermissionsReadOnly
        ' 
        lblRolePermissionsReadOnly.Image = My.Resources.Resources.ReadOnly_16
        lblRolePermissionsReadOnly.Name = "lblRolePermissionsReadOnly"
        lblRolePermissionsReadOnly.Size = New Size(40, 24)
        lblRolePermissionsReadOnly.Text = "..."
        ' 
        ' grpRolesUsers
        ' 
        grpRolesUsers.Controls.Add(tvRolesUsers)
        grpRolesUsers.Dock = DockStyle.Fill
        grpRolesUsers.FillBody = False
        grpRolesUsers.LocalizationKey = "SFSTLabel - Users Assigned:"
        grpRolesUsers.Location = New Point(0, 4)
        grpRolesUsers.Name = "grpRolesUsers"
        grpRolesUsers.ParentContainer = Me
        grpRolesUsers.Size = New Size(313, 390)
        grpRolesUsers.TabIndex = 4
        grpRolesUsers.ThemeSupport = ApplicationThemeSupport.Inherit
        grpRolesUsers.Title = "Users Assigned:"
        grpRolesUsers.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpRolesUsers.TransparentBackground = False
        ' 
        ' tvRolesUsers
        ' 
        tvRolesUsers.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        tvRolesUsers.ImageIndex = 0
        tvRolesUsers.ImageList = imgListMain
        tvRolesUsers.Location = New Point(6, 17)
        tvRolesUsers.Name = "tvRolesUsers"
        tvRolesUsers.SelectedImageIndex = 0
        tvRolesUsers.ShowLines = False
        tvRolesUsers.ShowNodeToolTips = True
        tvRolesUsers.ShowPlusMinus = False
        tvRolesUsers.ShowRootLines = False
        tvRolesUsers.Size = New Size(301, 370)
        tvRolesUsers.TabIndex = 2
        ' 
        ' ssRoleUsers
        ' 
        ssRoleUsers.ImageScalingSize = New Size(24, 24)
        ssRoleUsers.Items.AddRange(New ToolStripItem() {lblRoleUsers, lblRoleUsersAssigned})
        ssRoleUsers.Location = New Point(0, 394)
        ssRoleUsers.Name = "ssRoleUsers"
        ssRoleUsers.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ssRoleUsers.ShowItemToolTips = True
        ssRoleUsers.Size = New Size(313, 22)
        ssRoleUsers.TabIndex = 5
        ssRoleUsers.Text = "ssRolesUsers"
        ' 
        ' lblRoleUsers
        ' 
        lblRoleUsers.Name = "lblRoleUsers"
        lblRoleUsers.Size = New Size(38, 17)
        lblRoleUsers.Text = "Users:"
        ' 
        ' lblRoleUsersAssigned
        ' 
        lblRoleUsersAssigned.Name = "lblRoleUsersAssigned"
        lblRoleUsersAssigned.Size = New Size(16, 17)
        lblRoleUsersAssigned.Text = "..."
        ' 
        ' grpRole
        ' 
        grpRole.Controls.Add(tdwRole)
        grpRole.Dock = DockStyle.Top
        grpRole.FillBody = False
        grpRole.Location = New Point(0, 0)
        grpRole.Name = "grpRole"
        grpRole.ParentContainer = Me
        grpRole.Size = New Size(556, 65)
        grpRole.TabIndex = 8
        grpRole.ThemeSupport = ApplicationThemeSupport.Inherit
        grpRole.Title = "[Role]"
        grpRole.TitleHeight = 25
        grpRole.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpRole.TransparentBackground = False
        ' 
        ' tdwRole
        ' 
        tdwRole.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        tdwRole.Font = New Font("Tahoma", 8.25F)
        DetailWindowItem1.Description = "Description:"
        DetailWindowItem1.Name = "Description"
        DetailWindowItem1.Value = "[description text]"
        DetailWindowItem2.Description = "Auditing:"
        DetailWindowItem2.Name = "Auditing"
        DetailWindowItem2.Value = "yes/no"
        tdwRole.Items.AddRange(New DetailWindowItem() {DetailWindowItem1, DetailWindowItem2})
        tdwRole.Location = New Point(6, 18)
        tdwRole.Name = "tdwRole"
        tdwRole.ParentContainer = Me
        tdwRole.Size = New Size(544, 41)
        tdwRole.TabIndex = 15
        tdwRole.Text = "ThemedDetailWindow1"
        ' 
        ' pnlList
        ' 
        pnlList.Controls.Add(lvDetail)
        pnlList.Controls.Add(ssMain)
        pnlList.Controls.Add(gfhDetail)
        pnlList.Dock = DockStyle.Fill
        pnlList.Location = New Point(0, 0)
        pnlList.Name = "pnlList"
        pnlList.PageDescription = "List Panel"
        pnlList.Size = New Size(560, 481)
        pnlList.TabIndex = 0
        ' 
        ' lvDetail
        ' 
        lvDetail.CausesValidation = False
        lvDetail.Columns.AddRange(New ColumnHeader() {lvDetail_Col1, lvDetail_Col2})
        lvDetail.Dock = DockStyle.Fill
        lvDetail.FullRowSelect = True
        lvDetail.HideSelection = False
        lvDetail.Location = New Point(0, 60)
        lvDetail.MultiSelect = False
        lvDetail.Name = "lvDetail"
        lvDetail.ParentContainer = Me
        lvDetail.PopulateOnFormLoad = UI.PopulateOnLoadOptions.PopulateWithFirstBusinessObject
        ListViewPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Security.BusinessObjects.SFSPermissionsBO"
        ListViewPopulationSettings1.DropDownFormatString = ""
        ListViewPopulationColumn1.FormatString = "{0}"
        ListViewPopulationColumn1.PopulationType = UI.ListViewColumnPopulationType.StandardProperty
        ListViewPopulationColumn2.FormatString = "{1}"
        ListViewPopulationColumn2.PopulationType = UI.ListViewColumnPopulationType.StandardProperty
        ListViewPopulationSettings1.FormatColumns.AddRange(New ListViewPopulationColumn() {ListViewPopulationColumn1, ListViewPopulationColumn2})
        ListViewPopulationSettings1.FormatString = "{0}"
        ListViewPopulationSettings1.MethodToExecute = "FillByCategory;System.String,System.Int32"
        ListViewPopulationSettings1.ValueMember = "pm_pk"
        lvDetail.PopulationDataSourceSettings = ListViewPopulationSettings1
        lvDetail.Size = New Size(560, 399)
        lvDetail.SmallImageList = imgListMain
        lvDetail.TabIndex = 0
        lvDetail.UseCompatibleStateImageBehavior = False
        lvDetail.View = View.Details
        ' 
        ' lvDetail_Col1
        ' 
        lvDetail_Col1.Text = "User Name"
        lvDetail_Col1.Width = 200
        ' 
        ' lvDetail_Col2
        ' 
        lvDetail_Col2.Text = "Created"
        lvDetail_Col2.Width = 100
        ' 
        ' ssMain
        ' 
        ssMain.ImageScalingSize = New Size(24, 24)
        ssMain.Items.AddRange(New ToolStripItem() {ssLabel})
        ssMain.Location = New Point(0, 459)
        ssMain.Name = "ssMain"
        ssMain.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ssMain.Size = New Size(560, 22)
        ssMain.TabIndex = 7
        ' 
        ' ssLabel
        ' 
        ssLabel.Name = "ssLabel"
        ssLabel.Size = New Size(16, 17)
        ssLabel.Text = "..."
        ' 
        ' gfhDetail
        ' 
        gfhDetail.DetailText = ""
        gfhDetail.Dock = DockStyle.Top
        gfhDetail.HeaderImage = CType(resources.GetObject("gfhDetail.HeaderImage"), Image)
        gfhDetail.LineColor = SystemColors.ControlDarkDark
        gfhDetail.LineWidth = 1
        gfhDetail.Location = New Point(0, 0)
        gfhDetail.Name = "gfhDetail"
        gfhDetail.ParentContainer = Me
        gfhDetail.PrimaryGradient = SystemColors.ControlLightLight
        gfhDetail.PropertyToLocalize = "Title"
        gfhDetail.SecondaryGradient = SystemColors.Control
        gfhDetail.Size = New Size(560, 60)
        gfhDetail.TabIndex = 11
        gfhDetail.TabStop = False
        gfhDetail.Title = "Items List"
        gfhDetail.TitleColor = SystemColors.Highlight
        gfhDetail.TitleFont = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        gfhDetail.TitleShadow = False
        gfhDetail.TitleXOffset = 5
        gfhDetail.UseAlternateThemeColors = True
        ' 
        ' pnlRestriction
        ' 
        pnlRestriction.Controls.Add(splRestrictions)
        pnlRestriction.Controls.Add(grpRestriction)
        pnlRestriction.Dock = DockStyle.Fill
        pnlRestriction.Location = New Point(0, 0)
        pnlRestriction.Name = "pnlRestriction"
        pnlRestriction.Padding = New Padding(0, 0, 4, 0)
        pnlRestriction.PageDescription = "Restriction Panel"
        pnlRestriction.RenderAsSolidBackground = True
        pnlRestriction.Size = New Size(560, 481)
        pnlRestriction.TabIndex = 0
        ' 
        ' splRestrictions
        ' 
        splRestrictions.Dock = DockStyle.Fill
        splRestrictions.Location = New Point(0, 204)
        splRestrictions.Name = "splRestrictions"
        ' 
        ' splRestrictions.Panel1
        ' 
        splRestrictions.Panel1.Controls.Add(grpRestrictionRoles)
        splRestrictions.Panel1.Controls.Add(ssRestrictionRoles)
        splRestrictions.Panel1.Padding = New Padding(0, 4, 0, 0)
        ' 
        ' splRestrictions.Panel2
        ' 
        splRestrictions.Panel2.Controls.Add(grpRestrictionUsers)
        splRestrictions.Panel2.Controls.Add(ssRestrictionUsers)
        splRestrictions.Panel2.Padding = New Padding(0, 4, 0, 0)
        splRestrictions.Size = New Size(556, 277)
        splRestrictions.SplitterDistance = 246
        splRestrictions.TabIndex = 6
        ' 
        ' grpRestrictionRoles
        ' 
        grpRestrictionRoles.Controls.Add(tvRestrictionRoles)
        grpRestrictionRoles.Dock = DockStyle.Fill
        grpRestrictionRoles.FillBody = False
        grpRestrictionRoles.LocalizationKey = "SFSTLabel - Role-Permissions Assigned:"
        grpRestrictionRoles.Location = New Point(0, 4)
        grpRestrictionRoles.Name = "grpRestrictionRoles"
        grpRestrictionRoles.ParentContainer = Me
        grpRestrictionRoles.Size = New Size(246, 251)
        grpRestrictionRoles.TabIndex = 3
        grpRestrictionRoles.ThemeSupport = ApplicationThemeSupport.Inherit
        grpRestrictionRoles.Title = "Role-Permissions Assigned:"
        grpRestrictionRoles.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpRestrictionRoles.TransparentBackground = False
        ' 
        ' tvRestrictionRoles
        ' 
        tvRestrictionRoles.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        tvRestrictionRoles.ImageIndex = 0
        tvRestrictionRoles.ImageList = imgListMain
        tvRestrictionRoles.Location = New Point(6, 17)
        tvRestrictionRoles.Name = "tvRestrictionRoles"
        tvRestrictionRoles.SelectedImageIndex = 0
        tvRestrictionRoles.ShowNodeToolTips = True
        tvRestrictionRoles.Size = New Size(234, 228)
        tvRestrictionRoles.TabIndex = 2
        ' 
        ' ssRestrictionRoles
        ' 
        ssRestrictionRoles.ImageScalingSize = New Size(24, 24)
        ssRestrictionRoles.Items.AddRange(New ToolStripItem() {ssRestrictionRoles_Label1, ssRestrictionRoles_Count})
        ssRestrictionRoles.Location = New Point(0, 255)
        ssRestrictionRoles.Name = "ssRestrictionRoles"
        ssRestrictionRoles.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ssRestrictionRoles.ShowItemToolTips = True
        ssRestrictionRoles.Size = New Size(246, 22)
        ssRestrictionRoles.SizingGrip = False
        ssRestrictionRoles.TabIndex = 4
        ssRestrictionRoles.Text = "StatusStrip1"
        ' 
        ' ssRestrictionRoles_Label1
        ' 
        ssRestrictionRoles_Label1.Name = "ssRestrictionRoles_Label1"
        ssRestrictionRoles_Label1.Size = New Size(101, 17)
        ssRestrictionRoles_Label1.Text = "Role-Permissions:"
        ' 
        ' ssRestrictionRoles_Count
        ' 
        ssRestrictionRoles_Count.Name = "ssRestrictionRoles_Count"
        ssRestrictionRoles_Count.Size = New Size(16, 17)
        ssRestrictionRoles_Count.Text = "..."
        ' 
        ' grpRestrictionUsers
        ' 
        grpRestrictionUsers.Controls.Add(tvRestrictionUsers)
        grpRestrictionUsers.Dock = DockStyle.Fill
        grpRestrictionUsers.FillBody = False
        grpRestrictionUsers.LocalizationKey = "SFSTLabel - User-Permissions Assigned:"
        grpRestrictionUsers.Location = New Point(0, 4)
        grpRestrictionUsers.Name = "grpRestrictionUsers"
        grpRestrictionUsers.ParentContainer = Me
        grpRestrictionUsers.Size = New Size(306, 273)
        grpRestrictionUsers.TabIndex = 4
        grpRestrictionUsers.ThemeSupport = ApplicationThemeSupport.Inherit
        grpRestrictionUsers.Title = "User-Permissions Assigned:"
        grpRestrictionUsers.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpRestrictionUsers.TransparentBackground = False
        ' 
        ' tvRestrictionUsers
        ' 
        tvRestrictionUsers.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        tvRestrictionUsers.ImageIndex = 0
        tvRestrictionUsers.ImageList = imgListMain
        tvRestrictionUsers.Location = New Point(6, 17)
        tvRestrictionUsers.Name = "tvRestrictionUsers"
        tvRestrictionUsers.SelectedImageIndex = 0
        tvRestrictionUsers.ShowNodeToolTips = True
        tvRestrictionUsers.Size = New Size(294, 250)
        tvRestrictionUsers.TabIndex = 2
        ' 
        ' ssRestrictionUsers
        ' 
        ssRestrictionUsers.ImageScalingSize = New Size(24, 24)
        ssRestrictionUsers.Items.AddRange(New ToolStripItem() {ssRestrictionUsers_Label1, ssRestrictionUsers_Count})
        ssRestrictionUsers.Location = New Point(0, 251)
        ssRestrictionUsers.Name = "ssRestrictionUsers"
        ssRestrictionUsers.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ssRestrictionUsers.ShowItemToolTips = True
        ssRestrictionUsers.Size = New Size(306, 22)
        ssRestrictionUsers.TabIndex = 5
        ssRestrictionUsers.Text = "StatusStrip2"
        ssRestrictionUsers.Visible = False
        ' 
        ' ssRestrictionUsers_Label1
        ' 
        ssRestrictionUsers_Label1.Name = "ssRestrictionUsers_Label1"
        ssRestrictionUsers_Label1.Size = New Size(101, 17)
        ssRestrictionUsers_Label1.Text = "User-Permissions:"
        ' 
        ' ssRestrictionUsers_Count
        ' 
        ssRestrictionUsers_Count.Name = "ssRestrictionUsers_Count"
        ssRestrictionUsers_Count.Size = New Size(16, 17)
        ssRestrictionUsers_Count.Text = "..."
        ' 
        ' grpRestriction
        ' 
        grpRestriction.Controls.Add(cboWorkstation)
        grpRestriction.Controls.Add(picContext)
        grpRestriction.Controls.Add(Label7)
        grpRestriction.Dock = DockStyle.Top
        grpRestriction.FillBody = False
        grpRestriction.Location = New Point(0, 0)
        grpRestriction.Name = "grpRestriction"
        grpRestriction.ParentContainer = Me
        grpRestriction.Size = New Size(556, 204)
        grpRestriction.TabIndex = 7
        grpRestriction.ThemeSupport = ApplicationThemeSupport.Inherit
        grpRestriction.Title = "[Restriction Set]"
        grpRestriction.TitleHeight = 25
        grpRestriction.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpRestriction.TransparentBackground = False
        ' 
        ' cboWorkstation
        ' 
        cboWorkstation.BusinessObjectEvaluated = True
        cboWorkstation.DropDownStyle = ComboBoxStyle.DropDownList
        cboWorkstation.FormattingEnabled = True
        cboWorkstation.Location = New Point(130, 40)
        cboWorkstation.Name = "cboWorkstation"
        cboWorkstation.ParentContainer = Me
        cboWorkstation.Size = New Size(297, 21)
        cboWorkstation.TabIndex = 5
        ' 
        ' picContext
        ' 
        picContext.BorderStyle = BorderStyle.FixedSingle
        picContext.Location = New Point(130, 66)
        picContext.Name = "picContext"
        picContext.Size = New Size(297, 124)
        picContext.TabIndex = 4
        picContext.TabStop = False
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.IgnoreManageReadOnlyState = True
        Label7.LocalizationKey = "SFSTLabel - Workstation"
        Label7.Location = New Point(130, 23)
        Label7.Name = "Label7"
        Label7.ParentContainer = Me
        Label7.Size = New Size(67, 13)
        Label7.TabIndex = 6
        Label7.Text = "Workstation:"
        Label7.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' pnlPermission
        ' 
        pnlPermission.Controls.Add(splPermissions)
        pnlPermission.Controls.Add(grpPermissions)
        pnlPermission.Dock = DockStyle.Fill
        pnlPermission.Location = New Point(0, 0)
        pnlPermission.Name = "pnlPermission"
        pnlPermission.Padding = New Padding(0, 0, 4, 0)
        pnlPermission.PageDescription = "Permission Panel"
        pnlPermission.RenderAsSolidBackground = True
        pnlPermission.Size = New Size(560, 481)
        pnlPermission.TabIndex = 0
        ' 
        ' splPermissions
        ' 
        splPermissions.Dock = DockStyle.Fill
        splPermissions.Location = New Point(0, 103)
        splPermissions.Name = "splPermissions"
        ' 
        ' splPermissions.Panel1
        ' 
        splPermissions.Panel1.Controls.Add(grpPermissionsRoles)
        splPermissions.Panel1.Controls.Add(ssPermissionRoles)
        splPermissions.Panel1.Padding = New Padding(0, 4, 0, 0)
        ' 
        ' splPermissions.Panel2
        ' 
        splPermissions.Panel2.Controls.Add(grpPermissionsUsers)
        splPermissions.Panel2.Controls.Add(ssPermissionUsers)
        splPermissions.Panel2.Padding = New Padding(0, 4, 0, 0)
        splPermissions.Size = New Size(556, 378)
        splPermissions.SplitterDistance = 181
        splPermissions.TabIndex = 6
        ' 
        ' grpPermissionsRoles
        ' 
        grpPermissionsRoles.Controls.Add(tvPermissionsRoles)
        grpPermissionsRoles.Dock = DockStyle.Fill
        grpPermissionsRoles.FillBody = False
        grpPermissionsRoles.LocalizationKey = "SFSTLabel - Roles Assigned:"
        grpPermissionsRoles.Location = New Point(0, 4)
        grpPermissionsRoles.Name = "grpPermissionsRoles"
        grpPermissionsRoles.ParentContainer = Me
        grpPermissionsRoles.Size = New Size(181, 345)
        grpPermissionsRoles.TabIndex = 3
        grpPermissionsRoles.ThemeSupport = ApplicationThemeSupport.Inherit
        grpPermissionsRoles.Title = "Roles Assigned:"
        grpPermissionsRoles.TitleHeadingGradientBegin = SystemColors.GradientInactiveCaption
        grpPermissionsRoles.TitleHeadingGradientDirection = Drawing2D.LinearGradientMode.Vertical
        grpPermissionsRoles.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpPermissionsRoles.TitleTextColor = SystemColors.Window
        grpPermissionsRoles.TransparentBackground = False
        ' 
        ' tvPermissionsRoles
        ' 
        tvPermissionsRoles.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        tvPermissionsRoles.ImageIndex = 0
        tvPermissionsRoles.ImageList = imgListMain
        tvPermissionsRoles.Indent = 19
        tvPermissionsRoles.Location = New Point(6, 17)
        tvPermissionsRoles.Name = "tvPermissionsRoles"
        tvPermissionsRoles.SelectedImageIndex = 0
        tvPermissionsRoles.ShowLines = False
        tvPermissionsRoles.ShowNodeToolTips = True
        tvPermissionsRoles.ShowPlusMinus = False
        tvPermissionsRoles.ShowRootLines = False
        tvPermissionsRoles.Size = New Size(169, 326)
        tvPermissionsRoles.TabIndex = 2
        ' 
        ' ssPermissionRoles
        ' 
        ssPermissionRoles.ImageScalingSize = New Size(24, 24)
        ssPermissionRoles.Items.AddRange(New ToolStripItem() {lblPermissionsRoles, lblPermissionRolesGranted, lblPermissionRolesDenied, lblPermissionRolesReadOnly})
        ssPermissionRoles.Location = New Point(0, 349)
        ssPermissionRoles.Name = "ssPermissionRoles"
        ssPermissionRoles.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ssPermissionRoles.ShowItemToolTips = True
        ssPermissionRoles.Size = New Size(181, 29)
        ssPermissionRoles.SizingGrip = False
        ssPermissionRoles.TabIndex = 4
        ssPermissionRoles.Text = "StatusStrip1"
        ' 
        ' lblPermissionsRoles
        ' 
        lblPermissionsRoles.Name = "lblPermissionsRoles"
        lblPermissionsRoles.Size = New Size(38, 24)
        lblPermissionsRoles.Text = "Roles:"
        ' 
        ' lblPermissionRolesGranted
        ' 
        lblPermissionRolesGranted.Image = My.Resources.Resources.Granted_16
        lblPermissionRolesGranted.Name = "lblPermissionRolesGranted"
        lblPermissionRolesGranted.Size = New Size(40, 24)
        lblPermissionRolesGranted.Text = "..."
        ' 
        ' lblPermissionRolesDenied
        ' 
        lblPermissionRolesDenied.Image = My.Resources.Resources.Blocked_16
        lblPermissionRolesDenied.Name = "lblPermissionRolesDenied"
        lblPermissionRolesDenied.Size = New Size(40, 24)
        lblPermissionRolesDenied.Text = "..."
        ' 
        ' lblPermissionRolesReadOnly
        ' 
        lblPermissionRolesReadOnly.Image = My.Resources.Resources.ReadOnly_16
        lblPermissionRolesReadOnly.Name = "lblPermissionRolesReadOnly"
        lblPermissionRolesReadOnly.Size = New Size(40, 24)
        lblPermissionRolesReadOnly.Text = "..."
        ' 
        ' grpPermissionsUsers
        ' 
        grpPermissionsUsers.Controls.Add(cmdPermUsersCollapse)
        grpPermissionsUsers.Controls.Add(cmdPermUsersExpand)
        grpPermissionsUsers.Controls.Add(tvPermissionsUsers)
        grpPermissionsUsers.Dock = DockStyle.Fill
        grpPermissionsUsers.FillBody = False
        grpPermissionsUsers.LocalizationKey = "SFSTLabel - Users Assigned:"
        grpPermissionsUsers.Location = New Point(0, 4)
        grpPermissionsUsers.Name = "grpPermissionsUsers"
        grpPermissionsUsers.ParentContainer = Me
        grpPermissionsUsers.Size = New Size(371, 345)
        grpPermissionsUsers.TabIndex = 4
        grpPermissionsUsers.ThemeSupport = ApplicationThemeSupport.Inherit
        grpPermissionsUsers.Title = "Users Assigned:"
        grpPermissionsUsers.TitleHeadingGradientBegin = SystemColors.GradientInactiveCaption
        grpPermissionsUsers.TitleHeadingGradientDirection = Drawing2D.LinearGradientMode.Vertical
        grpPermissionsUsers.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpPermissionsUsers.TitleTextColor = SystemColors.Window
        grpPermissionsUsers.TransparentBackground = False
        ' 
        ' cmdPermUsersCollapse
        ' 
        cmdPermUsersCollapse.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdPermUsersCollapse.Image = My.Resources.Resources.Minus
        cmdPermUsersCollapse.Location = New Point(350, 2)
        cmdPermUsersCollapse.Name = "cmdPermUsersCollapse"
        cmdPermUsersCollapse.Size = New Size(9, 9)
        cmdPermUsersCollapse.TabIndex = 6
        cmdPermUsersCollapse.TabStop = False
        ToolTip1.SetToolTip(cmdPermUsersCollapse, "Collapse All")
        ' 
        ' cmdPermUsersExpand
        ' 
        cmdPermUsersExpand.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdPermUsersExpand.Image = My.Resources.Resources.Plus
        cmdPermUsersExpand.Location = New Point(339, 2)
        cmdPermUsersExpand.Name = "cmdPermUsersExpand"
        cmdPermUsersExpand.Size = New Size(9, 9)
        cmdPermUsersExpand.TabIndex = 5
        cmdPermUsersExpand.TabStop = False
        ToolTip1.SetToolTip(cmdPermUsersExpand, "Expand All")
        ' 
        ' tvPermissionsUsers
        ' 
        tvPermissionsUsers.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        tvPermissionsUsers.ImageIndex = 0
        tvPermissionsUsers.ImageList = imgListMain
        tvPermissionsUsers.Location = New Point(6, 17)
        tvPermissionsUsers.Name = "tvPermissionsUsers"
        tvPermissionsUsers.SelectedImageIndex = 0
        tvPermissionsUsers.ShowNodeToolTips = True
        tvPermissionsUsers.Size = New Size(359, 326)
        tvPermissionsUsers.TabIndex = 2
        ' 
        ' ssPermissionUsers
        ' 
        ssPermissionUsers.ImageScalingSize = New Size(24, 24)
        ssPermissionUsers.Items.AddRange(New ToolStripItem() {lblPermissionUsers, lblPermissionUsersGranted, lblPermissionUsersDenied, lblPermissionUsersReadOnly})
        ssPermissionUsers.Location = New Point(0, 349)
        ssPermissionUsers.Name = "ssPermissionUsers"
        ssPermissionUsers.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ssPermissionUsers.ShowItemToolTips = True
        ssPermissionUsers.Size = New Size(371, 29)
        ssPermissionUsers.TabIndex = 5
        ssPermissionUsers.Text = "StatusStrip1"
        ' 
        ' lblPermissionUsers
        ' 
        lblPermissionUsers.Name = "lblPermissionUsers"
        lblPermissionUsers.Size = New Size(38, 24)
        lblPermissionUsers.Text = "Users:"
        ' 
        ' lblPermissionUsersGranted
        ' 
        lblPermissionUsersGranted.Image = My.Resources.Resources.Granted_16
        lblPermissionUsersGranted.Name = "lblPermissionUsersGranted"
        lblPermissionUsersGranted.Size = New Size(40, 24)
        lblPermissionUsersGranted.Text = "..."
        ' 
        ' lblPermissionUsersDenied
        ' 
        lblPermissionUsersDenied.Image = My.Resources.Resources.Blocked_16
        lblPermissionUsersDenied.Name = "lblPermissionUsersDenied"
        lblPermissionUsersDenied.Size = New Size(40, 24)
        lblPermissionUsersDenied.Text = "..."
        ' 
        ' lblPermissionUsersReadOnly
        ' 
        lblPermissionUsersReadOnly.Image = My.Resources.Resources.ReadOnly_16
        lblPermissionUsersReadOnly.Name = "lblPermissionUsersReadOnly"
        lblPermissionUsersReadOnly.Size = New Size(40, 24)
        lblPermissionUsersReadOnly.Text = "..."
        ' 
        ' grpPermissions
        ' 
        grpPermissions.Controls.Add(tdwPermission)
        grpPermissions.Dock = DockStyle.Top
        grpPermissions.FillBody = False
        grpPermissions.Location = New Point(0, 0)
        grpPermissions.Name = "grpPermissions"
        grpPermissions.ParentContainer = Me
        grpPermissions.Size = New Size(556, 103)
        grpPermissions.TabIndex = 7
        grpPermissions.ThemeSupport = ApplicationThemeSupport.Inherit
        grpPermissions.Title = "[Permission]"
        grpPermissions.TitleHeadingGradientBegin = SystemColors.GradientInactiveCaption
        grpPermissions.TitleHeadingGradientDirection = Drawing2D.LinearGradientMode.Vertical
        grpPermissions.TitleHeight = 25
        grpPermissions.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpPermissions.TitleTextColor = SystemColors.Window
        grpPermissions.TransparentBackground = False
        ' 
        ' tdwPermission
        ' 
        tdwPermission.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        tdwPermission.DescriptionColumnWidth = 180
        tdwPermission.Font = New Font("Tahoma", 8.25F)
        DetailWindowItem3.Description = "Denied Action:"
        DetailWindowItem3.Name = "DeniedAction"
        DetailWindowItem3.Value = "Message"
        DetailWindowItem4.Description = "Denied Message or Key:"
        DetailWindowItem4.Name = "DeniedMessage"
        DetailWindowItem4.Value = "Access Denied."
        DetailWindowItem5.Description = "Description:"
        DetailWindowItem5.Name = "Description"
        DetailWindowItem5.Value = "[Description text]"
        DetailWindowItem6.Description = "Auditing:"
        DetailWindowItem6.Name = "Auditing"
        DetailWindowItem6.Value = "yes/no"
        tdwPermission.Items.AddRange(New DetailWindowItem() {DetailWindowItem3, DetailWindowItem4, DetailWindowItem5, DetailWindowItem6})
        tdwPermission.Location = New Point(6, 18)
        tdwPermission.Name = "tdwPermission"
        tdwPermission.ParentContainer = Me
        tdwPermission.Size = New Size(544, 79)
        tdwPermission.TabIndex = 15
        tdwPermission.Text = "ThemedDetailWindow1"
        ' 
        ' pnlUser
        ' 
        pnlUser.Controls.Add(splUsers)
        pnlUser.Controls.Add(grpUser)
        pnlUser.Dock = DockStyle.Fill
        pnlUser.Location = New Point(0, 0)
        pnlUser.Name = "pnlUser"
        pnlUser.Padding = New Padding(0, 0, 4, 0)
        pnlUser.PageDescription = "User Panel"
        pnlUser.RenderAsSolidBackground = True
        pnlUser.Size = New Size(560, 481)
        pnlUser.TabIndex = 0
        ' 
        ' splUsers
        ' 
        splUsers.Dock = DockStyle.Fill
        splUsers.Location = New Point(0, 122)
        splUsers.Name = "splUsers"
        ' 
        ' splUsers.Panel1
        ' 
        splUsers.Panel1.Controls.Add(grpUsersRoles)
        splUsers.Panel1.Controls.Add(ssUserRoles)
        splUsers.Panel1.Padding = New Padding(0, 4, 0, 0)
        ' 
        ' splUsers.Panel2
        ' 
        splUsers.Panel2.Controls.Add(grpUsersPermissions)
        splUsers.Panel2.Controls.Add(ssUserPermissions)
        splUsers.Panel2.Padding = New Padding(0, 4, 0, 0)
        splUsers.Size = New Size(556, 359)
        splUsers.SplitterDistance = 248
        splUsers.TabIndex = 6
        ' 
        ' grpUsersRoles
        ' 
        grpUsersRoles.Controls.Add(tvUsersRoles)
        grpUsersRoles.Dock = DockStyle.Fill
        grpUsersRoles.FillBody = False
        grpUsersRoles.LocalizationKey = "SFSTLabel - Roles Assigned:"
        grpUsersRoles.Location = New Point(0, 4)
        grpUsersRoles.Name = "grpUsersRoles"
        grpUsersRoles.ParentContainer = Me
        grpUsersRoles.Size = New Size(248, 333)
        grpUsersRoles.TabIndex = 3
        grpUsersRoles.ThemeSupport = ApplicationThemeSupport.Inherit
        grpUsersRoles.Title = "Roles Assigned:"
        grpUsersRoles.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpUsersRoles.TransparentBackground = False
        ' 
        ' tvUsersRoles
        ' 
        tvUsersRoles.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        tvUsersRoles.ImageIndex = 0
        tvUsersRoles.ImageList = imgListMain
        tvUsersRoles.Location = New Point(6, 18)
        tvUsersRoles.Name = "tvUsersRoles"
        tvUsersRoles.SelectedImageIndex = 0
        tvUsersRoles.ShowLines = False
        tvUsersRoles.ShowNodeToolTips = True
        tvUsersRoles.ShowPlusMinus = False
        tvUsersRoles.ShowRootLines = False
        tvUsersRoles.Size = New Size(236, 310)
        tvUsersRoles.TabIndex = 2
        ' 
        ' ssUserRoles
        ' 
        ssUserRoles.ImageScalingSize = New Size(24, 24)
        ssUserRoles.Items.AddRange(New ToolStripItem() {lblUserRoles, lblUserRolesAssigned})
        ssUserRoles.Location = New Point(0, 337)
        ssUserRoles.Name = "ssUserRoles"
        ssUserRoles.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ssUserRoles.ShowItemToolTips = True
        ssUserRoles.Size = New Size(248, 22)
        ssUserRoles.SizingGrip = False
        ssUserRoles.TabIndex = 4
        ssUserRoles.Text = "StatusStrip1"
        ' 
        ' lblUserRoles
        ' 
        lblUserRoles.Name = "lblUserRoles"
        lblUserRoles.Size = New Size(38, 17)
        lblUserRoles.Text = "Roles:"
        ' 
        ' lblUserRolesAssigned
        ' 
        lblUserRolesAssigned.Name = "lblUserRolesAssigned"
        lblUserRolesAssigned.Size = New Size(16, 17)
        lblUserRolesAssigned.Text = "..."
        ' 
        ' grpUsersPermissions
        ' 
        grpUsersPermissions.Controls.Add(cmdUserPermsCollapse)
        grpUsersPermissions.Controls.Add(cmdUserPermsExpand)
        grpUsersPermissions.Controls.Add(tvUsersPermissions)
        grpUsersPermissions.Dock = DockStyle.Fill
        grpUsersPermissions.FillBody = False
        grpUsersPermissions.LocalizationKey = "SFSTLabel - Permissions Assigned:"
        grpUsersPermissions.Location = New Point(0, 4)
        grpUsersPermissions.Name = "grpUsersPermissions"
        grpUsersPermissions.ParentContainer = Me
        grpUsersPermissions.Size = New Size(304, 326)
        grpUsersPermissions.TabIndex = 4
        grpUsersPermissions.ThemeSupport = ApplicationThemeSupport.Inherit
        grpUsersPermissions.Title = "Permissions Assigned:"
        grpUsersPermissions.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpUsersPermissions.TransparentBackground = False
        ' 
        ' cmdUserPermsCollapse
        ' 
        cmdUserPermsCollapse.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdUserPermsCollapse.Image = My.Resources.Resources.Minus
        cmdUserPermsCollapse.Location = New Point(281, 3)
        cmdUserPermsCollapse.Name = "cmdUserPermsCollapse"
        cmdUserPermsCollapse.Size = New Size(9, 9)
        cmdUserPermsCollapse.TabIndex = 6
        cmdUserPermsCollapse.TabStop = False
        ToolTip1.SetToolTip(cmdUserPermsCollapse, "Collapse All")
        ' 
        ' cmdUserPermsExpand
        ' 
        cmdUserPermsExpand.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdUserPermsExpand.Image = My.Resources.Resources.Plus
        cmdUserPermsExpand.Location = New Point(270, 3)
        cmdUserPermsExpand.Name = "cmdUserPermsExpand"
        cmdUserPermsExpand.Size = New Size(9, 9)
        cmdUserPermsExpand.TabIndex = 5
        cmdUserPermsExpand.TabStop = False
        ToolTip1.SetToolTip(cmdUserPermsExpand, "Expand All")
        ' 
        ' tvUsersPermissions
        ' 
        tvUsersPermissions.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        tvUsersPermissions.ImageIndex = 0
        tvUsersPermissions.ImageList = imgListMain
        tvUsersPermissions.Location = New Point(6, 18)
        tvUsersPermissions.Name = "tvUsersPermissions"
        tvUsersPermissions.SelectedImageIndex = 0
        tvUsersPermissions.ShowNodeToolTips = True
        tvUsersPermissions.Size = New Size(292, 303)
        tvUsersPermissions.TabIndex = 2
        ' 
        ' ssUserPermissions
        ' 
        ssUserPermissions.ImageScalingSize = New Size(24, 24)
        ssUserPermissions.Items.AddRange(New ToolStripItem() {lblUserPermissions, lblUserPermissionGranted, lblUserPermissionsDenied, lblUserPermissionsReadOnly})
        ssUserPermissions.Location = New Point(0, 330)
        ssUserPermissions.Name = "ssUserPermissions"
        ssUserPermissions.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ssUserPermissions.ShowItemToolTips = True
        ssUserPermissions.Size = New Size(304, 29)
        ssUserPermissions.TabIndex = 5
        ssUserPermissions.Text = "StatusStrip2"
        ' 
        ' lblUserPermissions
        ' 
        lblUserPermissions.Name = "lblUserPermissions"
        lblUserPermissions.Size = New Size(73, 24)
        lblUserPermissions.Text = "Permissions:"
        ' 
        ' lblUserPermissionGranted
        ' 
        lblUserPermissionGranted.Image = My.Resources.Resources.Granted_16
        lblUserPermissionGranted.Name = "lblUserPermissionGranted"
        lblUserPermissionGranted.Size = New Size(40, 24)
        lblUserPermissionGranted.Text = "..."
        ' 
        ' lblUserPermissionsDenied
        ' 
        lblUserPermissionsDenied.Image = My.Resources.Resources.Blocked_16
        lblUserPermissionsDenied.Name = "lblUserPermissionsDenied"
        lblUserPermissionsDenied.Size = New Size(40, 24)
        lblUserPermissionsDenied.Text = "..."
        ' 
        ' lblUserPermissionsReadOnly
        ' 
        lblUserPermissionsReadOnly.Image = My.Resources.Resources.ReadOnly_16
        lblUserPermissionsReadOnly.Name = "lblUserPermissionsReadOnly"
        lblUserPermissionsReadOnly.Size = New Size(40, 24)
        lblUserPermissionsReadOnly.Text = "..."
        ' 
        ' grpUser
        ' 
        grpUser.Controls.Add(tdwUser)
        grpUser.Dock = DockStyle.Top
        grpUser.FillBody = False
        grpUser.Location = New Point(0, 0)
        grpUser.Name = "grpUser"
        grpUser.ParentContainer = Me
        grpUser.Size = New Size(556, 122)
        grpUser.TabIndex = 7
        grpUser.ThemeSupport = ApplicationThemeSupport.Inherit
        grpUser.Title = "[User]"
        grpUser.TitleHeadingGradientBegin = SystemColors.GradientInactiveCaption
        grpUser.TitleStyle = UI.ThemedGroupBoxTitleType.VerticalBar
        grpUser.TransparentBackground = False
        ' 
        ' tdwUser
        ' 
        tdwUser.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        tdwUser.DescriptionColumnWidth = 170
        tdwUser.Font = New Font("Tahoma", 8.25F)
        DetailWindowItem7.Description = "#SFSTLabel - User Name:#"
        DetailWindowItem7.LocalizationKey = "SFSTLabel - User Name:"
        DetailWindowItem7.Name = "UserName"
        DetailWindowItem7.Value = "[username]"
        DetailWindowItem8.Description = "#SFSTLabel - Active:#"
        DetailWindowItem8.LocalizationKey = "SFSTLabel - Active:"
        DetailWindowItem8.Name = "Active"
        DetailWindowItem8.Value = "yes/no"
        DetailWindowItem9.Description = "#SFSTLabel - Administrator:#"
        DetailWindowItem9.LocalizationKey = "SFSTLabel - Administrator:"
        DetailWindowItem9.Name = "Administrator"
        DetailWindowItem9.Value = "yes/no"
        DetailWindowItem10.Description = "#SFSTLabel - Auditing:#"
        DetailWindowItem10.LocalizationKey = "SFSTLabel - Auditing:"
        DetailWindowItem10.Name = "Auditing"
        DetailWindowItem10.Value = "yes/no"
        DetailWindowItem11.Description = "#SFSTLabel - Windows Authentication:#"
        DetailWindowItem11.LocalizationKey = "SFSTLabel - Windows Authentication:"
        DetailWindowItem11.Name = "WindowsAuth"
        DetailWindowItem11.Value = "yes/no"
        tdwUser.Items.AddRange(New DetailWindowItem() {DetailWindowItem7, DetailWindowItem8, DetailWindowItem9, DetailWindowItem10, DetailWindowItem11})
        tdwUser.Location = New Point(6, 17)
        tdwUser.Name = "tdwUser"
        tdwUser.ParentContainer = Me
        tdwUser.Size = New Size(544, 98)
        tdwUser.TabIndex = 15
        tdwUser.Text = "ThemedDetailWindow1"
        ' 
        ' pnlInvalidUser
        ' 
        pnlInvalidUser.Controls.Add(lblMessage)
        pnlInvalidUser.Controls.Add(lblTitle)
        pnlInvalidUser.Controls.Add(PictureBox1)
        pnlInvalidUser.Dock = DockStyle.Fill
        pnlInvalidUser.Location = New Point(0, 0)
        pnlInvalidUser.Name = "pnlInvalidUser"
        pnlInvalidUser.PageDescription = "Invalid User Panel"
        pnlInvalidUser.RenderAsSolidBackground = True
        pnlInvalidUser.Size = New Size(560, 481)
        pnlInvalidUser.TabIndex = 0
        ' 
        ' lblMessage
        ' 
        lblMessage.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        lblMessage.BackColor = Color.Transparent
        lblMessage.ForeColor = SystemColors.ControlDarkDark
        lblMessage.Location = New Point(10, 46)
        lblMessage.Name = "lblMessage"
        lblMessage.Size = New Size(538, 82)
        lblMessage.TabIndex = 4
        lblMessage.Text = "The user data for this user is corrupted."
        ' 
        ' lblTitle
        ' 
        lblTitle.AutoSize = True
        lblTitle.BackColor = Color.Transparent
        lblTitle.Font = New Font("Microsoft Sans Serif", 18F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblTitle.ForeColor = SystemColors.ControlDarkDark
        lblTitle.Location = New Point(10, 9)
        lblTitle.Name = "lblTitle"
        lblTitle.Size = New Size(139, 29)
        lblTitle.TabIndex = 3
        lblTitle.Text = "Invalid User"
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        PictureBox1.BackColor = Color.Transparent
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
        PictureBox1.Location = New Point(427, 348)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(128, 128)
        PictureBox1.TabIndex = 0
        PictureBox1.TabStop = False
        ' 
        ' tsMain
        ' 
        tsMain.Dock = DockStyle.None
        tsMain.GripStyle = ToolStripGripStyle.Hidden
        tsMain.ImageScalingSize = New Size(24, 24)
        tsMain.Items.AddRange(New ToolStripItem() {tsMain_UsersLabel, tsMain_UsersAdd, tsMain_UsersEdit, tsMain_UserDelete, tsMain_UsersSep1, tsMain_UsersFilter, tsMain_UsersSep2, tsMain_RolesLabel, tsMain_RolesAdd, tsMain_RolesEdit, tsMain_RolesDelete, tsMain_PermissionSep1, tsMain_PermissionLabel, tsMain_PermissionAdd, tsMain_PermissionEdit, tsMain_PermissionDelete, tsMain_RestrictionSep1, tsMain_RestrictionLabel, tsMain_RestrictionAdd, tsMain_RestrictionEdit, tsMain_RestrictionDelete, tsMain_ProjectSep1, tsMain_ProjectLabel, tsMain_ProjectProperties, tsMain_ExitSep1, tsMain_Exit})
        tsMain.Location = New Point(0, 0)
        tsMain.Name = "tsMain"
        tsMain.Size = New Size(846, 32)
        tsMain.Stretch = True
        tsMain.TabIndex = 0
        tsMain.UseAlternateThemeColors = True
        ' 
        ' tsMain_UsersLabel
        ' 
        tsMain_UsersLabel.Name = "tsMain_UsersLabel"
        tsMain_UsersLabel.Size = New Size(38, 29)
        tsMain_UsersLabel.Text = "Users:"
        ' 
        ' tsMain_UsersAdd
        ' 
        tsMain_UsersAdd.AutoSize = False
        tsMain_UsersAdd.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_UsersAdd.Image = CType(resources.GetObject("tsMain_UsersAdd.Image"), Image)
        tsMain_UsersAdd.ImageTransparentColor = Color.Magenta
        tsMain_UsersAdd.Name = "tsMain_UsersAdd"
        tsMain_UsersAdd.Size = New Size(28, 29)
        tsMain_UsersAdd.ToolTipText = "Add a New User"
        ' 
        ' tsMain_UsersEdit
        ' 
        tsMain_UsersEdit.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_UsersEdit.Image = CType(resources.GetObject("tsMain_UsersEdit.Image"), Image)
        tsMain_UsersEdit.ImageTransparentColor = Color.Magenta
        tsMain_UsersEdit.Name = "tsMain_UsersEdit"
        tsMain_UsersEdit.Size = New Size(28, 29)
        tsMain_UsersEdit.Text = "ToolStripButton1"
        tsMain_UsersEdit.ToolTipText = "Edit Selected User"
        ' 
        ' tsMain_UserDelete
        ' 
        tsMain_UserDelete.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_UserDelete.Image = CType(resources.GetObject("tsMain_UserDelete.Image"), Image)
        tsMain_UserDelete.ImageTransparentColor = Color.Magenta
        tsMain_UserDelete.Name = "tsMain_UserDelete"
        tsMain_UserDelete.Size = New Size(28, 29)
        tsMain_UserDelete.Text = "Delete User"
        tsMain_UserDelete.ToolTipText = "Delete Selected User"
        ' 
        ' tsMain_UsersSep1
        ' 
        tsMain_UsersSep1.Name = "tsMain_UsersSep1"
        tsMain_UsersSep1.Size = New Size(6, 32)
        ' 
        ' tsMain_UsersFilter
        ' 
        tsMain_UsersFilter.Checked = True
        tsMain_UsersFilter.CheckOnClick = True
        tsMain_UsersFilter.CheckState = CheckState.Checked
        tsMain_UsersFilter.Image = CType(resources.GetObject("tsMain_UsersFilter.Image"), Image)
        tsMain_UsersFilter.ImageTransparentColor = Color.Magenta
        tsMain_UsersFilter.Name = "tsMain_UsersFilter"
        tsMain_UsersFilter.Size = New Size(104, 29)
        tsMain_UsersFilter.Text = "Hide Inactive"
        tsMain_UsersFilter.ToolTipText = "Hide All Inactive Users"
        ' 
        ' tsMain_UsersSep2
        ' 
        tsMain_UsersSep2.Name = "tsMain_UsersSep2"
        tsMain_UsersSep2.Size = New Size(6, 32)
        ' 
        ' tsMain_RolesLabel
        ' 
        tsMain_RolesLabel.Name = "tsMain_RolesLabel"
        tsMain_RolesLabel.Size = New Size(38, 29)
        tsMain_RolesLabel.Text = "Roles:"
        ' 
        ' tsMain_RolesAdd
        ' 
        tsMain_RolesAdd.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_RolesAdd.Image = CType(resources.GetObject("tsMain_RolesAdd.Image"), Image)
        tsMain_RolesAdd.ImageTransparentColor = Color.Magenta
        tsMain_RolesAdd.Name = "tsMain_RolesAdd"
        tsMain_RolesAdd.Size = New Size(28, 29)
        tsMain_RolesAdd.ToolTipText = "Add a New Role"
        ' 
        ' tsMain_RolesEdit
        ' 
        tsMain_RolesEdit.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_RolesEdit.Image = CType(resources.GetObject("tsMain_RolesEdit.Image"), Image)
        tsMain_RolesEdit.ImageTransparentColor = Color.Magenta
        tsMain_RolesEdit.Name = "tsMain_RolesEdit"
        tsMain_RolesEdit.Size = New Size(28, 29)
        tsMain_RolesEdit.ToolTipText = "Edit Selected Role"
        ' 
        ' tsMain_RolesDelete
        ' 
        tsMain_RolesDelete.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_RolesDelete.Image = CType(resources.GetObject("tsMain_RolesDelete.Image"), Image)
        tsMain_RolesDelete.ImageTransparentColor = Color.Magenta
        tsMain_RolesDelete.Name = "tsMain_RolesDelete"
        tsMain_RolesDelete.Size = New Size(28, 29)
        tsMain_RolesDelete.ToolTipText = "Delete Selected Role"
        ' 
        ' tsMain_PermissionSep1
        ' 
        tsMain_PermissionSep1.Name = "tsMain_PermissionSep1"
        tsMain_PermissionSep1.Size = New Size(6, 32)
        ' 
        ' tsMain_PermissionLabel
        ' 
        tsMain_PermissionLabel.Name = "tsMain_PermissionLabel"
        tsMain_PermissionLabel.Size = New Size(73, 29)
        tsMain_PermissionLabel.Text = "Permissions:"
        ' 
        ' tsMain_PermissionAdd
        ' 
        tsMain_PermissionAdd.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_PermissionAdd.Image = CType(resources.GetObject("tsMain_PermissionAdd.Image"), Image)
        tsMain_PermissionAdd.ImageTransparentColor = Color.Magenta
        tsMain_PermissionAdd.Name = "tsMain_PermissionAdd"
        tsMain_PermissionAdd.Size = New Size(28, 29)
        tsMain_PermissionAdd.ToolTipText = "Add a New Permission"
        ' 
        ' tsMain_PermissionEdit
        ' 
        tsMain_PermissionEdit.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_PermissionEdit.Image = CType(resources.GetObject("tsMain_PermissionEdit.Image"), Image)
        tsMain_PermissionEdit.ImageTransparentColor = Color.Magenta
        tsMain_PermissionEdit.Name = "tsMain_PermissionEdit"
        tsMain_PermissionEdit.Size = New Size(28, 29)
        tsMain_PermissionEdit.ToolTipText = "Edit Selected Permission"
        ' 
        ' tsMain_PermissionDelete
        ' 
        tsMain_PermissionDelete.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_PermissionDelete.Image = CType(resources.GetObject("tsMain_PermissionDelete.Image"), Image)
        tsMain_PermissionDelete.ImageTransparentColor = Color.Magenta
        tsMain_PermissionDelete.Name = "tsMain_PermissionDelete"
        tsMain_PermissionDelete.Size = New Size(28, 29)
        tsMain_PermissionDelete.ToolTipText = "Delete Selected Permission"
        ' 
        ' tsMain_RestrictionSep1
        ' 
        tsMain_RestrictionSep1.Name = "tsMain_RestrictionSep1"
        tsMain_RestrictionSep1.Size = New Size(6, 32)
        ' 
        ' tsMain_RestrictionLabel
        ' 
        tsMain_RestrictionLabel.Name = "tsMain_RestrictionLabel"
        tsMain_RestrictionLabel.Size = New Size(71, 29)
        tsMain_RestrictionLabel.Text = "Restrictions:"
        ' 
        ' tsMain_RestrictionAdd
        ' 
        tsMain_RestrictionAdd.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_RestrictionAdd.Image = CType(resources.GetObject("tsMain_RestrictionAdd.Image"), Image)
        tsMain_RestrictionAdd.ImageTransparentColor = Color.Magenta
        tsMain_RestrictionAdd.Name = "tsMain_RestrictionAdd"
        tsMain_RestrictionAdd.Size = New Size(28, 29)
        tsMain_RestrictionAdd.Text = "New Restriction"
        tsMain_RestrictionAdd.ToolTipText = "Add a New Restriction"
        ' 
        ' tsMain_RestrictionEdit
        ' 
        tsMain_RestrictionEdit.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_RestrictionEdit.Image = CType(resources.GetObject("tsMain_RestrictionEdit.Image"), Image)
        tsMain_RestrictionEdit.ImageTransparentColor = Color.Magenta
        tsMain_RestrictionEdit.Name = "tsMain_RestrictionEdit"
        tsMain_RestrictionEdit.Size = New Size(28, 29)
        tsMain_RestrictionEdit.Text = "ToolStripButton1"
        tsMain_RestrictionEdit.ToolTipText = "Edit Selected Restriction"
        ' 
        ' tsMain_RestrictionDelete
        ' 
        tsMain_RestrictionDelete.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_RestrictionDelete.Image = CType(resources.GetObject("tsMain_RestrictionDelete.Image"), Image)
        tsMain_RestrictionDelete.ImageTransparentColor = Color.Magenta
        tsMain_RestrictionDelete.Name = "tsMain_RestrictionDelete"
        tsMain_RestrictionDelete.Size = New Size(28, 29)
        tsMain_RestrictionDelete.Text = "ToolStripButton1"
        tsMain_RestrictionDelete.ToolTipText = "Delete Selected Restriction"
        ' 
        ' tsMain_ProjectSep1
        ' 
        tsMain_ProjectSep1.Name = "tsMain_ProjectSep1"
        tsMain_ProjectSep1.Size = New Size(6, 32)
        ' 
        ' tsMain_ProjectLabel
        ' 
        tsMain_ProjectLabel.Name = "tsMain_ProjectLabel"
        tsMain_ProjectLabel.Size = New Size(47, 29)
        tsMain_ProjectLabel.Text = "Project:"
        ' 
        ' tsMain_ProjectProperties
        ' 
        tsMain_ProjectProperties.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_ProjectProperties.Image = CType(resources.GetObject("tsMain_ProjectProperties.Image"), Image)
        tsMain_ProjectProperties.ImageTransparentColor = Color.Magenta
        tsMain_ProjectProperties.Name = "tsMain_ProjectProperties"
        tsMain_ProjectProperties.Size = New Size(28, 29)
        tsMain_ProjectProperties.Text = "Project Properties"
        ' 
        ' tsMain_ExitSep1
        ' 
        tsMain_ExitSep1.Name = "tsMain_ExitSep1"
        tsMain_ExitSep1.Size = New Size(6, 32)
        ' 
        ' tsMain_Exit
        ' 
        tsMain_Exit.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsMain_Exit.Image = CType(resources.GetObject("tsMain_Exit.Image"), Image)
        tsMain_Exit.ImageTransparentColor = Color.Magenta
        tsMain_Exit.Name = "tsMain_Exit"
        tsMain_Exit.Size = New Size(28, 29)
        tsMain_Exit.Text = "Exit"
        ' 
        ' Users
        ' 
        Users.IgnorePasswordMinAge = False
        Users.InitializationPriority = 25
        Users.ParentContainer = Me
        Users.RowVersionOrTimestampColumn = "us_Version"
        Users.SynchronizingObject = Me
        Users.UpdateConcurrencyType = Data.ConcurrencyTypeOptions.LastWinsNoCheck
        ' 
        ' cmUsers
        ' 
        cmUsers.ImageScalingSize = New Size(24, 24)
        cmUsers.Items.AddRange(New ToolStripItem() {cmUsers_UserAdd, cmUsers_UserEdit, cmUsers_UserCopy, cmUsers_UserDelete, cmUsers_UserFilter})
        cmUsers.Name = "cmType"
        cmUsers.Size = New Size(183, 154)
        ' 
        ' cmUsers_UserAdd
        ' 
        cmUsers_UserAdd.Image = My.Resources.Resources.Add_16
        cmUsers_UserAdd.Name = "cmUsers_UserAdd"
        cmUsers_UserAdd.Size = New Size(182, 30)
        cmUsers_UserAdd.Text = "New User..."
        ' 
        ' cmUsers_UserEdit
        ' 
        cmUsers_UserEdit.Image = My.Resources.Resources.Edit_16
        cmUsers_UserEdit.Name = "cmUsers_UserEdit"
        cmUsers_UserEdit.Size = New Size(182, 30)
        cmUsers_UserEdit.Text = "Edit User..."
        ' 
        ' cmUsers_UserCopy
        ' 
        cmUsers_UserCopy.Image = CType(resources.GetObject("cmUsers_UserCopy.Image"), Image)
        cmUsers_UserCopy.Name = "cmUsers_UserCopy"
        cmUsers_UserCopy.Size = New Size(182, 30)
        cmUsers_UserCopy.Text = "Copy User..."
        ' 
        ' cmUsers_UserDelete
        ' 
        cmUsers_UserDelete.Image = My.Resources.Resources.Delete_16
        cmUsers_UserDelete.Name = "cmUsers_UserDelete"
        cmUsers_UserDelete.Size = New Size(182, 30)
        cmUsers_UserDelete.Text = "Delete User"
        ' 
        ' cmUsers_UserFilter
        ' 
        cmUsers_UserFilter.Checked = True
        cmUsers_UserFilter.CheckOnClick = True
        cmUsers_UserFilter.CheckState = CheckState.Checked
        cmUsers_UserFilter.Image = CType(resources.GetObject("cmUsers_UserFilter.Image"), Image)
        cmUsers_UserFilter.Name = "cmUsers_UserFilter"
        cmUsers_UserFilter.Size = New Size(182, 30)
        cmUsers_UserFilter.Text = "Hide Inactive Users"
        ' 
        ' lblUser
        ' 
        lblUser.Name = "lblUser"
        lblUser.Size = New Size(38, 22)
        lblUser.Text = "Users:"
        ' 
        ' Roles
        ' 
        Roles.ParentBusinessObject = SecurityProjects
        Roles.ParentContainer = Me
        Roles.RowVersionOrTimestampColumn = "rl_version"
        Roles.SynchronizingObject = Me
        Roles.UpdateConcurrencyType = Data.ConcurrencyTypeOptions.LastWinsNoCheck
        ' 
        ' SecurityProjects
        ' 
        SecurityProjects.ParentContainer = Me
        SecurityProjects.RowVersionOrTimestampColumn = "sproj_Version"
        SecurityProjects.SynchronizingObject = Me
        SecurityProjects.UpdateConcurrencyType = Data.ConcurrencyTypeOptions.LastWinsNoCheck
        ' 
        ' cmRoles
        ' 
        cmRoles.ImageScalingSize = New Size(24, 24)
        cmRoles.Items.AddRange(New ToolStripItem() {cmRoles_Add, cmRoles_Edit, cmRoles_Copy, cmRoles_Delete})
        cmRoles.Name = "cmRoles"
        cmRoles.Size = New Size(146, 124)
        ' 
        ' cmRoles_Add
        ' 
        cmRoles_Add.Image = My.Resources.Resources.Add_16
        cmRoles_Add.Name = "cmRoles_Add"
        cmRoles_Add.Size = New Size(145, 30)
        cmRoles_Add.Text = "New Role..."
        ' 
        ' cmRoles_Edit
        ' 
        cmRoles_Edit.Image = My.Resources.Resources.Edit_16
        cmRoles_Edit.Name = "cmRoles_Edit"
        cmRoles_Edit.Size = New Size(145, 30)
        cmRoles_Edit.Text = "Edit Role..."
        ' 
        ' cmRoles_Copy
        ' 
        cmRoles_Copy.Image = CType(resources.GetObject("cmRoles_Copy.Image"), Image)
        cmRoles_Copy.Name = "cmRoles_Copy"
        cmRoles_Copy.Size = New Size(145, 30)
        cmRoles_Copy.Text = "Copy Role..."
        ' 
        ' cmRoles_Delete
        ' 
        cmRoles_Delete.Image = My.Resources.Resources.Delete_16
        cmRoles_Delete.Name = "cmRoles_Delete"
        cmRoles_Delete.Size = New Size(145, 30)
        cmRoles_Delete.Text = "Delete Role"
        ' 
        ' Permissions
        ' 
        Permissions.ParentBusinessObject = SecurityProjects
        Permissions.ParentContainer = Me
        Permissions.RowVersionOrTimestampColumn = "pm_version"
        Permissions.SynchronizingObject = Me
        Permissions.UpdateConcurrencyType = Data.ConcurrencyTypeOptions.LastWinsNoCheck
        ' 
        ' cmPermissions
        ' 
        cmPermissions.ImageScalingSize = New Size(24, 24)
        cmPermissions.Items.AddRange(New ToolStripItem() {cmPermissions_Add, cmPermissions_Edit, cmPermissions_Copy, cmPermissions_Delete, cmPermissions_Sep1, cmPermissions_CopyKey})
        cmPermissions.Name = "cmRoles"
        cmPermissions.Size = New Size(202, 160)
        ' 
        ' cmPermissions_Add
        ' 
        cmPermissions_Add.Image = My.Resources.Resources.Add_16
        cmPermissions_Add.Name = "cmPermissions_Add"
        cmPermissions_Add.Size = New Size(201, 30)
        cmPermissions_Add.Text = "New Permission..."
        ' 
        ' cmPermissions_Edit
        ' 
        cmPermissions_Edit.Image = My.Resources.Resources.Edit_16
        cmPermissions_Edit.Name = "cmPermissions_Edit"
        cmPermissions_Edit.Size = New Size(201, 30)
        cmPermissions_Edit.Text = "Edit Permission..."
        ' 
        ' cmPermissions_Copy
        ' 
        cmPermissions_Copy.Image = CType(resources.GetObject("cmPermissions_Copy.Image"), Image)
        cmPermissions_Copy.Name = "cmPermissions_Copy"
        cmPermissions_Copy.Size = New Size(201, 30)
        cmPermissions_Copy.Text = "Copy Permission..."
        ' 
        ' cmPermissions_Delete
        ' 
        cmPermissions_Delete.Image = My.Resources.Resources.Delete_16
        cmPermissions_Delete.Name = "cmPermissions_Delete"
        cmPermissions_Delete.Size = New Size(201, 30)
        cmPermissions_Delete.Text = "Delete Permission"
        ' 
        ' cmPermissions_Sep1
        ' 
        cmPermissions_Sep1.Name = "cmPermissions_Sep1"
        cmPermissions_Sep1.Size = New Size(198, 6)
        ' 
        ' cmPermissions_CopyKey
        ' 
        cmPermissions_CopyKey.Image = CType(resources.GetObject("cmPermissions_CopyKey.Image"), Image)
        cmPermissions_CopyKey.Name = "cmPermissions_CopyKey"
        cmPermissions_CopyKey.Size = New Size(201, 30)
        cmPermissions_CopyKey.Text = "Copy Key to Clipboard"
        cmPermissions_CopyKey.ToolTipText = "Copy the selected permission's key to the clipboard"
        ' 
        ' Restrictions
        ' 
        Restrictions.ParentContainer = Me
        Restrictions.RowVersionOrTimestampColumn = "rs_Version"
        Restrictions.SynchronizingObject = Me
        Restrictions.UpdateConcurrencyType = Data.ConcurrencyTypeOptions.LastWinsNoCheck
        ' 
        ' RestrictionItems
        ' 
        RestrictionItems.ParentContainer = Me
        RestrictionItems.RowVersionOrTimestampColumn = "ri_Version"
        RestrictionItems.SynchronizingObject = Me
        RestrictionItems.UpdateConcurrencyType = Data.ConcurrencyTypeOptions.LastWinsNoCheck
        ' 
        ' cmRestrictions
        ' 
        cmRestrictions.ImageScalingSize = New Size(24, 24)
        cmRestrictions.Items.AddRange(New ToolStripItem() {cmRestrictions_Add, cmRestrictions_Edit, cmRestrictions_Copy, cmRestrictions_Delete})
        cmRestrictions.Name = "cmRestrictions"
        cmRestrictions.Size = New Size(200, 124)
        ' 
        ' cmRestrictions_Add
        ' 
        cmRestrictions_Add.Image = My.Resources.Resources.Add_16
        cmRestrictions_Add.Name = "cmRestrictions_Add"
        cmRestrictions_Add.Size = New Size(199, 30)
        cmRestrictions_Add.Text = "Add New Restriction..."
        ' 
        ' cmRestrictions_Edit
        ' 
        cmRestrictions_Edit.Image = My.Resources.Resources.Edit_16
        cmRestrictions_Edit.Name = "cmRestrictions_Edit"
        cmRestrictions_Edit.Size = New Size(199, 30)
        cmRestrictions_Edit.Text = "Edit Restriction..."
        ' 
        ' cmRestrictions_Copy
        ' 
        cmRestrictions_Copy.Image = CType(resources.GetObject("cmRestrictions_Copy.Image"), Image)
        cmRestrictions_Copy.Name = "cmRestrictions_Copy"
        cmRestrictions_Copy.Size = New Size(199, 30)
        cmRestrictions_Copy.Text = "Copy Restriction..."
        ' 
        ' cmRestrictions_Delete
        ' 
        cmRestrictions_Delete.Image = My.Resources.Resources.Delete_16
        cmRestrictions_Delete.Name = "cmRestrictions_Delete"
        cmRestrictions_Delete.Size = New Size(199, 30)
        cmRestrictions_Delete.Text = "Delete Restriction"
        ' 
        ' ghMain
        ' 
        ghMain.DetailText = ""
        ghMain.Dock = DockStyle.Top
        ghMain.HeaderImage = CType(resources.GetObject("ghMain.HeaderImage"), Image)
        ghMain.Location = New Point(0, 0)
        ghMain.Name = "ghMain"
        ghMain.ParentContainer = Me
        ghMain.PropertyToLocalize = "Title"
        ghMain.Size = New Size(846, 60)
        ghMain.TabIndex = 0
        ghMain.TabStop = False
        ghMain.Title = "Security Editor"
        ghMain.TitleFont = New Font("Microsoft Sans Serif", 18F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ghMain.TitleReflection = True
        ghMain.WatermarkInverted = True
        ' 
        ' Me
        ' 
        AutoDeleteMessageKey = "SFSTText - AutoDeleteMessageKey"
        AutoDeleteTitleKey = "SFSTText - AutoDeleteTitleKey"
        AutoSaveChangesMessageKey = "SFSTText - AutoSaveChangeMessageKey"
        AutoSaveChangesTitleKey = "SFSTText - AutoSaveChangesTitleKey"
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BrokenRulesAlertTextAdditionalRowsKey = "SFSTText - BrokenRulesAlertTextAdditionalRowsKey"
        BrokenRulesAlertTextKey = "SFSTText - BrokenRulesAlertTextKey"
        BrokenRulesAlertTitleKey = "SFSTText - BrokenRulesAlertTitleKey"
        ClientSize = New Size(846, 572)
        Controls.Add(ToolStripContainer1)
        Controls.Add(ghMain)
        DoubleBuffered = True
        ErrorProviderBlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
        ErrorProviderIconAlignment = ErrorIconAlignment.MiddleRight
        ErrorProviderRequiredFieldDescKey = "SFSTText - ErrorProviderRequiredFieldDescKey"
        FormBorderStyle = FormBorderStyle.Sizable
        MinimumSize = New Size(750, 606)
        Name = "SecurityDialog"
        PrimaryBusinessObject = Users
        RegistryRepositoryKey = "HKEY_CURRENT_USER\Software\VelmeNex\ZennoRiaSecurity\SecurityDialog"
        ShowIcon = False
        Text = ""
        ViewSecurityKey = "Security Editor"
        ToolStripContainer1.ContentPanel.ResumeLayout(False)
        ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        ToolStripContainer1.TopToolStripPanel.PerformLayout()
        ToolStripContainer1.ResumeLayout(False)
        ToolStripContainer1.PerformLayout()
        splMain.Panel1.ResumeLayout(False)
        splMain.Panel2.ResumeLayout(False)
        CType(splMain, ComponentModel.ISupportInitialize).EndInit()
        splMain.ResumeLayout(False)
        cmType.ResumeLayout(False)
        CType(pmRightPanels, ComponentModel.ISupportInitialize).EndInit()
        pmRightPanels.ResumeLayout(False)
        pnlPreferences.ResumeLayout(False)
        CType(ThemedGroupBox2, ComponentModel.ISupportInitialize).EndInit()
        ThemedGroupBox2.ResumeLayout(False)
        ThemedGroupBox2.PerformLayout()
        CType(TimeSpanEditor2, ComponentModel.ISupportInitialize).EndInit()
        CType(TimeSpanEditor4, ComponentModel.ISupportInitialize).EndInit()
        CType(ThemedGroupBox3, ComponentModel.ISupportInitialize).EndInit()
        ThemedGroupBox3.ResumeLayout(False)
        CType(TimeSpanEditor3, ComponentModel.ISupportInitialize).EndInit()
        CType(NumericUpDown3, ComponentModel.ISupportInitialize).EndInit()
        CType(ThemedGroupBox1, ComponentModel.ISupportInitialize).EndInit()
        ThemedGroupBox1.ResumeLayout(False)
        CType(ThemedGroupBox5, ComponentModel.ISupportInitialize).EndInit()
        CType(ThemedGroupBox4, ComponentModel.ISupportInitialize).EndInit()
        CType(nudPassExpiration, ComponentModel.ISupportInitialize).EndInit()
        CType(TimeSpanEditor5, ComponentModel.ISupportInitialize).EndInit()
        CType(TimeSpanEditor1, ComponentModel.ISupportInitialize).EndInit()
        CType(grpPassword, ComponentModel.ISupportInitialize).EndInit()
        grpPassword.ResumeLayout(False)
        grpPassword.PerformLayout()
        CType(nudMinLength, ComponentModel.ISupportInitialize).EndInit()
        CType(nudMaxLength, ComponentModel.ISupportInitialize).EndInit()
        pnlRole.ResumeLayout(False)
        splRoles.Panel1.ResumeLayout(False)
        splRoles.Panel1.PerformLayout()
        splRoles.Panel2.ResumeLayout(False)
        splRoles.Panel2.PerformLayout()
        CType(splRoles, ComponentModel.ISupportInitialize).EndInit()
        splRoles.ResumeLayout(False)
        CType(grpRolesPermissions, ComponentModel.ISupportInitialize).EndInit()
        grpRolesPermissions.ResumeLayout(False)
        CType(cmdRolePermsCollapse, ComponentModel.ISupportInitialize).EndInit()
        CType(cmdRolePermsExpand, ComponentModel.ISupportInitialize).EndInit()
        ssRolePermissions.ResumeLayout(False)
        ssRolePermissions.PerformLayout()
        CType(grpRolesUsers, ComponentModel.ISupportInitialize).EndInit()
        grpRolesUsers.ResumeLayout(False)
        ssRoleUsers.ResumeLayout(False)
        ssRoleUsers.PerformLayout()
        CType(grpRole, ComponentModel.ISupportInitialize).EndInit()
        grpRole.ResumeLayout(False)
        pnlList.ResumeLayout(False)
        pnlList.PerformLayout()
        ssMain.ResumeLayout(False)
        ssMain.PerformLayout()
        pnlRestriction.ResumeLayout(False)
        splRestrictions.Panel1.ResumeLayout(False)
        splRestrictions.Panel1.PerformLayout()
        splRestrictions.Panel2.ResumeLayout(False)
        splRestrictions.Panel2.PerformLayout()
        CType(splRestrictions, ComponentModel.ISupportInitialize).EndInit()
        splRestrictions.ResumeLayout(False)
        CType(grpRestrictionRoles, ComponentModel.ISupportInitialize).EndInit()
        grpRestrictionRoles.ResumeLayout(False)
        ssRestrictionRoles.ResumeLayout(False)
        ssRestrictionRoles.PerformLayout()
        CType(grpRestrictionUsers, ComponentModel.ISupportInitialize).EndInit()
        grpRestrictionUsers.ResumeLayout(False)
        ssRestrictionUsers.ResumeLayout(False)
        ssRestrictionUsers.PerformLayout()
        CType(grpRestriction, ComponentModel.ISupportInitialize).EndInit()
        grpRestriction.ResumeLayout(False)
        grpRestriction.PerformLayout()
        CType(picContext, ComponentModel.ISupportInitialize).EndInit()
        pnlPermission.ResumeLayout(False)
        splPermissions.Panel1.ResumeLayout(False)
        splPermissions.Panel1.PerformLayout()
        splPermissions.Panel2.ResumeLayout(False)
        splPermissions.Panel2.PerformLayout()
        CType(splPermissions, ComponentModel.ISupportInitialize).EndInit()
        splPermissions.ResumeLayout(False)
        CType(grpPermissionsRoles, ComponentModel.ISupportInitialize).EndInit()
        grpPermissionsRoles.ResumeLayout(False)
        ssPermissionRoles.ResumeLayout(False)
        ssPermissionRoles.PerformLayout()
        CType(grpPermissionsUsers, ComponentModel.ISupportInitialize).EndInit()
        grpPermissionsUsers.ResumeLayout(False)
        CType(cmdPermUsersCollapse, ComponentModel.ISupportInitialize).EndInit()
        CType(cmdPermUsersExpand, ComponentModel.ISupportInitialize).EndInit()
        ssPermissionUsers.ResumeLayout(False)
        ssPermissionUsers.PerformLayout()
        CType(grpPermissions, ComponentModel.ISupportInitialize).EndInit()
        grpPermissions.ResumeLayout(False)
        pnlUser.ResumeLayout(False)
        splUsers.Panel1.ResumeLayout(False)
        splUsers.Panel1.PerformLayout()
        splUsers.Panel2.ResumeLayout(False)
        splUsers.Panel2.PerformLayout()
        CType(splUsers, ComponentModel.ISupportInitialize).EndInit()
        splUsers.ResumeLayout(False)
        CType(grpUsersRoles, ComponentModel.ISupportInitialize).EndInit()
        grpUsersRoles.ResumeLayout(False)
        ssUserRoles.ResumeLayout(False)
        ssUserRoles.PerformLayout()
        CType(grpUsersPermissions, ComponentModel.ISupportInitialize).EndInit()
        grpUsersPermissions.ResumeLayout(False)
        CType(cmdUserPermsCollapse, ComponentModel.ISupportInitialize).EndInit()
        CType(cmdUserPermsExpand, ComponentModel.ISupportInitialize).EndInit()
        ssUserPermissions.ResumeLayout(False)
        ssUserPermissions.PerformLayout()
        CType(grpUser, ComponentModel.ISupportInitialize).EndInit()
        grpUser.ResumeLayout(False)
        pnlInvalidUser.ResumeLayout(False)
        pnlInvalidUser.PerformLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        tsMain.ResumeLayout(False)
        tsMain.PerformLayout()
        cmUsers.ResumeLayout(False)
        cmRoles.ResumeLayout(False)
        cmPermissions.ResumeLayout(False)
        cmRestrictions.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
End Class
