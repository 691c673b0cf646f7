' Shows a page's objects as an owner-drawn tree. ReloadAll pulls names, flags, parents, group
' names and thumbnail handles from the kernel into parallel arrays indexed by object.
' BuildTreeNodes turns these into LMObjectNode children of m_rootNode, and RecalcWH flattens the
' rows that are reachable through expanded parents into m_nodeList and sizes the picture box.
' PaintNodes draws those rows into the cached m_bmp, which the subclass callback copies onto the
' picture box. Mouse handlers map a Y position to a row by summing the same row heights, then
' toggle expansion, visibility, lock or z-order, or rewrite the kernel's selection list. Refresh
' requests share two flags, so a request arriving during a pass is folded into one rerun.
Imports LMWebCreatorCommon
Imports LMWebCreatorKernelRes11
Imports LMHypKernelWrp11
Imports System.Resources
Imports System.ComponentModel

Partial Public Class UCObjectTree
  Inherits UCObjectTreeBase

    ''' <summary>
    ''' True while a refresh pass is running. A request that arrives in the meantime only sets
    ''' m_refreshAgain, so passes never nest through the guard.
    ''' </summary>
    Private m_isCurrentlyRefreshing As Boolean = False
    Private m_refreshAgain As Boolean = False
    ''' <summary>
    ''' Rows currently shown, in top-to-bottom order, rebuilt by RecalcWH. Painting, hit-testing and
    ''' scrolling all find a row's Y by summing GetHeight over this list, so its order must match
    ''' the drawing order.
    ''' </summary>
    Private m_nodeList As New System.Collections.ArrayList
    ''' <summary>
    ''' Widest row and total height in pixels from the last RecalcWH. While either is zero,
    ''' PaintNodes and PaintSingleNode draw nothing.
    ''' </summary>
    Private m_w As Integer = 0
    Private m_h As Integer = 0
    ''' <summary>
    ''' Cached image of every shown row. Setting it to Nothing makes the next paint rebuild it at
    ''' the current size.
    ''' </summary>
    Private m_bmp As Bitmap = Nothing
  <CLSCompliant(False)> Protected m_kernel As CLMKernel
  ''' <summary>
  ''' These arrays are filled together by GetListObjectNameTree and share one index per object.
  ''' Index 0 is the page: ReloadAll resolves m_names(0) as m_objetPage and, outside group mode,
  ''' builds node 0 as the top row.
  ''' </summary>
  Public m_names() As String        'Noms de tous les objets
    ''' <summary>
    ''' GDI bitmap handles per object, with 0 meaning none. Nonzero entries are handles this control
    ''' created in ReloadAll and frees on the next reload.
    ''' </summary>
    Public m_hbitmaps() As Integer    'Bitmaps associés
  Public m_checkslock() As Integer  'cadenas
  Public m_checksedit() As Integer
  Public m_parents() As String      'Parent de tous les objets (attention meme tableau que pour la bande)
  Public m_groupnames() As String
  Public m_isgroup() As Integer
  <CLSCompliant(False)> Public m_objetPage As CLMObject = Nothing
    ''' <summary>
    ''' Text of the row painted with the find highlight, or empty when no row is highlighted.
    ''' </summary>
    Private m_foundNode As String = ""
  Dim WithEvents SCTree As SubClass
  ''' <summary>
  ''' Invisible root with index -1. Top-level rows are its children, and it is never added to
  ''' m_nodeList or counted by SearchNode.
  ''' </summary>
  Public m_rootNode As New LMObjectNode(Nothing, Nothing, -1)
  Public m_ResMan As New System.Resources.ResourceManager("QuaroTor.strings", [GetType].Assembly)
  ''' <summary>
  ''' Find state. m_lastNode is the previous match, and m_lastPos is its depth-first position among
  ''' non-root nodes, with -1 meaning the next search starts from the top.
  ''' </summary>
  Dim m_lastNode As LMObjectNode = Nothing
  Dim m_lastPos As Integer = -1
  Public m_groupmode As Boolean = False
  Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' Panel whose ScrollToControl override returns the current scroll position. Giving focus to a
    ''' child therefore leaves the scroll offset where it is instead of jumping to that child.
    ''' </summary>
    Public Class PanelEx
      Inherits System.Windows.Forms.Panel

      Public Sub New()
        MyBase.New
      End Sub

      Protected Overrides Function ScrollToControl(activeControl As System.Windows.Forms.Control) As System.Drawing.Point
          Return Me.AutoScrollPosition
        End Function
    End Class

    Public Sub New()
    MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    'Add any initialization after the InitializeComponent() call.
    SCTree = New SubClass(PictureBoxTree.Handle)
    ' Routes the picture box's window messages through SCTree_CallBackProc, where the cached
    ' bitmap is drawn.
    PictureBoxTree.Focus()
  End Sub

  ''' <summary>
  ''' For message 15, default processing runs first and the cached bitmap is then drawn at 0,0, so
  ''' it ends up on top. If no bitmap exists yet, PaintNodes builds it first. Every other message
  ''' only gets default processing.
  ''' </summary>
  Private Sub SCTree_CallBackProc(ByRef m As Message) Handles SCTree.CallBackProc
    If (m.Msg = 15) Then
      SCTree.DefWndProc(m)
      Dim g As Graphics = Graphics.FromHwnd(PictureBoxTree.Handle)
      If (m_bmp Is Nothing) Then
        PaintNodes(False)
      End If
      If Not (m_bmp Is Nothing) Then
        g.DrawImage(m_bmp, 0, 0)
      End If
      g.Dispose()
    Else
      SCTree.DefWndProc(m)
    End If
  End Sub

  Private Sub chkGroup_CheckedChanged(sender As Object, e As EventArgs)
    ReloadAll()
  End Sub

  ''' <summary>
  ''' A Nothing kernel empties every array and the tree; any other kernel triggers a full reload.
  ''' Panel1 is shown only when a kernel is set and the app is not in mobile mode.
  ''' </summary>
  Overrides Sub SetKernel(kern As CLMKernel)
    m_kernel = kern
    If kern Is Nothing Then
      ClearAll()
    Else
      ReloadAll()
    End If
    If Not m_kernel Is Nothing Then
            If CoreCtx.IsMobile = False Then
                Panel1.Visible = True
            End If
        End If
  End Sub

  ''' <summary>
  ''' Setting the current value again does nothing. A real change updates the z-order controls and
  ''' reloads, because group mode and hierarchical mode build differently shaped trees from the same
  ''' arrays.
  ''' </summary>
  Overrides Property GroupMode As Boolean
    Get
      Return m_groupmode
    End Get
    Set(value As Boolean)
      If Not value = m_groupmode Then
        m_groupmode = value
        CheckControlStates()

        ReloadAll()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Repaints only the first shown row whose text equals the highlighted name, with the found flag
  ''' off. If that row is no longer in m_nodeList, only the name is cleared.
  ''' </summary>
  Private Sub ClearFoundNode()
    Dim idx As Integer = 0
    'enleve le fond gris si il y a
    If Not (m_foundNode = "") Then
      For idx = 0 To m_nodeList.Count - 1 Step 1
        Dim curNode As LMObjectNode = CType(m_nodeList.Item(idx), LMObjectNode)
        If (curNode.Text = m_foundNode) Then
          PaintSingleNode(curNode, False)
          Exit For
        End If
      Next
    End If
    m_foundNode = ""
  End Sub

  ''' <summary>
  ''' With SelectedItemsOnly, the thumbnails of the kernel's selected objects are dropped so they
  ''' are regenerated. If the kernel reports no selection, the whole tree is reloaded instead. With
  ''' None, nothing is flushed and the rows are only repainted.
  ''' </summary>
  Public Overrides Sub RefreshVisibleNodes(ByVal mode As ThumbnailRefreshOptions, ByVal selectionsOnly As Boolean)
    Try
      If (m_isCurrentlyRefreshing) Then
        m_refreshAgain = True
        Return
      Else
        m_isCurrentlyRefreshing = True
      End If
      If Not (mode = ThumbnailRefreshOptions.None) Then
        Dim namesel() As String = Nothing
        If ((mode = ThumbnailRefreshOptions.SelectedItemsOnly) AndAlso Not (m_kernel Is Nothing)) Then

          m_kernel.GetListNameSelect(namesel)
          If (namesel Is Nothing) Then
            ReloadAll()
          Else
            FlushSelectedThumbs(namesel, m_rootNode)
          End If
        End If
      End If
      ' Another request came in during this pass. The flags are cleared first so the guard above
      ' lets the rerun through, and the rerun does the painting with the current arguments.
      If (m_refreshAgain = True) Then
        m_refreshAgain = False
        m_isCurrentlyRefreshing = False
        RefreshVisibleNodes(mode, selectionsOnly)
      Else
        PaintNodes(selectionsOnly)
        PictureBoxTree.Invalidate()
        CheckControlStates()
      End If
    Catch ex As Exception
      System.Diagnostics.Trace.TraceError(ex.ToString())
    Finally
      ' Any exception ends the pass and is traced; both flags are still cleared here so later refreshes
      ' are not blocked.
      m_refreshAgain = False
      m_isCurrentlyRefreshing = False
    End Try
  End Sub

  ''' <summary>
  ''' Uses the same guard as RefreshVisibleNodes. The worker's DoWork hands all flushing and
  ''' painting straight back to the UI thread through Invoke, and any exception in that block is
  ''' discarded. When the worker completes, the flags are cleared and a synchronous
  ''' RefreshVisibleNodes with the same arguments follows, so each async request ends in a second,
  ''' synchronous pass.
  ''' </summary>
  Public Overrides Sub RefreshVisibleNodesAsync(ByVal mode As ThumbnailRefreshOptions, ByVal selectionsOnly As Boolean)

    If (m_isCurrentlyRefreshing) Then
      m_refreshAgain = True
      Return
    Else
      m_isCurrentlyRefreshing = True
    End If
    Dim bw As New System.ComponentModel.BackgroundWorker

    bw.WorkerSupportsCancellation = True
    Control.CheckForIllegalCrossThreadCalls = False
    AddHandler bw.DoWork, Sub(sender As Object, e As DoWorkEventArgs)
      Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub()
        Try
          If Not (mode = ThumbnailRefreshOptions.None) Then
            Dim namesel() As String = Nothing
            If ((mode = ThumbnailRefreshOptions.SelectedItemsOnly) AndAlso Not (m_kernel Is Nothing)) Then

              m_kernel.GetListNameSelect(namesel)
              If (namesel Is Nothing) Then
                ReloadAll()
              Else
                FlushSelectedThumbs(namesel, m_rootNode)
              End If
            End If
          End If

          PaintNodes(selectionsOnly)

          PictureBoxTree.Invalidate()

          CheckControlStates()

        Catch ex As Exception

        End Try
      End Sub))
    End Sub
    AddHandler bw.RunWorkerCompleted, Sub(sender As Object, e As RunWorkerCompletedEventArgs)
      m_refreshAgain = False
      m_isCurrentlyRefreshing = False
      RefreshVisibleNodes(mode, selectionsOnly)
    End Sub
    bw.RunWorkerAsync()

  End Sub

  ''' <summary>
  ''' Walks curNode and all its descendants depth-first. A Nothing list clears the thumbnail of
  ''' every node in the subtree; otherwise only nodes whose text is in the list are cleared. The
  ''' root's index is -1, so it never touches the handle array.
  ''' </summary>
  Private Sub FlushSelectedThumbs(namesel() As String, ByVal curNode As LMObjectNode)
    If (namesel Is Nothing) Then
      curNode.bmp = Nothing
      Dim index = curNode.GetIndex
      If (index >= 0) Then
        m_hbitmaps(index) = 0
      End If

    ElseIf (namesel.Contains(curNode.Text)) Then
      curNode.bmp = Nothing
      Dim index = curNode.GetIndex
      If (index >= 0) Then
        m_hbitmaps(index) = 0
      End If
    End If

    For Each obj As LMObjectNode In curNode.Nodes
      FlushSelectedThumbs(namesel, obj)
    Next
  End Sub

  ''' <summary>
  ''' Dropping m_bmp and then calling Refresh after Invalidate forces an immediate repaint. That
  ''' repaint goes through the callback, which rebuilds the bitmap from the freshly computed rows.
  ''' </summary>
  Protected Sub RefreshAll()
    m_bmp = Nothing
    RecalcWH(Nothing)

    PictureBoxTree.Invalidate()
    PictureBoxTree.Refresh()
    CheckControlStates()


  End Sub

  ''' <summary>
  ''' The root node is kept and only emptied, because other code compares nodes against m_rootNode
  ''' by reference.
  ''' </summary>
  Overrides Sub ClearAll()
    m_kernel = Nothing
        m_rootNode.Nodes.Clear()
        m_nodeList.Clear()
    m_names = Nothing
    m_checksedit = Nothing
    m_checkslock = Nothing
        m_hbitmaps = Nothing
        RefreshAll()
  End Sub


  Overrides Sub ReloadAll()
    ' These start at 32 and are handed to GetListObjectNameTree together with the arrays it fills.
    Dim width As Integer = 32
    Dim height As Integer = 32
    Dim idx As Integer
    If (m_kernel Is Nothing) = False Then
      ' The handles left in the table are this tree's own copies from the last load, so they are
      ' freed, and cleared, before the kernel fills it again.
      If m_hbitmaps IsNot Nothing Then
        For idx = 0 To m_hbitmaps.Count - 1
          If m_hbitmaps(idx) <> 0 Then DeleteObject(m_hbitmaps(idx))
          m_hbitmaps(idx) = 0
        Next
      End If
      m_kernel.GetListObjectNameTree(m_names, m_checksedit, m_checkslock,
                                     m_hbitmaps, width, height, m_parents, m_groupnames, m_isgroup)
            ' When the kernel returns no names, the user is told the page is corrupt. The method
            ' then returns before the tree is cleared, so the previous rows stay on screen.
            If (m_names Is Nothing) Then
                MsgBox(m_ResMan.GetString("RES_CORRUPTPAGE") & vbCrLf & vbCrLf & m_kernel.GetCurrentPageFilename(), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
                Return
            End If
      ' Each kernel-supplied handle is copied through a Bitmap into a new handle made by
      ' GetHbitmap. The table therefore ends up holding handles this control created, which the
      ' free loop above deletes on the next reload.
      For idx = 0 To m_hbitmaps.Count - 1 Step 1
        If Not (m_hbitmaps(idx) = 0) Then
          Dim bm As Bitmap = Bitmap.FromHbitmap(m_hbitmaps(idx))
          m_hbitmaps(idx) = bm.GetHbitmap()
          bm.Dispose()
        End If

      Next
      m_kernel.GetObjectFromName(m_names(0), m_objetPage)


    Else
      m_names = Nothing
    End If
        ' This point is reached with a kernel whose names loaded or with no kernel at all. In the
        ' second case the tree stays empty.
        m_rootNode.Nodes.Clear()
        m_nodeList.Clear()
    If Not m_names Is Nothing Then
            If m_groupmode Then
                BuildTreeNodes()
            Else
                'Add initial node (the page)
                m_rootNode.Nodes.Add(New LMObjectNode(m_kernel, Me, 0))

                BuildTreeNodes()
            End If
    End If

        RefreshAll()
  End Sub

    ''' <summary>
    ''' Index 0, the page, is skipped in both modes. In group mode, each entry flagged as a group
    ''' becomes a top-level row, and every object whose group name equals that row's text is
    ''' attached under it. An object whose group name matches no group row is not shown.
    ''' </summary>
    Private Sub BuildTreeNodes()
        If Not m_kernel Is Nothing Then

            If GroupMode = True Then
                'Project objects into a group configuration.
                For idx = 1 To m_names.Count - 1
                    If (m_isgroup(idx)) Then
                        m_rootNode.Nodes.Add(New LMObjectNode(m_kernel, Me, idx))
                    End If
                Next
                'Next, add all nodes to their groups.
                For Each groupNode As LMObjectNode In m_rootNode.Nodes
                    For idx2 = 1 To m_names.Count - 1
                        If (m_groupnames(idx2) = groupNode.Text) Then
                            groupNode.Nodes.Add(New LMObjectNode(m_kernel, Me, idx2))
                        End If
                    Next
                Next
            Else
                'Project objects in a hierarchical configuration
                Dim stack As New Collection
                stack.Add(m_rootNode.Nodes(0))

                For idx = 1 To m_names.Count - 1
                    If (m_isgroup(idx)) Then
                        Continue For
                    End If
                    Dim curObj As New LMObjectNode(m_kernel, Me, idx)
                    ' Pops ancestors until the top's text equals this object's parent name, or
                    ' until only the page remains, in which case the object attaches to the page.
                    ' For example, with page, A under page, B under A, then C under page: B
                    ' attaches to A, and C pops B and A and attaches to the page.
                    Do
                        Dim parentNode = CType(stack.Item(stack.Count), LMObjectNode)
                        If parentNode.Text = m_parents(idx) Or stack.Count = 1 Then
                            If curObj.IsCanvasObject() Then
                                ' Canvas objects start expanded only when they are visible.
                                curObj.IsExpanded = curObj.IsVisible
                            End If
                            parentNode.Nodes.Add(curObj)
                            Exit Do
                        Else
                            stack.Remove(stack.Count)
                        End If
                    Loop
                    stack.Add(curObj)

                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Each row is drawn at the running sum of the heights above it, and odd-indexed rows get the
    ''' alternate-row flag. The bitmap is made only when m_bmp is Nothing, so a new size takes
    ''' effect only after RefreshAll drops it.
    ''' </summary>
    Private Sub PaintNodes(selectionsOnly As Boolean)
        If (m_h = 0 Or m_w = 0) Then
            Return
        End If
        Dim newWidth As Integer = m_w

        'Account for mouse overlay requirements
        If (m_w < 1000) Then
            ' For example, a widest row of 640 pixels still gives a 1000-pixel-wide bitmap and row
            ' rectangle.
            newWidth = 1000
        End If

        'Create bitmap if necessary
        If (m_bmp Is Nothing) Then
            m_bmp = New Bitmap(newWidth, m_h, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        End If
        Dim g As Graphics = Graphics.FromImage(m_bmp)


        'Loop through the nodes and add their graphics to the bottom of the accumulated bitmap
        Dim curTop As Integer = 0
        For idx As Integer = 0 To m_nodeList.Count - 1 Step 1
            Dim curNode As LMObjectNode = CType(m_nodeList.Item(idx), LMObjectNode)
            Dim drawRect As New Rectangle(0, curTop, newWidth, curNode.GetHeight(m_groupmode))
            curNode.PaintNode(g, drawRect, (idx Mod 2) <> 0, m_groupmode,
                                               curNode.Text = txtFind.Text, curNode.Text = m_foundNode)
            curTop += curNode.GetHeight(m_groupmode)
        Next
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Walks m_nodeList summing heights to locate the row, then redraws and invalidates only that
    ''' rectangle. It requires m_bmp to exist already, and a node that is not shown draws nothing.
    ''' </summary>
    Private Sub PaintSingleNode(thenode As LMObjectNode, foundState As Boolean)
        If (m_h = 0 Or m_w = 0) Then
            Return
        End If

        Dim g As Graphics = Graphics.FromImage(m_bmp)


        'Loop through the nodes until the node to repaint is found
        Dim curTop As Integer = 0
        For idx As Integer = 0 To m_nodeList.Count - 1 Step 1
            Dim curNode As LMObjectNode = CType(m_nodeList.Item(idx), LMObjectNode)
            If (curNode Is thenode) Then
                Dim drawRect As New Rectangle(0, curTop, m_bmp.Width, curNode.GetHeight(m_groupmode))
                curNode.PaintNode(g, drawRect, (idx Mod 2) <> 0, m_groupmode,
                                               curNode.Text = txtFind.Text, foundState)
                'recadre uniquement sur le node
                PictureBoxTree.Invalidate(drawRect)
                Exit For

            End If
            curTop += curNode.GetHeight(m_groupmode)
        Next

        g.Dispose()
    End Sub

    ''' <summary>
    ''' Called with Nothing to rebuild the layout: this clears the list, visits every top-level row,
    ''' then sizes the picture box. A node is added only when it is top-level or its parent is
    ''' expanded, and only added nodes recurse. The height is the sum of the row heights, for
    ''' example three rows of 20 give 180... no, 60, and the width is the widest row.
    ''' </summary>
    Private Sub RecalcWH(curNode As LMObjectNode)
        If (Not (curNode Is Nothing) AndAlso (CType(curNode.Parent, LMObjectNode).IsExpanded Or curNode.Parent Is m_rootNode)) Then
        m_h += curNode.GetHeight(m_groupmode)

        m_nodeList.Add(curNode)
            For Each node As LMObjectNode In curNode.Nodes
                RecalcWH(node)
            Next
            If (Not (curNode Is Nothing) AndAlso (curNode.GetWidth(m_groupmode) > m_w)) Then
                m_w = curNode.GetWidth(m_groupmode)
            End If
        ElseIf (curNode Is Nothing) Then

            'We want to apply root-level nodes only if
            ' their parent is in the expanded state.
            m_nodeList.Clear()
            m_w = 0
            m_h = 0
            For Each node As LMObjectNode In m_rootNode.Nodes
                RecalcWH(node)
            Next
            ' The picture box is never narrower than Panel2, so a short tree still fills the
            ' panel.
            If Panel2.Width < m_w Then
                PictureBoxTree.Size = New System.Drawing.Size(m_w, m_h)
            Else
                PictureBoxTree.Size = New System.Drawing.Size(Panel2.Width(), m_h)
            End If
            PictureBoxTree.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Up is enabled only when exactly one object is selected, it is found in the tree, and it is
    ''' not its parent's first child. Down uses the same test against the last child. Group mode
    ''' hides the z-order controls but does not change whether they are enabled.
    ''' </summary>
    Private Sub CheckControlStates()
    'Determine states for all controls in the overlay;
    ' enable or disable buttons, show or hide them.
        If (m_kernel Is Nothing) Then
            butFindNext.Enabled = False
            butUp.Enabled = False
            butDown.Enabled = False
        Else

            If txtFind.Text = "" Then
                butFindNext.Enabled = False
            Else
                butFindNext.Enabled = True
            End If
            If (m_groupmode) Then
                butUp.Visible = False
                butDown.Visible = False
                lblZOrder.Visible = False
            Else
                butUp.Visible = True
                butDown.Visible = True
                lblZOrder.Visible = True
            End If
            Dim namesel() As String = Nothing
            m_kernel.GetListNameSelect(namesel)
            If (namesel Is Nothing) Then
                butUp.Enabled = False
                butDown.Enabled = False
            ElseIf (namesel.Count() = 1) Then
                Dim curObj As LMObjectNode = FindNode(namesel(0), m_rootNode)
                If (Not (curObj Is Nothing) AndAlso Not (curObj.Parent Is Nothing)) Then
                    If CType(curObj.Parent, LMObjectNode).Nodes(0) IsNot curObj Then
                        butUp.Enabled = True
                    Else
                        butUp.Enabled = False
                    End If
                Else
                    butUp.Enabled = False
                End If
                If (Not (curObj Is Nothing) AndAlso Not (curObj.Parent Is Nothing)) Then
                    If CType(curObj.Parent, LMObjectNode).LastNode IsNot curObj Then
                        butDown.Enabled = True
                    Else
                        butDown.Enabled = False
                    End If
                Else
                    butDown.Enabled = False
                End If
            Else
                butUp.Enabled = False
                butDown.Enabled = False
            End If
        End If


    End Sub

  ''' <summary>
  ''' Depth-first search in preorder, including curNode itself. It returns the first node whose text
  ''' equals the name, or Nothing, so with duplicate names the earliest one wins.
  ''' </summary>
  Private Function FindNode(objectname As String, curNode As LMObjectNode) As LMObjectNode
    If (curNode.Text = objectname) Then
      Return curNode
    Else
      For Each subnode As LMObjectNode In curNode.Nodes
        Dim resultNode As LMObjectNode = FindNode(objectname, subnode)
        If Not (resultNode Is Nothing) Then
          Return resultNode
        End If
      Next
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Preorder search over every node under the root, collapsed branches included. On return, pos is
  ''' the depth-first position of the returned node, and matches counts the matching nodes seen
  ''' until the search stopped. A match is returned only if it is not the previous match and lies
  ''' beyond m_lastPos. For example, with m_lastPos at 0, a match at position 0 is skipped and one
  ''' at position 3 is returned.
  ''' </summary>
  Private Function SearchNode(pattern As String, node As LMObjectNode, last As LMObjectNode, ByRef pos As Integer, ByRef matches As Integer) As LMObjectNode
    If Not (node Is m_rootNode) Then
      If (node.MatchesPattern(pattern)) Then
        matches += 1
      End If
      If (node.MatchesPattern(pattern) And Not (node Is last)) And (pos > m_lastPos) Then
        Return node
      Else
        pos += 1
      End If
    End If
    For Each subnode As LMObjectNode In node.Nodes
      Dim resultNode As LMObjectNode = SearchNode(pattern, subnode, last, pos, matches)
      If Not (resultNode Is Nothing) Then
        Return resultNode
      End If
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Marks the node and each ancestor that has a Parent as expanded, then relays out so the node
  ''' appears in m_nodeList. Callers use a Nothing return to stop retry loops when the name is not
  ''' in the tree.
  ''' </summary>
  Private Function ExpandNodeBranch(objectname As String) As LMObjectNode
    Dim resultNode As LMObjectNode = FindNode(objectname, m_rootNode)
    If (resultNode Is Nothing) Then
      Return Nothing
    Else
      Dim curNode = resultNode
      Do While (Not (curNode.Parent Is Nothing))
        CType(curNode, LMObjectNode).IsExpanded = True
        curNode = CType(curNode.Parent, LMObjectNode)
      Loop
      RefreshAll()
      Return resultNode
    End If
  End Function

    Private Sub PictureBoxTree_GotFocus(sender As Object, e As EventArgs) Handles PictureBoxTree.GotFocus
        ' Focus moves to the scrolling panel rather than staying on the picture box.
        Panel2.Focus()
    End Sub

    ''' <summary>
    ''' A double click below the last row clears the selection. Canvas rows ignore double clicks.
    ''' Other unlocked rows bring the element panel forward, either by showing the popup when hidden
    ''' or by flashing the list's title. The page row stops there; any other row toggles its
    ''' expansion.
    ''' </summary>
    Private Sub PictureBoxTree_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PictureBoxTree.MouseDoubleClick
        Dim curNode As LMObjectNode


        Me.Focus()
        curNode = GetNodeAtY(e.Location.Y)

        If curNode Is Nothing OrElse curNode.IsCanvasObject() = False Then

            If (curNode Is Nothing) Then
                If (Not m_kernel Is Nothing) Then
                    m_kernel.UnSelectAll()
                End If
                RefreshAll()
                Return
            End If

            If Not curNode.IsLocked Then
                If KernelCtx.FormApp.m_ShowTabElemInPopup Then
                    If KernelCtx.FormApp.m_FormBarElement.Visible = False Then
                        KernelCtx.FormApp.m_FormBarElement.Show(KernelCtx.FormApp)
                        KernelCtx.FormApp.m_FormBarElement.BringToFront()
                    End If
                Else
                    KernelCtx.FormApp.m_FormBarListElements.FlashElementTitle()

                End If
            End If
            If curNode.Text.ToUpper = "PAGE" Then
                Return
            End If

            If (curNode.IsExpanded) Then
                curNode.IsExpanded = False
            Else
                curNode.IsExpanded = True
            End If
            RefreshAll()
        End If
    End Sub

    Private Sub PictureBoxTree_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBoxTree.MouseDown
        Dim aninterface As CLMObject
        Dim namesel() As String
        Dim idx As Integer

        Me.Focus()

        Dim curNode As LMObjectNode
        Dim location As Point = e.Location
        curNode = GetNodeAtY(location.Y)
        If (curNode Is Nothing) Then
            If (Not m_kernel Is Nothing) Then
                m_kernel.UnSelectAll()
            End If
            RefreshAll()
            Return
        End If
        ' Clicking a canvas row makes it the only edit-visible child of its parent and the active
        ' parent. All those state changes sit between one pair of undo marks. The tree is then
        ' reloaded, and the parent object becomes the selection and the property grid's object.
        ' This path returns early, so a right click here opens no context menu.
        If curNode.IsCanvasObject() Then
            'Get the parent object of the clicked object; each child
            'is switched to edit visibility or not.
            Dim objet As CLMObject
            Dim objectparent As CLMObject
            Dim childsEditLayer() As String
            Dim iChildIndex As Integer
            Dim layerName As String
            Dim thisLayerObject As CLMObject

            m_kernel.GetObjectFromName(curNode.Text, objet)
            objectparent = objet.GetParentObject()

            layerName = curNode.Text

            m_kernel.UndoPropertyMarkBegin(False)
            m_kernel.GetObjectFromName(layerName, thisLayerObject)
            If Not (thisLayerObject Is Nothing) Then
                m_kernel.SetEditVisibleStateToObject(layerName, 1)

                m_kernel.ActiveParent = layerName

                'Gets child names of the layer object.
                objectparent.GetChildsName(childsEditLayer)
                ' Every sibling other than the clicked one that resolves to an object is set to
                ' edit state 0.
                For iChildIndex = 0 To childsEditLayer.Length - 1 Step 1
                    Dim editChildName = childsEditLayer(iChildIndex)
                    If Not editChildName = layerName Then

                        m_kernel.GetObjectFromName(editChildName, objet)
                        If Not (objet Is Nothing) Then
                            m_kernel.SetEditVisibleStateToObject(editChildName, 0)
                        End If

                    End If
                Next
            End If


            m_kernel.UndoPropertyMarkEnd(False)
            'par precaution
            ReloadAll()

            Dim arrayOfNames(0) As String
            arrayOfNames(0) = objectparent.objectname 'idem layer
            m_kernel.SetListNameSelect(arrayOfNames)

            'required because setting the group in this manner bypasses the usual
            'selection logic.
            KernelCtx.FormApp.m_UcElement.SwapSelectedObject(Nothing)
            'Set the property grid selection to the layer object.
            KernelCtx.FormApp.m_UcElement.SwapSelectedObject(objectparent.objectname)
            Return

        Else
            '=========================================
            'Recover selection
            Dim index As Integer = 0
            Dim location2 As Point = e.Location
            ' Y is measured from the click up to the bottom of the row. For example, a row at 40
            ' with height 20 clicked at 45 gives 15, and the expand, eye, padlock and arrow
            ' rectangles are tested against this point.
            Dim OffsetPoint As New Point(location2.X, GetNodeY(curNode) + curNode.GetHeight(m_groupmode) - location2.Y)

            ' index becomes the clicked row's position in m_nodeList. The shift-range selection
            ' below relies on it.
            For Each node As LMObjectNode In m_nodeList
                If node Is curNode Then
                    Exit For
                End If
                index += 1
            Next

            Dim isPage As Boolean = (curNode.Text.ToUpper = "PAGE")

            If (curNode.GetExpandRect(m_groupmode)).Contains(OffsetPoint) And Not isPage Then
                'Flip this node's expanded state, if possible
                Dim allowSymbol As Object = True
                If curNode.IsCanvasObject() Then
                    allowSymbol = False
                End If
                If (allowSymbol = True) Then
                    If (curNode.IsExpanded) Then
                        curNode.IsExpanded = False
                    Else
                        curNode.IsExpanded = True
                    End If
                    RefreshAll()
                End If
            ElseIf (curNode.GetOeilRect(m_groupmode)).Contains(OffsetPoint) And Not isPage And Not CoreCtx.IsMobile Then
                Dim allowSymbol As Object = True
                If curNode.IsCanvasObject() Then
                    allowSymbol = False
                End If
                If (allowSymbol = True) Then
                    If (curNode.IsVisible) Then
                        Dim savesel() As String
                        m_kernel.GetListNameSelect(savesel)
                        setNodeAndChildrenVisibility(curNode, Not (curNode.IsVisible), True)
                        m_kernel.SetListNameSelect(savesel)
                    Else
                        setNodeAndChildrenVisibility(curNode, Not (curNode.IsVisible), True)
                    End If
                End If
            ElseIf (curNode.GetCadenasRect(m_groupmode)).Contains(OffsetPoint) And Not isPage And Not CoreCtx.IsMobile Then
                m_kernel.GetObjectFromName(curNode.Text, aninterface)
                Dim allowSymbol As Object = True
                If curNode.IsCanvasObject() Then
                    allowSymbol = False
                End If
                If (allowSymbol = True) Then
                    ' Only the lock flag and this row's drawing change, so no relayout is needed.
                    curNode.IsLocked = Not (curNode.IsLocked)
                    PaintSingleNode(curNode, False)
                End If
            ElseIf (curNode.AllowUp And curNode.GetUpRect(m_groupmode).Contains(OffsetPoint)) Then
                'MOVE ZORDER UP
                butUp_Click(Nothing, Nothing)
            ElseIf (curNode.AllowDown And curNode.GetDownRect(m_groupmode).Contains(OffsetPoint)) Then
                'MOVE ZORDER DOWN
                butDown_Click(Nothing, Nothing)
            Else
                'Affects selection
                Dim ctrlKey As Boolean = (ModifierKeys And Keys.Control) <> 0 'If CTRL key is pressed
                Dim shiftKey As Boolean = (ModifierKeys And Keys.Shift) <> 0 'If SHIFT key is pressed

                m_kernel.GetListNameSelect(namesel)

                'Already the first selected object without ctrl: nothing to do
                If Not (namesel Is Nothing) AndAlso (namesel.Count > 0) AndAlso
                    (namesel(0) = curNode.Text And Not ctrlKey) Then
                Else
                    'Multiple select
                    If ctrlKey AndAlso (namesel IsNot Nothing) AndAlso (namesel.Count > 0) Then
                        Dim idx3 As Integer = 0
                        Dim found = False
                        If (Not (namesel Is Nothing)) Then
                            For idx3 = 0 To namesel.Count - 1 Step 1
                                If (namesel(idx3) = curNode.Text) Then
                                    found = True
                                    Exit For
                                End If
                            Next
                        End If


                        'special ctrl management
                        'If CTRL is down, check if the node is already selected
                        'if not, add it to the selection.  If it is in the selection, remove it.
                        If (found = False) Then
                            ' Ctrl toggles membership. A new name is appended at the end, while
                            ' removal builds an array one shorter. For example, {A,B,C} with B
                            ' removed gives {A,C}, and removing the only selected name gives an
                            ' empty array.
                            m_kernel.GetListNameSelect(namesel)
                            ReDim Preserve namesel(namesel.Count())
                            namesel(namesel.Count() - 1) = curNode.Text
                            m_kernel.SetListNameSelect(namesel)
                        Else
                            'ctrl down on item in list: remove it
                            Dim newnames(namesel.Count - 2) As String
                            idx = 0
                            For idx2 = 0 To namesel.Count - 1 Step 1
                                If (Not (namesel(idx2) = curNode.Text)) Then
                                    newnames(idx) = namesel(idx2)
                                    idx += 1
                                End If
                            Next
                            m_kernel.SetListNameSelect(newnames)

                        End If
                    ElseIf shiftKey AndAlso (namesel IsNot Nothing) AndAlso namesel.Count > 0 Then
                        'Shift means add a range of nodes to the current selection.
                        'Approach:  look through the node list for the node that has its label
                        'equal to the first selected name.  If it's found, then reselect all of 
                        'the nodes between the two indexes.
                        While (True)
                            Dim foundnode As Boolean = False
                            Dim indexofnode = 0
                            'let's see if we can find the latest node in our node list.
                            'if not, expand all nodes until we can find it.

                            For idx = 0 To m_nodeList.Count() - 1 Step 1
                                If CType(m_nodeList.Item(idx), LMObjectNode).Text = namesel(0) Then
                                    foundnode = True
                                    indexofnode = idx
                                    Exit For
                                End If
                            Next
                            If Not foundnode Then
                                If ExpandNodeBranch(namesel(0)) Is Nothing Then
                                    Exit While
                                End If
                                index = m_nodeList.IndexOf(curNode)
                            Else
                                ' The range runs from the anchor to the clicked row inclusive,
                                ' with the anchor first. For example, anchor 2 and click 5 select
                                ' rows 2 to 5, while anchor 5 and click 2 step backwards through
                                ' 5, 4, 3, 2.
                                Dim newnames(Math.Abs(indexofnode - index)) As String
                                Dim namesIndex As Integer = 0
                                Dim startdex As Integer = 1
                                If (indexofnode > index) Then
                                    startdex = -1

                                End If

                                For idx = indexofnode To index Step startdex

                                    Dim curNode2 As LMObjectNode = CType(m_nodeList.Item(idx), LMObjectNode)
                                    newnames(namesIndex) = curNode2.Text
                                    namesIndex += 1
                                Next
                                m_kernel.SetListNameSelect(newnames)

                                Exit While
                            End If
                        End While

                    Else
                        Dim idx3 As Integer = 0
                        Dim found = False
                        If (Not (namesel Is Nothing)) Then
                            For idx3 = 0 To namesel.Count - 1 Step 1
                                If (namesel(idx3) = curNode.Text) Then
                                    found = True
                                    Exit For
                                End If
                            Next
                        End If

                        ' Clicking a row that is already selected keeps every selected name but
                        ' swaps the clicked one into first place, making it the primary selection.
                        If ((m_kernel.GetNSelect() > 0) And (found = True)) Then
                            'Operates like a single object selection (on the first object)
                            'on passera l'objet en première pos
                            'swap namesel(0) with namesel(idx3)
                            Dim tmp = namesel(0)
                            namesel(0) = curNode.Text
                            namesel(idx3) = tmp
                            Dim newnames(namesel.Count() - 1) As String
                            For i = 0 To namesel.Count() - 1 Step 1
                                newnames(i) = namesel(i)
                            Next

                            m_kernel.SetListNameSelect(newnames)

                        Else
                            ' Clicking an unselected row replaces the whole selection with that
                            ' one name.
                            If Not found Then                                'Simple selection replaces existing selection

                                Dim tmpname(0) As String
                                'si groupmode selectionne le groupe, sinon l'objet cliqué
                                If curNode.IsCanvasObject() Then
                                    Dim objet As CLMObject
                                    Dim objectparent As CLMObject


                                    m_kernel.GetObjectFromName(curNode.Text, objet)
                                    objectparent = objet.GetParentObject()
                                    tmpname(0) = objectparent.objectname
                                Else
                                    tmpname(0) = curNode.Text
                                End If
                                m_kernel.SetListNameSelect(tmpname)
                            End If

                        End If


                    End If

                End If
            End If
        End If

        ' Right clicks open the context menu only after the selection has been updated, so the
        ' menu sees the clicked row.
        If e.Button = MouseButtons.Right Then
            OnContextMenuCalled(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Sets the flag on the node and its whole subtree, repainting each row. Nodes that are not
    ''' shown get the flag but draw nothing, and a Nothing node is ignored.
    ''' </summary>
    Private Sub setNodeAndChildrenVisibility(node As LMObjectNode, isVisible As Boolean, Optional isChosenNode As Boolean = False)
        If (Not (node Is Nothing)) Then
            node.IsVisible = isVisible
            PaintSingleNode(node, False)
            For Each n As LMObjectNode In node.Nodes
                setNodeAndChildrenVisibility(n, isVisible)
            Next
            ' Showing the chosen node also shows every ancestor up to the row named PAGE, or up to
            ' the top level when there is no such row; hiding
            ' leaves ancestors as they are. Child calls pass isChosenNode False, so only the
            ' chosen node walks upward.
            If isChosenNode Then
                If isVisible Then
                    Dim curNode = CType(node.Parent, LMObjectNode)
                    Do While (curNode IsNot Nothing AndAlso curNode IsNot m_rootNode AndAlso Not (curNode.Text.ToUpper = "PAGE"))
                        curNode.IsVisible = isVisible
                        PaintSingleNode(curNode, False)
                        curNode = CType(curNode.Parent, LMObjectNode)
                    Loop
                End If
            End If
        End If
    End Sub

  Private Sub Panel2_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel2.MouseDown
    ' A click on empty panel space clears the selection and redraws.
    If Not (m_kernel Is Nothing) Then
      m_kernel.UnSelectAll()
      RefreshAll()
    End If
    End Sub

  ''' <summary>
  ''' Compares the up/down availability and arrow-hover state of the row under the pointer with the
  ''' values saved on that row. Only that row is repainted, and only when one of these values
  ''' changed, so a row the pointer leaves keeps its hover state until it is hovered again.
  ''' Exceptions are discarded.
  ''' </summary>
  Private Sub PictureBoxTree_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBoxTree.MouseMove
    Dim curNode As LMObjectNode = Nothing
    Dim location As Point = e.Location
    Dim refreshNeeded As Boolean = False

    curNode = GetNodeAtY(location.Y)

    If (Not curNode Is Nothing) Then
      Try


        If ((curNode.lastDownValue = 0) And CBool(curNode.AllowDown())) Then
          refreshNeeded = True
        End If
        If ((curNode.lastDownValue = 1) And Not (curNode.AllowDown())) Then
          refreshNeeded = True
        End If
        If (CBool(curNode.AllowDown())) Then
          curNode.lastDownValue = 1
        Else
          curNode.lastDownValue = 0
        End If

        If ((curNode.lastUpValue = 0) And CBool(curNode.AllowUp())) Then
          refreshNeeded = True
        End If
        If ((curNode.lastUpValue = 1) And Not CBool(curNode.AllowUp())) Then
          refreshNeeded = True
        End If
        If (CBool(curNode.AllowUp())) Then
          curNode.lastUpValue = 1
        Else
          curNode.lastUpValue = 0
        End If

        If CBool(curNode.MouseIsOverDown()) Or CBool(curNode.MouseIsOverUp()) Then
          If Not (curNode.lastHoverValue) Then
            refreshNeeded = True
          End If
          curNode.lastHoverValue = True
        Else
          If (curNode.lastHoverValue) Then
            refreshNeeded = True
          End If
          curNode.lastHoverValue = False
        End If

        If (refreshNeeded = True) Then
          PaintSingleNode(curNode, False)
        End If
      Catch ex As Exception

      End Try
    End If
  End Sub

  Private Sub PictureBoxTree_MouseWheel(sender As Object, e As MouseEventArgs) Handles PictureBoxTree.MouseWheel

  End Sub

  Private Sub Panel2_MouseEnter(sender As Object, e As EventArgs) Handles Panel2.MouseEnter
    Panel2.Focus()
  End Sub

  Private Sub HandlePreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown, Label1.PreviewKeyDown, PictureBoxTree.PreviewKeyDown, lblZOrder.PreviewKeyDown, butUp.PreviewKeyDown, butFindNext.PreviewKeyDown, butDown.PreviewKeyDown, _
    Panel2.PreviewKeyDown, Panel1.PreviewKeyDown

    ' Key previews from this control and the listed children all go to the shared shortcut
    ' handler.
    OnKeyboardShortcutEvent(e)

  End Sub

  Private Sub butNextFind_Click(sender As Object, e As EventArgs) Handles butFindNext.Click
    Dim resultNode As LMObjectNode = Nothing
    ' A search that finds nothing but saw matches restarts from the top with the previous match
    ' cleared, which gives wraparound. When nothing matches at all, the method leaves without
    ' changing the highlight.
    While (True)
      Dim pos As Integer = 0
      Dim matches As Integer = 0
      resultNode = SearchNode(txtFind.Text, m_rootNode, m_lastNode, pos, matches)
      m_lastNode = resultNode
      m_lastPos = pos
      ' A position at or past the node count under the root means the next search starts from the
      ' top again.
      If (m_lastPos >= m_rootNode.GetNodeCount(True)) Then
        m_lastPos = -1
      End If
      If (Not (resultNode Is Nothing)) Then
        Exit While
      Else
        m_lastPos = -1
        If (matches > 0) Then
          'search again from the start
        Else
          Return
        End If
      End If
    End While

    ClearFoundNode()
    ' Highlights the first shown row with the match's text and scrolls the panel so that row is at
    ' the top. If the match sits inside a collapsed branch, the branch is expanded and the rows
    ' are searched again.
    While (True)
      Dim resultFound As Boolean = False
      'let's see if we can find the latest node in our node list.
      'if not, expand all nodes until we can find it.
      Dim idx = 0
      For idx = 0 To m_nodeList.Count() - 1 Step 1
        Dim curNode As LMObjectNode = CType(m_nodeList.Item(idx), LMObjectNode)
        If (curNode.Text = resultNode.Text) Then
          resultFound = True
          m_foundNode = resultNode.Text
          PaintSingleNode(resultNode, True)
          If (resultFound) Then
            Panel2.AutoScrollPosition = New Point(0, GetNodeY(curNode))
          End If
          Exit For
        End If
      Next
      If (resultFound = False) Then
        ExpandNodeBranch(resultNode.Text)
      Else
        Exit While
      End If
    End While
  End Sub

  ''' <summary>
  ''' Scrolls only when the row's top or bottom lies outside the visible band. For example, with a
  ''' scroll offset of 100 and a panel height of 300, a row at 450 to 470 falls outside 100 to 400,
  ''' so the panel scrolls to 450. The height used is the non-group height.
  ''' </summary>
  Overrides Sub EnsureVisisble(Optional nodeLabel As String = Nothing)
    Dim idx As Integer = 0
    For idx = 0 To m_nodeList.Count - 1 Step 1
      Dim curNode As LMObjectNode = CType(m_nodeList.Item(idx), LMObjectNode)
      If (curNode.Text = nodeLabel) Then
        Dim curY As Integer = GetNodeY(curNode)
        Dim curBottom As Integer = curY + curNode.GetHeight(False)
        Dim minY As Integer = -Panel2.AutoScrollPosition.Y
        Dim maxY As Integer = Panel2.Height()
        If (curY < minY Or curY > minY + maxY Or curBottom < minY Or curBottom > minY + maxY) Then
          Panel2.AutoScrollPosition = New Point(0, GetNodeY(curNode))
        End If
        Exit For
      End If
    Next
  End Sub

  ''' <summary>
  ''' y is in picture-box coordinates, with rows stacked from 0. It returns the first row whose
  ''' bottom lies below y, or Nothing past the last row. For example, with rows of height 20, y 45
  ''' gives the third row.
  ''' </summary>
  Private Function GetNodeAtY(y As Integer) As LMObjectNode
    Dim curY As Integer = 0

    For idx As Integer = 0 To m_nodeList.Count() - 1 Step 1
      Dim curNode As LMObjectNode = CType(m_nodeList.Item(idx), LMObjectNode)
      If (y < curY + curNode.GetHeight(m_groupmode)) Then
        Return curNode
      End If
      curY += curNode.GetHeight(m_groupmode)
    Next

    Return Nothing
  End Function

    ''' <summary>
    ''' Returns the summed height of the rows above refnode, or 0 when it is not shown, which is the
    ''' same as the first row.
    ''' </summary>
    Public Function GetNodeY(refnode As LMObjectNode) As Integer

        Dim curY As Integer = 0

        For idx As Integer = 0 To m_nodeList.Count() - 1 Step 1
            Dim curNode As LMObjectNode = CType(m_nodeList.Item(idx), LMObjectNode)
            If (curNode Is refnode) Then
                Return curY
            End If
            curY += curNode.GetHeight(m_groupmode)
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Each edit resets the find state and, when text is present, searches at once, so typing jumps
    ''' to the first match.
    ''' </summary>
    Private Sub txtFind_TextChanged(sender As Object, e As EventArgs) Handles txtFind.TextChanged
        ClearFoundNode()
        m_lastNode = Nothing
        m_lastPos = -1
        CheckControlStates()
        If (txtFind.Text <> "") Then
            butNextFind_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub butUp_Click(sender As Object, e As EventArgs) Handles butUp.Click
        If ((Not (m_kernel Is Nothing)) AndAlso (m_kernel.GetNSelect() = 1)) Then
            Dim namesel() As String = Nothing
            m_kernel.GetListNameSelect(namesel)
            ' Reloads afterwards because the kernel's new order changes both the rows and their
            ' positions.
            m_kernel.ZorderUP(namesel(0))
            ReloadAll()
        End If
    End Sub

    Private Sub butDown_Click(sender As Object, e As EventArgs) Handles butDown.Click

        If ((Not (m_kernel Is Nothing)) AndAlso (m_kernel.GetNSelect() = 1)) Then
            Dim namesel() As String = Nothing
            m_kernel.GetListNameSelect(namesel)
            m_kernel.ZorderDOWN(namesel(0))
            ReloadAll()
        End If
    End Sub

    Private Sub Panel2_SizeChanged(sender As Object, e As EventArgs) Handles Panel2.SizeChanged
        If (Not (m_kernel Is Nothing)) Then
            ' Recomputes the layout so the picture box width follows the panel.
            RecalcWH(Nothing)
        End If

    End Sub

    Overrides Sub SelectionChanged(ByRef names() As String)
        ' Mode None repaints the selection highlight without discarding any thumbnails.
        RefreshVisibleNodes(ThumbnailRefreshOptions.None, True)
    End Sub

    Overrides Sub RemoveObject(name As String)
    End Sub

    ''' <summary>
    ''' Structural changes like this one are all handled by a full reload from the kernel.
    ''' </summary>
    Overrides Sub RemoveObjects(ByVal names() As String)
        ReloadAll()
    End Sub

    Overrides Sub MoveSelectedObjectsToParent(p1 As String)
        ReloadAll()
    End Sub

    Overrides Function CanShowContextMenu() As Boolean
        ' Requires a kernel to be set; the menu is allowed only while something is selected.
        Return (m_kernel.GetNSelect() <> 0)
    End Function

    Overrides Sub AddNewObject(obj As CLMObject)
        ReloadAll()
    End Sub

    Overrides Sub RenameObject(OldName As String, NewName As String)
        ReloadAll()
    End Sub

    Overrides Sub DuplicatedObject(name As String)
        ReloadAll()
    End Sub

End Class
