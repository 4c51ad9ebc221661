<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PasswordChangeDialog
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PasswordChangeDialog))
        Me.GradientFormHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtUserName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.UsersBO = New VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersBO(Me.components)
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtOldPassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.Label4 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtNewPassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.txtConfirmNewPassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.cmdOK = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.ThemedPanel1.SuspendLayout()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GradientFormHeader
        '
        Me.GradientFormHeader.DetailText = ""
        Me.GradientFormHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader.HeaderImage = CType(resources.GetObject("GradientFormHeader.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader.Name = "GradientFormHeader"
        Me.GradientFormHeader.ParentContainer = Me
        Me.GradientFormHeader.PropertyToLocalize = "Title"
        Me.GradientFormHeader.Size = New System.Drawing.Size(454, 40)
        Me.GradientFormHeader.TabIndex = 0
        Me.GradientFormHeader.TabStop = False
        Me.GradientFormHeader.Title = "Change Password"
        Me.GradientFormHeader.TitleLocalizationKey = "SFSTText - Change Password"
        Me.GradientFormHeader.TitleYOffset = 7
        Me.GradientFormHeader.UseAlternateThemeColors = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.LocalizationKey = "SFSTLabel - User Name:"
        Me.Label1.Location = New System.Drawing.Point(11, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "User Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserName
        '
        Me.txtUserName.BindingEditable = True
        Me.txtUserName.BindingField = "us_Username"
        Me.txtUserName.BusinessObject = Me.UsersBO
        Me.txtUserName.BusinessObjectEvaluated = True
        Me.txtUserName.IgnoreManageReadOnlyState = True
        Me.txtUserName.Location = New System.Drawing.Point(163, 54)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ReadOnly = True
        Me.txtUserName.Size = New System.Drawing.Size(273, 20)
        Me.txtUserName.TabIndex = 2
        Me.txtUserName.TabStop = False
        '
        'UsersBO
        '
        Me.UsersBO.IgnorePasswordMinAge = False
        Me.UsersBO.ParentContainer = Me
        Me.UsersBO.RowVersionOrTimestampColumn = "us_Version"
        Me.UsersBO.SynchronizingObject = Me
        Me.UsersBO.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.OptimisticRowVersion
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.LocalizationKey = "SFSTLabel - Old Password:"
        Me.Label2.Location = New System.Drawing.Point(11, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(144, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Old Password:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOldPassword
        '
        Me.txtOldPassword.BindingEditable = True
        Me.txtOldPassword.BusinessObjectEvaluated = True
        Me.txtOldPassword.Location = New System.Drawing.Point(163, 80)
        Me.txtOldPassword.Name = "txtOldPassword"
        Me.txtOldPassword.Size = New System.Drawing.Size(273, 20)
        Me.txtOldPassword.TabIndex = 4
        Me.txtOldPassword.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.IgnoreManageReadOnlyState = True
        Me.Label3.LocalizationKey = "SFSTLabel - New Password:"
        Me.Label3.Location = New System.Drawing.Point(11, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.ParentContainer = Me
        Me.Label3.Size = New System.Drawing.Size(144, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "New Password:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.IgnoreManageReadOnlyState = True
        Me.Label4.LocalizationKey = "SFSTLabel - Confirm New Password:"
        Me.Label4.Location = New System.Drawing.Point(11, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.ParentContainer = Me
        Me.Label4.Size = New System.Drawing.Size(144, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Confirm New Password:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNewPassword
        '
        Me.txtNewPassword.BindingEditable = True
        Me.txtNewPassword.BindingField = "us_PasswordPlainText"
        Me.txtNewPassword.BusinessObject = Me.UsersBO
        Me.txtNewPassword.BusinessObjectEvaluated = True
        Me.txtNewPassword.Location = New System.Drawing.Point(163, 106)
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.txtNewPassword.Size = New System.Drawing.Size(273, 20)
        Me.txtNewPassword.TabIndex = 7
        Me.txtNewPassword.UseSystemPasswordChar = True
        '
        'txtConfirmNewPassword
        '
        Me.txtConfirmNewPassword.BindingEditable = True
        Me.txtConfirmNewPassword.BindingField = "us_ConfirmPassword"
        Me.txtConfirmNewPassword.BusinessObject = Me.UsersBO
        Me.txtConfirmNewPassword.BusinessObjectEvaluated = True
        Me.txtConfirmNewPassword.Location = New System.Drawing.Point(163, 132)
        Me.txtConfirmNewPassword.Name = "txtConfirmNewPassword"
        Me.txtConfirmNewPassword.Size = New System.Drawing.Size(273, 20)
        Me.txtConfirmNewPassword.TabIndex = 8
        Me.txtConfirmNewPassword.UseSystemPasswordChar = True
        '
        'cmdOK
        '
        Me.cmdOK.LocalizationKey = "SFSTLabel - OK"
        Me.cmdOK.Location = New System.Drawing.Point(280, 185)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.ParentContainer = Me
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.LocalizationKey = "SFSTLabel - Cancel"
        Me.cmdCancel.Location = New System.Drawing.Point(361, 185)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "&Cancel"
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.ThemedGroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.txtUserName)
        Me.ThemedPanel1.Controls.Add(Me.cmdOK)
        Me.ThemedPanel1.Controls.Add(Me.Label1)
        Me.ThemedPanel1.Controls.Add(Me.txtConfirmNewPassword)
        Me.ThemedPanel1.Controls.Add(Me.Label2)
        Me.ThemedPanel1.Controls.Add(Me.txtNewPassword)
        Me.ThemedPanel1.Controls.Add(Me.txtOldPassword)
        Me.ThemedPanel1.Controls.Add(Me.Label4)
        Me.ThemedPanel1.Controls.Add(Me.Label3)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(454, 222)
        Me.ThemedPanel1.TabIndex = 11
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(12, 170)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(430, 7)
        Me.ThemedGroupBox1.TabIndex = 11
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.ApplicationThemeColor
        Me.ThemedGroupBox1.Title = ""
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BodyOnlyHighCurve
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'PasswordChangeDialog
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoDeleteMessageKey = "SFSTText - AutoDeleteMessageKey"
        Me.AutoDeleteTitleKey = "SFSTText - AutoSaveChangesTitleKey"
        Me.AutoSaveChangesMessageKey = "SFSTText - AutoSaveChangeMessageKey"
        Me.AutoSaveChangesTitleKey = "SFSTText - AutoSaveChangesTitleKey"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoShowSaveChangesMessage = False
        Me.BrokenRulesAlertTextAdditionalRowsKey = "SFSTText - BrokenRulesAlertTextAdditionalRowsKey"
        Me.BrokenRulesAlertTextKey = "SFSTText - BrokenRulesAlertTextKey"
        Me.BrokenRulesAlertTitleKey = "SFSTText - BrokenRulesAlertTitleKey"
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(454, 222)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientFormHeader)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.ErrorProviderRequiredFieldDescKey = "SFSTText - ErrorProviderRequiredFieldDescKey"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PasswordChangeDialog"
        Me.PrimaryBusinessObject = Me.UsersBO
        Me.Text = ChrW(160)
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ThemedPanel1.PerformLayout()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientFormHeader As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtUserName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents UsersBO As VelmeNex.ZennoRia.Security.BusinessObjects.SFSUsersBO
    Friend WithEvents txtConfirmNewPassword As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents txtNewPassword As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label4 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtOldPassword As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdOK As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
End Class
