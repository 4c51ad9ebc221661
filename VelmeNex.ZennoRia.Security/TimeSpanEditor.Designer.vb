<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeSpanEditor
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.nudMinutes = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.nudHours = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.nudDays = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.lblMinutes = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.lblHours = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.lblDays = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.nudSeconds = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.lblSeconds = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        CType(Me.nudMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudMinutes
        '
        Me.nudMinutes.BusinessObjectEvaluated = True
        Me.nudMinutes.Location = New System.Drawing.Point(89, 16)
        Me.nudMinutes.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudMinutes.Name = "nudMinutes"
        Me.nudMinutes.Size = New System.Drawing.Size(38, 20)
        Me.nudMinutes.TabIndex = 25
        '
        'nudHours
        '
        Me.nudHours.BusinessObjectEvaluated = True
        Me.nudHours.Location = New System.Drawing.Point(46, 16)
        Me.nudHours.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudHours.Name = "nudHours"
        Me.nudHours.Size = New System.Drawing.Size(38, 20)
        Me.nudHours.TabIndex = 24
        '
        'nudDays
        '
        Me.nudDays.BusinessObjectEvaluated = True
        Me.nudDays.Location = New System.Drawing.Point(3, 16)
        Me.nudDays.Maximum = New Decimal(New Integer() {730, 0, 0, 0})
        Me.nudDays.Name = "nudDays"
        Me.nudDays.Size = New System.Drawing.Size(38, 20)
        Me.nudDays.TabIndex = 23
        '
        'lblMinutes
        '
        Me.lblMinutes.AutoSize = True
        Me.lblMinutes.IgnoreManageReadOnlyState = True
        Me.lblMinutes.LocalizationKey = "SFSTText - Mins"
        Me.lblMinutes.Location = New System.Drawing.Point(89, 0)
        Me.lblMinutes.Name = "lblMinutes"
        Me.lblMinutes.ParentContainer = Me
        Me.lblMinutes.Size = New System.Drawing.Size(29, 13)
        Me.lblMinutes.TabIndex = 22
        Me.lblMinutes.Text = "Mins"
        '
        'lblHours
        '
        Me.lblHours.AutoSize = True
        Me.lblHours.IgnoreManageReadOnlyState = True
        Me.lblHours.LocalizationKey = "SFSTText - Hrs"
        Me.lblHours.Location = New System.Drawing.Point(46, 0)
        Me.lblHours.Name = "lblHours"
        Me.lblHours.ParentContainer = Me
        Me.lblHours.Size = New System.Drawing.Size(23, 13)
        Me.lblHours.TabIndex = 21
        Me.lblHours.Text = "Hrs"
        '
        'lblDays
        '
        Me.lblDays.AutoSize = True
        Me.lblDays.IgnoreManageReadOnlyState = True
        Me.lblDays.LocalizationKey = "SFSTText - Days"
        Me.lblDays.Location = New System.Drawing.Point(3, 0)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.ParentContainer = Me
        Me.lblDays.Size = New System.Drawing.Size(31, 13)
        Me.lblDays.TabIndex = 20
        Me.lblDays.Text = "Days"
        '
        'nudSeconds
        '
        Me.nudSeconds.BusinessObjectEvaluated = True
        Me.nudSeconds.DecimalPlaces = 2
        Me.nudSeconds.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudSeconds.Location = New System.Drawing.Point(132, 16)
        Me.nudSeconds.Maximum = New Decimal(New Integer() {59999, 0, 0, 196608})
        Me.nudSeconds.Name = "nudSeconds"
        Me.nudSeconds.Size = New System.Drawing.Size(47, 20)
        Me.nudSeconds.TabIndex = 26
        '
        'lblSeconds
        '
        Me.lblSeconds.AutoSize = True
        Me.lblSeconds.IgnoreManageReadOnlyState = True
        Me.lblSeconds.LocalizationKey = "SFSTText - Secs"
        Me.lblSeconds.Location = New System.Drawing.Point(132, 0)
        Me.lblSeconds.Name = "lblSeconds"
        Me.lblSeconds.ParentContainer = Me
        Me.lblSeconds.Size = New System.Drawing.Size(31, 13)
        Me.lblSeconds.TabIndex = 27
        Me.lblSeconds.Text = "Secs"
        '
        'TimeSpanEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.nudSeconds)
        Me.Controls.Add(Me.nudMinutes)
        Me.Controls.Add(Me.nudHours)
        Me.Controls.Add(Me.nudDays)
        Me.Controls.Add(Me.lblSeconds)
        Me.Controls.Add(Me.lblMinutes)
        Me.Controls.Add(Me.lblHours)
        Me.Controls.Add(Me.lblDays)
        Me.Name = "TimeSpanEditor"
        Me.Size = New System.Drawing.Size(183, 38)
        CType(Me.nudMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nudMinutes As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents nudHours As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents nudDays As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents lblMinutes As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lblHours As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lblDays As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lblSeconds As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents nudSeconds As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown

End Class
