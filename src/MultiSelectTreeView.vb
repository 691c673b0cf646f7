''' <summary>
''' A TreeView that keeps several selected nodes: a plain click selects one node, Ctrl+click adds
''' a node to the selection or removes it. Selected nodes are painted in the highlight colours.
''' </summary>
Public Class MultiSelectTreeView : Inherits TreeView

    Private m_selectedNodes As New List(Of TreeNode)

    Public Property SelectedNodes As List(Of TreeNode)
        Get
            Return m_selectedNodes
        End Get
        Set(ByVal value As List(Of TreeNode))
            For Each node As TreeNode In m_selectedNodes
                node.BackColor = BackColor
                node.ForeColor = ForeColor
            Next
            m_selectedNodes = If(value, New List(Of TreeNode))
            For Each node As TreeNode In m_selectedNodes
                node.BackColor = SystemColors.Highlight
                node.ForeColor = SystemColors.HighlightText
            Next
        End Set
    End Property

    Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
        Dim nodes As New List(Of TreeNode)
        If ModifierKeys = Keys.Control AndAlso e.Action = TreeViewAction.ByMouse Then
            nodes.AddRange(m_selectedNodes)
            If nodes.Contains(e.Node) Then nodes.Remove(e.Node) Else nodes.Add(e.Node)
        ElseIf e.Node IsNot Nothing Then
            nodes.Add(e.Node)
        End If
        SelectedNodes = nodes
        MyBase.OnAfterSelect(e)
    End Sub
End Class
