' Stand-in for the framework's CheckedTreeView in VelmeNex.ZennoRia.UI.Windows.Forms: a tree view whose
' nodes carry a three-state check box, drawn from the state image list: StateImageIndex 0 unchecked,
' 1 checked, 2 partly checked (some of the nodes below are checked).
Namespace VelmeNex.ZennoRia.UI.Windows.Forms

    ''' <summary>A tree with three-state check boxes: StateImageIndex 0 unchecked, 1 checked, 2 partly checked.
    ''' A click on a node's box, or the space bar on the selected node, checks it (or unchecks a checked one).</summary>
    Public Class CheckedTreeView
        Inherits System.Windows.Forms.TreeView

        Private Const Unchecked As Integer = 0
        Private Const Checked As Integer = 1
        Private Const PartlyChecked As Integer = 2

        ''' <summary>Raised for each node whose state changed, cascaded nodes included.</summary>
        Public Event NodeStateChanged(ByVal sender As Object, ByVal e As TreeNodeEventArgs)
        ''' <summary>Raised once when a change the user made and its cascade are done.</summary>
        Public Event NodeStateChangingDone(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            StateImageList = New ImageList()
            For state As Integer = Unchecked To PartlyChecked
                Dim box As New Bitmap(16, 16)
                Using g As Graphics = Graphics.FromImage(box)
                    ControlPaint.DrawCheckBox(g, 2, 2, 13, 13, If(state = Checked, ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                    If state = PartlyChecked Then g.FillRectangle(Brushes.DimGray, 5, 5, 7, 7)
                End Using
                StateImageList.Images.Add(box)
            Next
        End Sub

        ''' <summary>Gives the node and every node below it that state, then marks each node above it checked,
        ''' unchecked or partly checked after the nodes below it.</summary>
        Public Sub SetNodeState(ByVal Node As TreeNode, ByVal Checked As Boolean)
            SetStateBelow(Node, If(Checked, CheckedTreeView.Checked, Unchecked))
            Dim parent As TreeNode = Node.Parent
            Do While parent IsNot Nothing
                Dim states As List(Of Integer) = parent.Nodes.Cast(Of TreeNode)().Select(Function(n) n.StateImageIndex).Distinct().ToList()
                SetState(parent, If(states.Count = 1 AndAlso states(0) <> PartlyChecked, states(0), PartlyChecked))
                parent = parent.Parent
            Loop
        End Sub

        Private Sub SetStateBelow(ByVal Node As TreeNode, ByVal State As Integer)
            SetState(Node, State)
            For Each child As TreeNode In Node.Nodes
                SetStateBelow(child, State)
            Next
        End Sub

        Private Sub SetState(ByVal Node As TreeNode, ByVal State As Integer)
            If Node.StateImageIndex = State Then Return
            Node.StateImageIndex = State
            RaiseEvent NodeStateChanged(Me, New TreeNodeEventArgs(Node))
        End Sub

        ''' <summary>The user's change: a checked node is unchecked, any other checked.</summary>
        Private Sub Toggle(ByVal Node As TreeNode)
            SetNodeState(Node, Node.StateImageIndex <> Checked)
            RaiseEvent NodeStateChangingDone(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnNodeMouseClick(ByVal e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseClick(e)
            If e.Button = MouseButtons.Left AndAlso Enabled AndAlso HitTest(e.Location).Location = TreeViewHitTestLocations.StateImage Then Toggle(e.Node)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Space AndAlso SelectedNode IsNot Nothing Then Toggle(SelectedNode)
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
