' Shows the kernel's objects as a tree and keeps the tree's selection in step with the kernel's,
' with find, z-order, visibility and lock buttons and thumbnail refresh. SetKernel or a GroupMode
' change leads through ReloadAll to BuildTreeNodes, which reads names from the kernel and builds
' either a grouped tree or a tree for the current page. User selections flow to the kernel through
' AfterSelectHandler, and kernel selections flow back through SelectionChanged. The shared
' m_ignoreSeletionChangedFromKernel flag stops each side from echoing the other. Thumbnails are
' laid out by BuildImageList and later replaced in place by UpdateImageList,
' UpdateImageListForSelectedNodes or the queued async refresh, and CheckControlStates recomputes
' button states after nearly every change.
Imports LMHypKernelWrp11
Imports LMWebCreatorCommon

Public Class UCObjectTreeUserControl
    Inherits UCObjectTreeBase

    ''' <summary>
    ''' These indices also serve as state: VisibleButton_Click and LockButton_Click read the
    ''' button's current ImageIndex to decide which state to switch to, so they must match the ones
    ''' CheckControlStates assigns.
    ''' </summary>
    Private Const VISIBLE_IMG_INDEX As Integer = 0
    Private Const INVISIBLE_IMG_INDEX As Integer = 4
    Private Const LOCKED_IMG_INDEX As Integer = 3
    Private Const UNLOCKED_IMG_INDEX As Integer = 2

    Protected m_kernel As CLMKernel
    ''' <summary>
    ''' Stays empty when nothing matched, and butFindNext_Click does nothing while it is empty.
    ''' </summary>
    Private m_foundNode As String = "" 'as we search down for a node, we store here whether we found it.
    ''' <summary>
    ''' While it is set, SelectionChanged and AfterSelectHandler both return without acting, so code
    ''' that changes the tree and the kernel selection together does not trigger a second round
    ''' trip.
    ''' </summary>
    Private m_ignoreSeletionChangedFromKernel As Boolean = False 'flag to prevent calling SelectionChanged when there is a callback from kernel
    ''' <summary>
    ''' When True, ReloadAll returns without rebuilding, and so does DuplicatedObject, which goes
    ''' through it.
    ''' </summary>
    Private m_ignoreReloadAll As Boolean = False
    ''' <summary>
    ''' True only while BuildImageList fills the image list; UpdateImageList returns at once while
    ''' it is set.
    ''' </summary>
    Private m_BuildInProgress As Boolean = False
    Protected m_resourceManager As Resources.ResourceManager = New Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
    Protected m_groupmode As Boolean = False 'treeview type flage: if if false, we show only one page in the treeview. We show it groupped otherwise

    Private m_isCurrentlyRefreshing As Boolean = False
    ''' <summary>
    ''' Set when a request arrives while a worker is running. The completion handler clears this
    ''' flag and then starts one more worker for the recorded request.
    ''' </summary>
    Private m_refreshAgain As Boolean = False
    ''' <summary>
    ''' The mode for the one queued follow-up refresh; an AllItems request takes precedence over
    ''' SelectedItemsOnly while a request is pending.
    ''' </summary>
    Private m_pendingMode As ThumbnailRefreshOptions
    Private m_pendingSelectionsOnly As Boolean = False

    ''' <summary>
    ''' The tree events are hooked before CheckControlStates runs; with no kernel yet, that call
    ''' disables the find, z-order, visible and lock buttons.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'add handlers for events
        AddHandler ElementTreeView.AfterSelectEvent, AddressOf AfterSelectHandler
        AddHandler ElementTreeView.UpdateImageListEvent, AddressOf BuildImageListHandler

        ' Add any initialization after the InitializeComponent() call.
        CheckControlStates()

    End Sub

    ''' <summary>
    ''' The kernel goes to both this control and the tree before loading, because BuildTreeNodes and
    ''' the tree's lookups use it. A Nothing kernel clears the tree, and ClearAll sets m_kernel to
    ''' Nothing again. Panel1 is only ever made visible here, never hidden.
    ''' </summary>
    Public Overrides Sub SetKernel(ByVal kern As CLMKernel)

        'set kernel
        m_kernel = kern
        ElementTreeView.Kernel = kern

        ' reload all controls
        If (kern Is Nothing) Then
            ClearAll()
        Else
            ReloadAll()
        End If

        'show all controls in the panel
        If (Not m_kernel Is Nothing) Then
            Panel1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Assigning the current value does nothing. A change first updates the buttons, so the z-order
    ''' controls hide in group mode, and then rebuilds the tree in the new layout.
    ''' </summary>
    Public Overrides Property GroupMode As Boolean
        Get
            Return m_groupmode
        End Get
        Set(value As Boolean)
            If (value <> m_groupmode) Then
                m_groupmode = value
                CheckControlStates()
                ReloadAll()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Called with the kernel's selected names. Uses Or, not OrElse, so both conditions are read,
    ''' and either one stops the update. It returns when the kernel is gone or when this control
    ''' caused the kernel's selection change itself.
    ''' </summary>
    Public Overrides Sub SelectionChanged(ByRef selectedItems As String())
        'do not do anything if control is destroyed
        If (Not (m_kernel Is Nothing Or m_ignoreSeletionChangedFromKernel)) Then

            'update selected nodes
            ElementTreeView.UpdateSelectedNodes(selectedItems, False)

            'update buttons
            CheckControlStates()

            'If only one node is selected, we make sure it is visible
            EnsureVisisble()
        End If
    End Sub

    ''' <summary>
    ''' The mode picks the scope: AllItems replaces every non-root thumbnail, SelectedItemsOnly
    ''' replaces only those of the selected nodes, and any other mode does nothing.
    ''' </summary>
    Public Overrides Sub RefreshVisibleNodes(mode As ThumbnailRefreshOptions, selectionsOnly As Boolean)

        If Not m_kernel Is Nothing Then
            If mode = ThumbnailRefreshOptions.AllItems Then
                UpdateImageList()
            ElseIf mode = ThumbnailRefreshOptions.SelectedItemsOnly Then
                UpdateImageListForSelectedNodes()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs at most one worker at a time. A burst of requests that arrive while it runs collapses
    ''' into a single follow-up run, which starts from the completion handler.
    ''' </summary>
    Public Overrides Sub RefreshVisibleNodesAsync(mode As ThumbnailRefreshOptions, selectionsOnly As Boolean)
        Dim bw As ComponentModel.BackgroundWorker

        If Not m_kernel Is Nothing Then
            ' Only one worker runs at a time. Requests that arrive while it runs are recorded and
            ' run once it completes.
            If m_isCurrentlyRefreshing Then
                ' Worked case: while a worker runs, SelectedItemsOnly arrives and becomes pending,
                ' then AllItems arrives and replaces it. A later SelectedItemsOnly leaves AllItems
                ' pending, because m_refreshAgain is already True. selectionsOnly always takes the
                ' latest value.
                If Not m_refreshAgain OrElse mode = ThumbnailRefreshOptions.AllItems Then m_pendingMode = mode
                m_pendingSelectionsOnly = selectionsOnly
                m_refreshAgain = True
            Else
                m_isCurrentlyRefreshing = True
                bw = New ComponentModel.BackgroundWorker() With {.WorkerSupportsCancellation = True}

                'let the background worker access the controls
                Control.CheckForIllegalCrossThreadCalls = False

                ' RefreshVisibleNodes touches the tree and image list, so the worker marshals the
                ' call onto the thread that owns this control.
                AddHandler bw.DoWork, Sub(sender, e)
                                          Try
                                              ' Invoke blocks the worker until RefreshVisibleNodes
                                              ' has run on the control's thread. Any exception is
                                              ' swallowed so that the worker still completes and
                                              ' clears the busy flag.
                                              Me.Invoke(New MethodInvoker(Sub() RefreshVisibleNodes(mode, selectionsOnly)))
                                          Catch ex As Exception
                                          End Try
                                      End Sub
                AddHandler bw.RunWorkerCompleted, Sub(sender, e)
                                                      ' Both flags are cleared before the recursive call.
                                                      ' Otherwise that call would see
                                                      ' m_isCurrentlyRefreshing still set and only queue
                                                      ' the request again instead of starting a worker.
                                                      Dim runAgain As Boolean = m_refreshAgain
                                                      m_refreshAgain = False
                                                      m_isCurrentlyRefreshing = False
                                                      If runAgain Then
                                                          RefreshVisibleNodesAsync(m_pendingMode, m_pendingSelectionsOnly)
                                                      End If
                                                  End Sub
                bw.RunWorkerAsync()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every full rebuild goes through here, so m_ignoreReloadAll can suppress all of them at once.
    ''' </summary>
    Public Overrides Sub ReloadAll()

        If (m_ignoreReloadAll) Then Exit Sub

        'build tree nodes
        BuildTreeNodes()
    End Sub

    ''' <summary>
    ''' Inserts the node for a new object under its parent's node and selects it in both the tree
    ''' and the kernel. The method does nothing for a Nothing object or when the parent has no node
    ''' in the tree.
    ''' </summary>
    Public Overrides Sub AddNewObject(obj As CLMObject)
        'we just inserted a new object 'name'.  Find the node, and do what ever you want with it.
        If (obj Is Nothing) Then Exit Sub

        Dim parentObj As CLMObject = obj.GetParentObject()
        Dim parentNode As LMElementNode = ElementTreeView.GetNodeByName(parentObj.objectname)
        If (parentNode Is Nothing) Then Exit Sub

        ElementTreeView.BeginUpdate()

        'will get a call back to SelectionChanged, but we want to force redraw now.
        m_ignoreSeletionChangedFromKernel = True

        ' On mobile, a new child of the root causes the whole root branch to be rebuilt and
        ' expanded. The new node is then looked up after the rebuild, because the old child nodes
        ' are replaced.
        If CoreCtx.IsMobile AndAlso parentNode.IsRoot Then
            'rebuild branch starting from root
            parentNode.BuildChildrenNodes()
            parentNode.ExpandAll()
            ElementTreeView.UpdateFlattenNodes()

            'Select new object
            ElementTreeView.SelectedNodes = New List(Of TreeNode) From {ElementTreeView.GetNodeByName(obj.objectname)}
            m_kernel.SetListNameSelect({obj.objectname})

        Else
            'fix for duplicate objects
            Dim node As LMElementNode = ElementTreeView.GetNodeByName(obj.objectname)
            ' A node is appended only when no node with this name exists yet, so a repeated call
            ' for the same object reuses the existing node instead of adding a twin.
            If (node Is Nothing) Then
                'add a node for the new object. 
                node = New LMElementNode(obj)
                'insert a new node at the end.
                parentNode.Nodes.Add(node)
                parentNode.BuildChildrenNodes()
            End If

            'make new node visible in tree
            node.Expand()

            ElementTreeView.SelectedNodes = New List(Of TreeNode) From {node}
            m_kernel.SetListNameSelect({node.Name})
            ' The flattened list is refreshed after the insert so that search, find-next and the
            ' image list code, which walk it, include the new node.
            ElementTreeView.UpdateFlattenNodes()
        End If

        'expand parent node 
        If (Not parentNode.IsExpanded) Then
            parentNode.Expand()
        End If

        ElementTreeView.EndUpdate()

        'If only one node is selected, we make sure it is visible
        EnsureVisisble()

        'update buttons
        CheckControlStates()

        ' The flag is cleared only after EnsureVisisble and CheckControlStates have read the new
        ' selection.
        m_ignoreSeletionChangedFromKernel = False

    End Sub

    ''' <summary>
    ''' Handled by a full rebuild, so it is skipped whenever m_ignoreReloadAll is set.
    ''' </summary>
    Public Overrides Sub DuplicatedObject(ByVal name As String)
        'need to do something here...a complete reload isn't the best
        ReloadAll()

    End Sub


    ''' <summary>
    ''' Moves each selected node, in selection order, to the end of the named parent's children,
    ''' then selects exactly the moved nodes. It does nothing if the parent has no node. Every
    ''' selected name is expected to resolve to a node.
    ''' </summary>
    Public Overrides Sub MoveSelectedObjectsToParent(ByVal parentName As String)
        Dim selNames = ElementTreeView.GetSelectedNames()
        Dim parentNode = ElementTreeView.GetNodeByName(parentName)

        If parentNode Is Nothing Then Exit Sub

        Dim newSel As New List(Of TreeNode)

        ElementTreeView.SuspendLayout()
        For i As Integer = 0 To selNames.Length - 1
            Dim node = ElementTreeView.GetNodeByName(selNames(i))

            node.Remove()
            parentNode.Nodes.Add(node)

            newSel.Add(node)
        Next


        ElementTreeView.SelectedNodes = newSel
        If Not parentNode.IsExpanded Then
            parentNode.Expand()
        End If
        ElementTreeView.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Looks the node up by its old name. The flattened list is refreshed whether or not a node was
    ''' found.
    ''' </summary>
    Public Overrides Sub RenameObject(ByVal OldName As String, ByVal NewName As String)
        Dim node As LMElementNode = ElementTreeView.GetNodeByName(OldName)
        If (node Is Nothing = False) Then
            node.Name = NewName
            'the name is copied to text field in the setter
            node.UpdateNodeText()
        End If
        ElementTreeView.UpdateFlattenNodes()
    End Sub

    ''' <summary>
    ''' Removes the node only when it is unlocked and visible; a locked or hidden node, or an
    ''' unknown name, leaves the tree unchanged.
    ''' </summary>
    Public Overrides Sub RemoveObject(ByVal name As String)
        Dim treeNode As LMElementNode = ElementTreeView.GetNodeByName(name)
        If treeNode IsNot Nothing Then
            If treeNode.IsLocked = False AndAlso treeNode.IsVisible Then
                treeNode.Remove()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flattened list is rebuilt once, after all removals, rather than once per name.
    ''' </summary>
    Public Overrides Sub RemoveObjects(names As String())
        For Each name As String In names
            RemoveObject(name)
        Next
        ElementTreeView.UpdateFlattenNodes()
    End Sub

    ''' <summary>
    ''' Dropping the kernel makes the later methods that check m_kernel do nothing, and
    ''' CheckControlStates then disables every button.
    ''' </summary>
    Public Overrides Sub ClearAll()
        m_kernel = Nothing
        ElementTreeView.Clear()
        CheckControlStates()
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order search that compares the display Text, not Name, and returns the
    ''' first match. For a root P with children A and B, where B has child C, a search for "C"
    ''' visits P, A, B and then C.
    ''' </summary>
    Private Function FindNode(ByVal objectname As String, ByVal curNode As LMElementNode) As LMElementNode
        If (curNode.Text = objectname) Then
            Return curNode
        Else
            For Each node As LMElementNode In curNode.Nodes
                Dim found As LMElementNode = FindNode(objectname, node)
                If Not found Is Nothing Then
                    Return found
                End If
            Next
        End If
        Return Nothing
    End Function

    Private Sub ObjectTree_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ElementTreeView.MouseDown
        ' Focus is taken first so that later keys reach PreviewKeyDown; a right click raises the
        ' context menu and stops there.
        Me.Focus()

        'handle context menu here
        If (e.Button = MouseButtons.Right) Then
            OnContextMenuCalled(sender, e)
            Return
        End If


    End Sub

    Private Sub HandlePreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles ElementTreeView.PreviewKeyDown
        OnKeyboardShortcutEvent(e)
    End Sub


    ''' <summary>
    ''' Raised by the tree when the user changes the selection, and pushes the names to the kernel.
    ''' The flag is set during the push so that the kernel's SelectionChanged callback does not
    ''' write back into the tree.
    ''' </summary>
    Protected Sub AfterSelectHandler(ByVal names As String())
        'update selected nodes
        If Not m_ignoreSeletionChangedFromKernel Then
            m_ignoreSeletionChangedFromKernel = True

            m_kernel.SetListNameSelect(names)

            'update buttons
            CheckControlStates()

            m_ignoreSeletionChangedFromKernel = False
        End If
    End Sub

    Protected Sub BuildImageListHandler()
        ' The tree asks for this when its nodes need images, and it gets a full rebuild of the
        ' image list.
        BuildImageList()
    End Sub


    ''' <summary>
    ''' The loop only reads each node's lock state, so the result is True for any selection.
    ''' </summary>
    Public Overrides Function CanShowContextMenu() As Boolean
        For Each objectNode As LMElementNode In ElementTreeView.SelectedNodes

            Dim objectIsLocked As Boolean = objectNode.IsLocked
        Next
        Return True
    End Function

    ''' <summary>
    ''' With no label, it scrolls to the first selected node; with a label, it looks the node up by
    ''' name. If no node is found, nothing happens.
    ''' </summary>
    Public Overrides Sub EnsureVisisble(Optional nodeLabel As String = Nothing)
        Dim node As LMElementNode = Nothing
        If nodeLabel Is Nothing Then
            If ElementTreeView.SelectedNodes.Count > 0 Then
                node = CType(ElementTreeView.SelectedNodes.Item(0), LMElementNode)
            End If
        Else
            node = ElementTreeView.GetNodeByName(nodeLabel)
        End If
        If (Not IsNothing(node)) Then
            node.EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Group mode builds one top-level node per group and nests the members under them; otherwise
    ''' the current page becomes the single root, with children built by the node itself. Both paths
    ''' then re-apply the kernel's selection, because the old nodes were replaced, and expand
    ''' everything.
    ''' </summary>
    Private Sub BuildTreeNodes()
        If (m_kernel Is Nothing) Then Exit Sub
        ElementTreeView.BeginUpdate()

        If (GroupMode) Then
            ElementTreeView.Nodes.Clear()

            Dim objectName As String(), names As String(), selected As Integer()
            ' The kernel fills parallel arrays indexed alike. Element 0 is skipped by both loops
            ' below, entries whose selected flag is non-zero become top-level nodes, and names(i)
            ' holds the top-level node each entry belongs under.
            m_kernel.GetListObjectNameTree(objectName, Nothing, Nothing, Nothing, 1, 1, Nothing, names, selected)
            For i = 1 To objectName.Count - 1

                'dont add the GROUPMODE template
                If (selected(i) <> 0) Then

                    Dim obj As CLMObject = Nothing
                    m_kernel.GetObjectFromName(objectName(i), obj)

                    ElementTreeView.Nodes.Add(New LMElementNode(obj))
                End If
            Next

            ' For example, an entry whose names(i) equals a top-level node's Name is added as that
            ' node's child, so one pass over the arrays per top-level node places every member.
            For Each Node As LMElementNode In ElementTreeView.Nodes
                For i = 1 To objectName.Count - 1
                    If (names(i) = Node.Name) Then
                        Dim obj As CLMObject = Nothing
                        m_kernel.GetObjectFromName(objectName(i), obj)

                        Node.Nodes.Add(New LMElementNode(obj))
                    End If
                Next
            Next

            ElementTreeView.UpdateFlattenNodes()

            Dim names1 As String()
            m_kernel.GetListNameSelect(names1)
            Me.SelectionChanged(names1)

            ElementTreeView.ExpandAll()


        Else

            Dim parentObj As CLMObject = Nothing
            m_kernel.GetObjectFromName(m_kernel.GetPageObjectName(), parentObj)

            ' The tree is emptied and the flattened list refreshed before the page check, so a
            ' missing page leaves an empty tree behind.
            ElementTreeView.Nodes.Clear()
            ElementTreeView.UpdateFlattenNodes()

            If (parentObj Is Nothing = False) Then

                Dim obj = New LMElementNode(parentObj)
                ElementTreeView.Nodes.Add(obj)
                obj.BuildChildrenNodes()

                ElementTreeView.UpdateFlattenNodes()

                Dim names As String()
                m_kernel.GetListNameSelect(names)
                Me.SelectionChanged(names)

                ElementTreeView.ExpandAll()
            Else
                ' EndUpdate comes before the throw, so the tree is not left stuck in update mode.
                ElementTreeView.EndUpdate()
                Throw New Exception("Page not found")
            End If

        End If

        ElementTreeView.EndUpdate()
        'If only one node is selected, we make sure it is visible
        EnsureVisisble()

    End Sub

    ''' <summary>
    ''' Rebuilds the image list from scratch, taking each node's thumbnail through its indexer, with
    ''' the selected(i) value from the kernel as the argument.
    ''' </summary>
    Protected Sub UpdateImageList_old()
        Dim name As String(), selected As Integer()

        ElementTreeView.BeginUpdate()
        ImageListTreeView.Images.Clear()

        m_kernel.GetListObjectNameTree(name, Nothing, Nothing, selected, 32, 32, Nothing, Nothing, Nothing)

        For i = 1 To name.Count - 1
            'call the class level list
            Dim node As LMElementNode = ElementTreeView.GetNodeByName(name(i))

            'make sure the node exists
            If node IsNot Nothing Then

                ' The count before Add is the index the new image will get, so the node's image
                ' indices point at the image just appended.
                Dim index As Object = ImageListTreeView.Images.Keys.Count
                '*** OUT OF MEMORY EXCEPTION on image ListTreeView.Images.Add()

                Dim thumb As Bitmap = node(selected(i))


                ImageListTreeView.Images.Add(node.Name, thumb)

                node.ImageIndex = index
                node.SelectedImageIndex = index

            End If
        Next
        ElementTreeView.EndUpdate()

    End Sub

    ''' <summary>
    ''' Replaces each selected node's image in place at the index BuildImageList gave it, so the
    ''' indices must already be assigned.
    ''' </summary>
    Protected Sub UpdateImageListForSelectedNodes()

        ElementTreeView.BeginUpdate()
        For Each objectNode As LMElementNode In ElementTreeView.SelectedNodes

            'update the thumbnail in the treeview image list for this entry
            ImageListTreeView.Images(objectNode.ImageIndex) = objectNode.GetThumbnail()

        Next
        ElementTreeView.EndUpdate()

    End Sub

    ''' <summary>
    ''' Adds one image per node, keyed by Name, in flattened order. The image size comes from the
    ''' first node, then UpdateImageList fetches the thumbnails again now that the build flag is
    ''' clear.
    ''' </summary>
    Protected Sub BuildImageList()

        ElementTreeView.BeginUpdate()
        m_BuildInProgress = True
        ImageListTreeView.Images.Clear()

        Dim size As New System.Drawing.Size()

        For Each objectNode As LMElementNode In ElementTreeView.GetFlattenNodes()

            ' Same indexing as above: the pre-Add count becomes the node's image index.
            Dim index As Object = ImageListTreeView.Images.Keys.Count

            Dim image = objectNode.GetThumbnail()

            ImageListTreeView.Images.Add(objectNode.Name, image)

            objectNode.ImageIndex = index
            objectNode.SelectedImageIndex = index

            ' size starts as the empty Size, so only the first node sets ImageSize.
            If size = New System.Drawing.Size() Then
                size = objectNode.GetSize()
                ImageListTreeView.ImageSize = objectNode.GetSize()
            End If
        Next
        m_BuildInProgress = False
        ElementTreeView.EndUpdate()
        UpdateImageList()

    End Sub

    ''' <summary>
    ''' Root nodes keep the image they got during the build. The first exception ends the loop, so
    ''' the nodes after it keep their previous images.
    ''' </summary>
    Protected Sub UpdateImageList()
        If m_BuildInProgress = True Then Return

        ElementTreeView.BeginUpdate()

        For Each objectNode As LMElementNode In ElementTreeView.GetFlattenNodes()
            If objectNode.IsRoot = False Then
                Try
                    ImageListTreeView.Images(objectNode.ImageIndex) = objectNode.GetThumbnail()
                Catch ex As Exception
                    Exit For
                End Try
            End If

        Next

        ElementTreeView.EndUpdate()
    End Sub


    ''' <summary>
    ''' Walks the flattened order and highlights only the first match, recording its Name. Every
    ''' other node is reset to the selection colour or to plain. Empty text matches nothing, so all
    ''' highlights are cleared and m_foundNode stays empty.
    ''' </summary>
    Private Sub txtFind_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFind.TextChanged
        'fist check buttons - enables butFind Next
        CheckControlStates()

        'look for first node that match pattern
        m_foundNode = ""

        For Each Node As LMElementNode In ElementTreeView.GetFlattenNodes()
            If txtFind.Text <> "" AndAlso m_foundNode = "" AndAlso Node.MatchesPattern(txtFind.Text) Then
                m_foundNode = Node.Name
                Node.SetColorForSearch()
                Node.EnsureVisible()
            Else
                If ElementTreeView.SelectedNodes.Contains(Node) Then
                    Node.SetColorForSelection()
                Else
                    Node.ClearColorForSelection()
                End If
            End If
        Next
    End Sub

    Private Sub butFindNext_Click(sender As System.Object, e As System.EventArgs) Handles butFindNext.Click
        ' Builds the list of all matches in flattened order, finds the current match in it and
        ' moves on to the next one, wrapping around at the end.
        Dim foundIndex, foundIndex2 As Integer, list As New List(Of String)

        'find current node in array
        If (txtFind.Text <> "" AndAlso m_foundNode <> "") Then
            Dim foundNode As LMElementNode = ElementTreeView.GetNodeByName(m_foundNode)

            'create a list
            foundIndex = 0
            foundIndex2 = 0
            For Each Node As LMElementNode In ElementTreeView.GetFlattenNodes()
                If Node.MatchesPattern(txtFind.Text) Then
                    list.Add(Node.Name)
                    If Node.Name = m_foundNode Then
                        foundIndex = list.Count - 1
                    End If
                End If
            Next

            'select next node
            If foundIndex + 1 > list.Count - 1 Then
                foundIndex2 = 0
            Else
                foundIndex2 = foundIndex + 1
            End If

            Dim node2 As LMElementNode = ElementTreeView.GetNodeByName(list(foundIndex2))

            m_foundNode = node2.Name

            ' The previous match loses its search colour and goes back to the selection colour or
            ' to plain.
            If ElementTreeView.SelectedNodes.Contains(foundNode) Then
                foundNode.SetColorForSelection()
            Else
                foundNode.ClearColorForSelection()
            End If

            node2.SetColorForSearch()
            node2.EnsureVisible()
        End If
    End Sub

    Private Sub chkGroup_CheckedChanged(sender As System.Object, e As System.EventArgs)
        'rebuild tree
        ReloadAll()
    End Sub

    ''' <summary>
    ''' Works only when the kernel has exactly one selected object. The kernel's z-order is changed
    ''' first, then the tree node is moved to match. The flag suppresses the kernel's selection
    ''' callback while the selection is reset on both sides.
    ''' </summary>
    Private Sub butUp_Click(sender As System.Object, e As System.EventArgs) Handles butUp.Click
        Dim names() As String

        If (m_kernel Is Nothing OrElse m_kernel.GetNSelect <> 1) Then
            Exit Sub
        End If

        'get name of selected object
        m_kernel.GetListNameSelect(names)

        'move it up in kernel and flattened nodes
        m_kernel.ZorderUP(names(0))

        'now update control
        m_ignoreSeletionChangedFromKernel = True
        Dim node As LMElementNode = ElementTreeView.GetNodeByName(names(0))
        If (node Is Nothing = False) Then
            node.MoveUp()
            node.EnsureVisible()
        End If
        ElementTreeView.UpdateFlattenNodes()

        CheckControlStates()

        m_kernel.SetListNameSelect(names)
        ElementTreeView.SelectedNodes = New List(Of TreeNode) From {node}

        m_ignoreSeletionChangedFromKernel = False

    End Sub

    ''' <summary>
    ''' Mirror of butUp_Click, using ZorderDOWN and MoveDown.
    ''' </summary>
    Private Sub butDown_Click(sender As System.Object, e As System.EventArgs) Handles butDown.Click
        Dim names() As String

        If (m_kernel Is Nothing OrElse m_kernel.GetNSelect <> 1) Then
            Exit Sub
        End If

        'get name of selected object
        m_kernel.GetListNameSelect(names)

        'move it down in kernel and flattened nodes
        m_kernel.ZorderDOWN(names(0))

        'now update control
        m_ignoreSeletionChangedFromKernel = True
        Dim node As LMElementNode = ElementTreeView.GetNodeByName(names(0))
        If (node Is Nothing = False) Then
            node.MoveDown()
            node.EnsureVisible()
        End If
        ElementTreeView.UpdateFlattenNodes()
        CheckControlStates()

        m_kernel.SetListNameSelect(names)
        ElementTreeView.SelectedNodes = New List(Of TreeNode) From {node}

        m_ignoreSeletionChangedFromKernel = False
    End Sub


    ''' <summary>
    ''' The new state is the opposite of the icon shown: an INVISIBLE icon means make visible. A
    ''' canvas object toggles its parent's node instead of its own. The thumbnail is replaced in
    ''' place, and the object is only selected in the kernel when it ends up visible. Nothing
    ''' changes unless exactly one node is selected.
    ''' </summary>
    Private Sub VisibleButton_Click(sender As Object, e As EventArgs) Handles VisibleButton.Click
        Dim isVisible As Boolean

        m_ignoreSeletionChangedFromKernel = True
        If (ElementTreeView.SelectedNodes.Count = 1) Then
            Dim selNode As LMElementNode = CType(ElementTreeView.SelectedNodes(0), LMElementNode)
            isVisible = (VisibleButton.ImageIndex = INVISIBLE_IMG_INDEX)

            If selNode.IsCanvasObject Then
                ElementTreeView.GetNodeByName(selNode.GetParentName()).IsVisible = isVisible
            Else
                selNode.IsVisible = isVisible
            End If

            If (selNode.IsVisible) Then
                m_kernel.SetListNameSelect({selNode.Name})
            End If

            ElementTreeView.BeginUpdate()
            ImageListTreeView.Images(selNode.ImageIndex) = selNode.GetThumbnail
            ElementTreeView.EndUpdate()

            If Not selNode.IsLocked Then
                KernelCtx.FormApp.m_UcElement.SwapSelectedObject(selNode.Name)
            End If
        End If

        CheckControlStates()
        m_ignoreSeletionChangedFromKernel = False

    End Sub

    ''' <summary>
    ''' Same pattern as VisibleButton_Click: an UNLOCKED icon means lock. The object is selected in
    ''' the kernel only when it ends up unlocked.
    ''' </summary>
    Private Sub LockButton_Click(sender As Object, e As EventArgs) Handles LockButton.Click
        Dim isLocked As Boolean

        m_ignoreSeletionChangedFromKernel = True
        If (ElementTreeView.SelectedNodes.Count = 1) Then
            Dim selNode As LMElementNode = CType(ElementTreeView.SelectedNodes(0), LMElementNode)
            isLocked = (LockButton.ImageIndex = UNLOCKED_IMG_INDEX)

            If selNode.IsCanvasObject Then
                ElementTreeView.GetNodeByName(selNode.GetParentName()).IsLocked = isLocked
            Else
                selNode.IsLocked = isLocked
            End If

            If Not selNode.IsLocked Then
                m_kernel.SetListNameSelect({selNode.Name})
            End If

            ElementTreeView.BeginUpdate()
            ImageListTreeView.Images(selNode.ImageIndex) = selNode.GetThumbnail
            ElementTreeView.EndUpdate()

        End If

        CheckControlStates()
        m_ignoreSeletionChangedFromKernel = False

    End Sub

    ''' <summary>
    ''' Shows the two buttons only for a single selection and sets their icons from that node's own
    ''' state.
    ''' </summary>
    Private Sub EnsureVisibleControls()

        VisibleButton.Visible = (ElementTreeView.SelectedNodes.Count = 1)
        LockButton.Visible = (ElementTreeView.SelectedNodes.Count = 1)

        If ElementTreeView.SelectedNodes.Count = 1 Then
            Dim SelObject As LMElementNode = CType(ElementTreeView.SelectedNodes.Item(0), LMElementNode)

            If (SelObject.IsVisible() = False) Then
                VisibleButton.ImageIndex = INVISIBLE_IMG_INDEX
            Else
                VisibleButton.ImageIndex = VISIBLE_IMG_INDEX
            End If

            If (SelObject.IsLocked()) Then
                LockButton.ImageIndex = LOCKED_IMG_INDEX
            Else
                LockButton.ImageIndex = UNLOCKED_IMG_INDEX
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recomputes every button from the tree selection, the kernel selection and the mode; with no
    ''' kernel, all buttons are disabled.
    ''' </summary>
    Private Sub CheckControlStates()
        Dim names() As String

        If (m_kernel Is Nothing = True) Then
            butFindNext.Enabled = False
            butUp.Enabled = False
            butDown.Enabled = False
            VisibleButton.Enabled = False
            LockButton.Enabled = False
            Exit Sub
        End If

        'hide visibility controls if we are on a smartphone
        VisibleButton.Visible = Not CoreCtx.IsMobile
        LockButton.Visible = Not CoreCtx.IsMobile

        'enable visible & lock 
        VisibleButton.Enabled = (ElementTreeView.SelectedNodes.Count = 1)
        LockButton.Enabled = (ElementTreeView.SelectedNodes.Count = 1)

        If ElementTreeView.SelectedNodes.Count = 1 Then
            Dim SelObject As LMElementNode = CType(ElementTreeView.SelectedNodes.Item(0), LMElementNode)
            If SelObject.IsRoot Then
                'do not enable visible/lock for root page node
                VisibleButton.Enabled = False
                LockButton.Enabled = False
            End If

            ' For a canvas object, the icons reflect the parent object's edit visibility and lock
            ' state. With no parent object, both buttons are disabled.
            If SelObject.IsCanvasObject() Then
                Dim parentObj As CLMObject = SelObject.GetParentObject()
                If parentObj IsNot Nothing Then
                    If (parentObj.IsEditVisible() = False) Then
                        VisibleButton.ImageIndex = INVISIBLE_IMG_INDEX
                    Else
                        VisibleButton.ImageIndex = VISIBLE_IMG_INDEX
                    End If

                    If (parentObj.IsLock()) Then
                        LockButton.ImageIndex = LOCKED_IMG_INDEX
                    Else
                        LockButton.ImageIndex = UNLOCKED_IMG_INDEX
                    End If
                Else
                    VisibleButton.Enabled = False
                    LockButton.Enabled = False
                End If

            Else
                If (SelObject.IsVisible() = False) Then
                    VisibleButton.ImageIndex = INVISIBLE_IMG_INDEX
                Else
                    VisibleButton.ImageIndex = VISIBLE_IMG_INDEX
                End If

                If (SelObject.IsLocked()) Then
                    LockButton.ImageIndex = LOCKED_IMG_INDEX
                Else
                    LockButton.ImageIndex = UNLOCKED_IMG_INDEX
                End If

            End If
        End If

        'enable find next button
        butFindNext.Enabled = (txtFind.Text <> "")

        'zorder controls are only visible in list mode
        If (m_groupmode = True) Then
            butUp.Visible = False
            butDown.Visible = False
            lblZOrder.Visible = False
        Else
            butUp.Visible = True
            butDown.Visible = True
            lblZOrder.Visible = True
        End If
        'make sure up/down buttons are visible only 
        'if we are in simple list mode and 1 object is selected
        m_kernel.GetListNameSelect(names)
        ' A Nothing list from the kernel means nothing is selected, so both z-order buttons stay
        ' disabled.
        If (names Is Nothing) Then
            butUp.Enabled = False
            butDown.Enabled = False
            Exit Sub
        End If


        If (names.Count = 1) Then
            Dim node As LMElementNode = ElementTreeView.GetNodeByName(names(0))
            If (Not node Is Nothing) AndAlso Not (node.Parent Is Nothing) Then
                'object has to be flat and visible to be swappable under the zorder system
                'this method will return true only for those objects
                If node.Parent.Nodes(0) IsNot node AndAlso node.AllowUp() Then
                    butUp.Enabled = True
                Else
                    butUp.Enabled = False
                End If
            Else
                butUp.Enabled = False
            End If
        Else
            butUp.Enabled = False
        End If

        'make sure up/down buttons are visible only 
        'if we are in simple list mode and 1 object is selected


        If (names.Count = 1) Then
            Dim node As LMElementNode = ElementTreeView.GetNodeByName(names(0))
            If (Not node Is Nothing) AndAlso Not (node.Parent Is Nothing) Then
                'object has to be flat and visible to be swappable under the zorder system
                'this method will return true only for those objects
                If node.Parent.LastNode IsNot node AndAlso node.AllowDown() Then
                    butDown.Enabled = True
                Else
                    butDown.Enabled = False
                End If
            Else
                butDown.Enabled = False
            End If
        Else
            butDown.Enabled = False
        End If

    End Sub

    Private Sub OnLeave(sender As Object, e As System.EventArgs) Handles MyBase.Leave

    End Sub

    ''' <summary>
    ''' Acts on the node under the cursor, not on the selection, and ignores canvas objects and
    ''' locked nodes. In popup mode it shows the element form, owned by the main form, if it is
    ''' hidden, then gives focus back to the tree; otherwise it flashes the element list's title.
    ''' </summary>
    Private Sub ElementTreeView_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ElementTreeView.MouseDoubleClick
        Dim selNode = ElementTreeView.GetNodeAtLocation(e.Location)
        If (selNode IsNot Nothing AndAlso Not selNode.IsCanvasObject AndAlso Not selNode.IsLocked) Then
            If KernelCtx.FormApp.m_ShowTabElemInPopup Then
                If Not KernelCtx.FormApp.m_FormBarElement.Visible Then
                    KernelCtx.FormApp.m_FormBarElement.Show(KernelCtx.FormApp)
                    KernelCtx.FormApp.m_FormBarElement.BringToFront()
                    ElementTreeView.Focus()
                End If
            Else
                KernelCtx.FormApp.m_FormBarListElements.FlashElementTitle()
            End If
        End If

    End Sub
End Class
