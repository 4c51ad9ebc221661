''' <summary>The host's permission editor for the design-time tests, made by the editor's CreatePermissionEditor
''' delegate: it holds the permission it was asked for (a new row, or the stored one), and when shown makes the
''' test's change to it, saves it and closes with OK.</summary>
Friend NotInheritable Class SecurityDialogPermissionEditor
    Inherits Form
    Implements SecurityDialog.IPermissionForm

    Private ReadOnly _Change As Action(Of BusinessObjects.SFSPermissionsBO)

    Public Sub New(ByVal ItemPK As Integer, ByVal Change As Action(Of BusinessObjects.SFSPermissionsBO))
        If ItemPK = -1 Then PermissionsBO.Add() Else PermissionsBO.FillByPrimaryKey(ItemPK)
        _Change = Change
    End Sub

    Public ReadOnly Property PermissionsBO As New BusinessObjects.SFSPermissionsBO() Implements SecurityDialog.IPermissionForm.PermissionsBO

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        _Change(PermissionsBO)
        Assert.Equal(VelmeNex.ZennoRia.Data.SaveUndoResult.Success, PermissionsBO.Save())
        DialogResult = DialogResult.OK
    End Sub

End Class
