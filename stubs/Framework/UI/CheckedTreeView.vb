' Stand-in for the framework's CheckedTreeView in VelmeNex.ZennoRia.UI.Windows.Forms: a tree view whose
' nodes carry a three-state check box.
Namespace VelmeNex.ZennoRia.UI.Windows.Forms

    ''' <summary>A tree with three-state check boxes: StateImageIndex 0 unchecked, 1 checked, 2 partly checked.</summary>
    Public Class CheckedTreeView
        Inherits System.Windows.Forms.TreeView

        ''' <summary>Raised for each node whose state changed, cascaded nodes included.</summary>
        Public Event NodeStateChanged(ByVal sender As Object, ByVal e As TreeNodeEventArgs)
        ''' <summary>Raised once when a change and its cascade are done.</summary>
        Public Event NodeStateChangingDone(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub SetNodeState(ByVal Node As TreeNode, ByVal Checked As Boolean)
            Throw New NotImplementedException("CheckedTreeView.SetNodeState: the check states and their cascade are issue 10.")
        End Sub
    End Class

    Public Class TreeNodeEventArgs
        Inherits EventArgs

        Public Sub New(ByVal Node As TreeNode)
            Me.Node = Node
        End Sub

        Public ReadOnly Property Node As TreeNode
    End Class

End Namespace
