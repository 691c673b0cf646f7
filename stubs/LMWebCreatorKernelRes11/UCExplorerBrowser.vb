' Stand-in for the maker's folder browser of LMWebCreatorKernelRes11 (not to be had): a folder tree listing the projects of the chosen folder.
Namespace Global.LMWebCreatorKernelRes11

    Public Class UCExplorerBrowser
        Inherits UserControl

        Public Event SelectionChanged(newFolder As String)

        Private WithEvents m_tree As New TreeView With {.Dock = DockStyle.Fill, .HideSelection = False}
        Private m_mobile As Boolean

        Public Sub New()
            Controls.Add(m_tree)
        End Sub

        ''' <summary>
        ''' Roots: the Documents folder, then the drives. mobile lists .lmc projects instead of .lwc.
        ''' </summary>
        Public Sub Init(mobile As Boolean)
            m_mobile = mobile
            m_tree.Nodes.Clear()
            AddFolder(m_tree.Nodes, Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
            For Each d As String In IO.Directory.GetLogicalDrives()
                AddFolder(m_tree.Nodes, d)
            Next
        End Sub

        ''' <summary>
        ''' Opens the tree down to path (the Documents folder when path is empty or missing) and selects it.
        ''' </summary>
        Public Sub SetPath(path As String)
            path = If(path, "").Replace("\"c, IO.Path.DirectorySeparatorChar).TrimEnd(IO.Path.DirectorySeparatorChar)
            If Not IO.Directory.Exists(path) Then path = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            Dim node As TreeNode = Nothing
            Dim nodes As TreeNodeCollection = m_tree.Nodes
            Do
                Dim nextNode As TreeNode = nodes.Cast(Of TreeNode).Where(Function(n) IsUnder(path, CStr(n.Tag))).OrderByDescending(Function(n) CStr(n.Tag).Length).FirstOrDefault()
                If nextNode Is Nothing Then Exit Do
                node = nextNode
                node.Expand()
                nodes = node.Nodes
            Loop
            m_tree.SelectedNode = node
        End Sub

        Public Sub RefreshCurrentNode()
            Dim node As TreeNode = m_tree.SelectedNode
            If node Is Nothing Then Return
            FillNode(node)
            RaiseEvent SelectionChanged(CStr(node.Tag))
        End Sub

        Public Function GetProjects() As String()
            If m_tree.SelectedNode Is Nothing OrElse Not IO.Directory.Exists(CStr(m_tree.SelectedNode.Tag)) Then Return New String() {}
            Return IO.Directory.GetFiles(CStr(m_tree.SelectedNode.Tag), If(m_mobile, "*.lmc", "*.lwc"))
        End Function

        Private Shared Function IsUnder(path As String, folder As String) As Boolean
            Dim f As String = folder.TrimEnd(IO.Path.DirectorySeparatorChar)
            Return String.Equals(path, f, StringComparison.OrdinalIgnoreCase) OrElse path.StartsWith(f & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
        End Function

        ' A folder node gets a placeholder child, replaced by its subfolders when it is opened.
        Private Shared Sub AddFolder(nodes As TreeNodeCollection, folder As String)
            Dim name As String = IO.Path.GetFileName(folder.TrimEnd(IO.Path.DirectorySeparatorChar))
            Dim node As TreeNode = nodes.Add(If(name = "", folder, name))
            node.Tag = folder
            node.Nodes.Add("...")
        End Sub

        Private Shared Sub FillNode(node As TreeNode)
            node.Nodes.Clear()
            Try
                For Each d As String In IO.Directory.GetDirectories(CStr(node.Tag)).OrderBy(Function(s) s)
                    AddFolder(node.Nodes, d)
                Next
            Catch ex As Exception When TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is IO.IOException
            End Try
        End Sub

        Private Sub m_tree_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles m_tree.BeforeExpand
            If e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).Tag Is Nothing Then FillNode(e.Node)
        End Sub

        Private Sub m_tree_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles m_tree.AfterSelect
            RaiseEvent SelectionChanged(CStr(e.Node.Tag))
        End Sub

    End Class

End Namespace
