''' <summary>
''' Modal notice shown when the product is not activated: loading plays the asterisk sound and fixes
''' the client size, the panel paints a red-to-dark-red diagonal gradient, and both links close the
''' dialog with Cancel, the activate link first launching the external activation program through
''' LicenseInfo.StartActivationClient.
''' </summary>
Public Class ActivationModalDialog

    Private Sub lnkCancel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCancel.LinkClicked
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub ActivationModalDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
        ' The designer sets the client size before the border, which Mono then takes out of it: the links would be cut off.
        Me.ClientSize = New Size(304, 216)
    End Sub

    Private Sub lnkActivate_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkActivate.LinkClicked
        LicenseInfo.StartActivationClient()

        ' Cancel is returned even after launching activation, so callers get the same result from
        ' both links; activation itself runs in the separate process.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        ' The gradient runs from the panel's top-left to its bottom-right corner and is rebuilt on
        ' every paint, so it follows the panel's current size.
        e.Graphics.FillRectangle(
            New Drawing2D.LinearGradientBrush(New Point(0, 0),
                                              New Point(Panel1.Width, Panel1.Height),
                                              Color.Red,
                                              Color.DarkRed),
                                              New Rectangle(0, 0, Panel1.Width, Panel1.Height))
    End Sub
End Class
