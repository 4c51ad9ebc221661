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
        Me.SuspendLayout()
        '
        'Restrictions
        '
        Me.Restrictions.ParentContainer = Me
        Me.Restrictions.RowVersionOrTimestampColumn = "rs_Version"
        Me.Restrictions.SynchronizingObject = Me
        Me.Restrictions.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.LatestWins
        '
        'RestrictionEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 400)
        Me.Name = "RestrictionEditor"
        Me.PrimaryBusinessObject = Me.Restrictions
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Restrictions As VelmeNex.ZennoRia.Security.BusinessObjects.SFSRestrictionsBO
End Class
