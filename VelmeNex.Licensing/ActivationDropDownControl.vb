Public Class ActivationDropDownControl

    Private _EditService As System.Windows.Forms.Design.IWindowsFormsEditorService


    Public Sub New(ByRef EditorService As System.Windows.Forms.Design.IWindowsFormsEditorService)
        'Save off the editor service here to avoid threading
        'exceptions from the designer.
        _EditService = EditorService

        Me.InitializeComponent()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LicenseInfo.StartActivationClient()

        _EditService.CloseDropDown()
    End Sub

End Class
