Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.UI.Windows.Forms


Partial Class SecurityDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    Friend WithEvents cmPermissions_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmPermissions_Edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmPermissions_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmType_PermissionSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmType_PermissionAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmType_PermissionEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmType_PermissionDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMain_PermissionSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsMain_PermissionLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsMain_PermissionAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMain_PermissionEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMain_PermissionDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ssMain As UI.Windows.Forms.ThemedStatusStrip
    Friend WithEvents ssLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tvRolesPermissions As System.Windows.Forms.TreeView
    Friend WithEvents SecurityProjects As BusinessObjects.SFSProjectsBO
    Friend WithEvents splRoles As System.Windows.Forms.SplitContainer
    Friend WithEvents tvRolesUsers As System.Windows.Forms.TreeView
    Friend WithEvents grpRolesPermissions As UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents grpRolesUsers As UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents splPermissions As System.Windows.Forms.SplitContainer
    Friend WithEvents grpPermissionsRoles As UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents tvPermissionsRoles As System.Windows.Forms.TreeView
    Friend WithEvents grpPermissionsUsers As UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents tvPermissionsUsers As System.Windows.Forms.TreeView
    Friend WithEvents splUsers As System.Windows.Forms.SplitContainer
    Friend WithEvents grpUsersRoles As UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents tvUsersRoles As System.Windows.Forms.TreeView
    Friend WithEvents grpUsersPermissions As UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents tvUsersPermissions As System.Windows.Forms.TreeView
    Friend WithEvents ThemedGroupBox1 As UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents nudPassExpiration As UI.Windows.Forms.NumericUpDown
    Friend WithEvents TimeSpanEditor5 As TimeSpanEditor
    Friend WithEvents TimeSpanEditor1 As TimeSpanEditor
    Friend WithEvents lblPwHistory As UI.Windows.Forms.Label
    Friend WithEvents lblMinPwChanges As UI.Windows.Forms.Label
    Friend WithEvents lblPwDuration As UI.Windows.Forms.Label
    Friend WithEvents cmdPrefsCancel As UI.Windows.Forms.Button
    Friend WithEvents cmdPrefsSave As UI.Windows.Forms.Button
    Friend WithEvents grpPassword As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents chkPasswordComplex As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents nudMinLength As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents nudMaxLength As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdPrefsEdit As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents Preferences As BusinessObjects.SFSPreferencesBO
    Friend WithEvents cmType_UserDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMain_UserDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmUsers_UserDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdPreferences As UI.Windows.Forms.GradientFormHeader
    Friend WithEvents ssPermissionRoles As UI.Windows.Forms.ThemedStatusStrip
End Class
