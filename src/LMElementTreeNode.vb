' Shows the objects of a kernel scene as a Windows Forms tree and keeps the tree's selection in
' step with the kernel's. Each LMElementNode wraps one kernel object: it builds its own subtree
' from the object's child names, draws a thumbnail with eye and lock badges, and decides whether
' it may move up or down among its siblings. LMElementTreeNode owns the nodes and keeps a
' name-keyed map of them, which UpdateFlattenNodes rebuilds breadth-first. Selection changes go
' from the tree to listeners through AfterSelectEvent, and on leaving the control the kernel's
' selection is pushed back into the tree. Name lookups find only nodes that were added to the tree
' before the last UpdateFlattenNodes call.
Imports System.Linq
Imports System.Collections.Generic
Imports System.Drawing
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.Windows.Forms


<CLSCompliant(False)> _
<DefaultProperty("Name")> _
Public Class LMElementNode
    Inherits TreeNode
    '-------------------------------------------------------------------
    ' members 
    '-------------------------------------------------------------------
    Protected m_thumbnailSize As Integer = 32
    ''' <summary>
    ''' Side length of the eye and lock badges drawn at the left of the thumbnail; GetSize adds it
    ''' and a 2-pixel gap to the thumbnail width.
    ''' </summary>
    Protected m_oeilLockSize As Integer = 14
    Protected m_kernel As LMHypKernelWrp11.CLMKernel
    Protected m_objectwrp As LMHypKernelWrp11.CLMObject
    Protected m_tree As LMElementTreeNode
    Protected m_XtraInfo As String = Nothing

    Public lastUpValue As Integer = -1
    Public lastDownValue As Integer = -1
    Public lastHoverValue As Boolean = False

    ' --- Resources ---
    Protected m_resourceManager As New System.Resources.ResourceManager("QuaroTor.strings", Me.[GetType]().Assembly)
    '-------------------------------------------------------------------
    ' constructor
    '-------------------------------------------------------------------
    Public Declare Function GetHandleInformation Lib "kernel32" (ByVal hObject As Integer, ByVal lpdwFlags As Integer) As Integer

    ''' <summary>
    ''' The wrapped object supplies both the initial node text and the kernel used later to resolve
    ''' child names and change visibility and lock state.
    ''' </summary>
    Public Sub New(ByRef obj As LMHypKernelWrp11.CLMObject)
        MyBase.New(obj.objectname)
        Me.m_objectwrp = obj
        m_objectwrp.GetKernel(m_kernel)
        UpdateNodeText()

        Me.m_tree = CType(Me.TreeView, LMElementTreeNode)
    End Sub

    ''' <summary>
    ''' Name and ImageKey are always the object name, so image-list entries and the flattened map
    ''' are keyed the same way; Text can carry a suffix, for example "Box1  -  short note" when
    ''' XtraInfo is non-empty.
    ''' </summary>
    Public Sub UpdateNodeText()
        If (Not Me.m_objectwrp Is Nothing) Then
            Me.Name = Me.m_objectwrp.objectname
            Me.Text = Me.m_objectwrp.objectname
            If XtraInfo <> "" Then
                Me.Text &= "  -  " & XtraInfo
            End If
            Me.ImageKey = Me.m_objectwrp.objectname
        End If
    End Sub

    Public ReadOnly Property IsRoot() As Boolean
        Get
            ' Any exception from the wrapped object is reported as not-root instead of being
            ' raised to the caller.
            Try
                Return Me.m_objectwrp.IsRoot
            Catch e As Exception
                Return False
            End Try
        End Get
    End Property

    Public ReadOnly Property IsGroup() As Boolean
        Get
            Return Me.m_objectwrp.isGroup
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when the object has no parent; OnAfterSelect and ShowCanvaObjectNode
    ''' pass this name to GetNodeByName to find the parent node.
    ''' </summary>
    Public Function GetParentName() As String
        Dim result As String = ""
        Dim parentObj As LMHypKernelWrp11.CLMObject = CType(Me.m_objectwrp.GetParentObject(), LMHypKernelWrp11.CLMObject)
        If parentObj IsNot Nothing Then
            result = parentObj.objectname
        End If
        Return result
    End Function

    Public Sub SetColorForSelection()
        Me.BackColor = SystemColors.Highlight
        Me.ForeColor = SystemColors.HighlightText
    End Sub

    Public Sub SetColorForSearch()
        Me.BackColor = Color.Red
        Me.ForeColor = Color.White
    End Sub

    Public Sub ClearColorForSelection()
        Me.BackColor = SystemColors.Window
        Me.ForeColor = SystemColors.WindowText
    End Sub

    ''' <summary>
    ''' Shifts the TreeNode level down by one, so a top-level node reports -1 and its direct
    ''' children report 0.
    ''' </summary>
    Public Function GetLevel() As Integer
        Return MyBase.Level - 1
    End Function

    ''' <summary>
    ''' Rebuilds the whole subtree from the kernel each time: existing child nodes are discarded,
    ''' names that the kernel cannot resolve and group objects are skipped, and each remaining child
    ''' is rebuilt recursively.
    ''' </summary>
    Public Sub BuildChildrenNodes()
        Me.Nodes.Clear()
        Dim childrenNames() As String

        Me.m_objectwrp.GetChildsName(childrenNames)
        For i As Integer = 0 To childrenNames.Length - 1
            Dim elementOBJ As LMHypKernelWrp11.CLMObject = Nothing
            m_kernel.GetObjectFromName(childrenNames(i), elementOBJ)
            If Not elementOBJ Is Nothing Then
                If Not elementOBJ.isGroup Then
                    Dim newNode As New LMElementNode(elementOBJ)
                    Me.Nodes.Add(newNode)
                    ' Recursion stops at canvas objects that are not edit-visible, so a hidden
                    ' canvas object appears as a leaf; ShowCanvaObjectNode relies on this when it
                    ' rebuilds a parent after switching which canvas object is visible.
                    If Not newNode.IsCanvasObject() Or (newNode.IsCanvasObject() AndAlso newNode.IsVisible) Then
                        newNode.BuildChildrenNodes()
                    End If
                End If
            End If

        Next i
    End Sub


    '-------------------------------------------------------------------
    ' public function 
    '-------------------------------------------------------------------

    Public Function GetObject() As LMHypKernelWrp11.CLMObject
        Return m_objectwrp
    End Function

    Public Function GetParentObject() As LMHypKernelWrp11.CLMObject
        Return CType(Me.m_objectwrp.GetParentObject(), LMHypKernelWrp11.CLMObject)
    End Function

    ''' <summary>
    ''' The DLL name comparison is exact and case-sensitive, unlike the upper-cased comparisons in
    ''' AllowUp and AllowDown.
    ''' </summary>
    Public Function IsCanvasObject() As Boolean
        If m_objectwrp Is Nothing Then
            Return False
        End If

        If m_objectwrp.dllname = "LMCanvas.DLL" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Looks only at the child nodes already built, so the result depends on BuildChildrenNodes
    ''' having run for this node.
    ''' </summary>
    Public Function IsCanvasContainer() As Boolean
        If m_objectwrp Is Nothing Then
            Return False
        End If
        For Each child As LMElementNode In Nodes
            If child.IsCanvasObject() Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' With the default sizes this gives 32 + 14 + 2 = 48 pixels wide by 32 high: a badge column, a
    ''' 2-pixel gap, then the thumbnail.
    ''' </summary>
    Public Function GetSize() As Size
        Return New Size(m_thumbnailSize + m_oeilLockSize + 2, m_thumbnailSize)
    End Function

    ''' <summary>
    ''' Draws into a bitmap of GetSize dimensions and falls back to a blank thumbnail-sized bitmap
    ''' when any step throws.
    ''' </summary>
    Public Function GetThumbnail() As Bitmap
        Try
            Dim resultSize As Size = GetSize()
            Dim resultBmp As Bitmap = New Bitmap(resultSize.Width, resultSize.Height)

            Dim objectBmp As Bitmap
            ' Magenta pixels in the kernel thumbnail become transparent so the badges and
            ' background show through.
            objectBmp = Bitmap.FromHbitmap(CType(Me.m_objectwrp.GetThumnail(m_thumbnailSize, m_thumbnailSize), IntPtr))
            objectBmp.MakeTransparent(Color.Magenta)

            Using g As Graphics = Graphics.FromImage(resultBmp)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                Dim oeilObjectXOffset As Integer = m_oeilLockSize + 2
                ' Only the hidden badge is drawn, in the top 14x14 square; visible objects get no
                ' eye badge.
                If (Not IsVisible) Then
                    Dim imgName As String = If(IsVisible, "visible", "hidden")
                    Dim oeilBmp As Bitmap = DirectCast(m_resourceManager.GetObject(imgName), Bitmap)
                    g.DrawImage(oeilBmp, New Rectangle(0, 0, m_oeilLockSize, m_oeilLockSize))
                End If
                ' Only the lock badge is drawn, placed below the eye square at y = 14 + 2 = 16.
                If IsLocked Then
                    Dim imgName As String = If(IsLocked, "lock", "unlock")
                    Dim lockBmp As Bitmap = DirectCast(m_resourceManager.GetObject(imgName), Bitmap)
                    g.DrawImage(lockBmp, New Rectangle(0, m_oeilLockSize + 2, m_oeilLockSize, m_oeilLockSize))
                End If
                ' The object image starts at x = 16, so with a 32-pixel thumbnail it fills columns
                ' 16 to 47 of the 48-pixel result.
                g.DrawImage(objectBmp, New Rectangle(oeilObjectXOffset, 0, objectBmp.Width, objectBmp.Height))
                g.Save()
            End Using

            Return resultBmp
        Catch e As Exception
            Return New Bitmap(m_thumbnailSize, m_thumbnailSize)
        End Try
    End Function

    ''' <summary>
    ''' Default indexed property that turns a bitmap handle into a Bitmap; exceptions from the
    ''' conversion are swallowed and handled through the Active check below.
    ''' </summary>
    Default Public ReadOnly Property GetBmp(ByVal hbitmap As Integer) As Bitmap
        Get
            Dim bmpObj As New LMUtilRes11.CBmp()
            Dim errors As Boolean = False

            Try
                ' A zero handle clears the wrapper instead of converting, which sends control into
                ' the thumbnail fallback.
                If hbitmap <> 0 Then
                    bmpObj.FromHBitmap(New IntPtr(hbitmap))
                Else
                    bmpObj.Clear()
                End If
            Catch e As Exception
            End Try


            ' When the handle gave no usable image, a fresh 32x32 thumbnail is requested from the
            ' wrapped object; with no object, a blank 32x32 24-bit bitmap is returned.
            If bmpObj.Active() = False Then
                If errors Then
                    Return Nothing
                End If
                errors = True

                Dim obj As LMHypKernelWrp11.CLMObject = Me.GetObject()
                If obj Is Nothing Then
                    Return New Bitmap(32, 32, Imaging.PixelFormat.Format24bppRgb)
                End If

                hbitmap = obj.GetThumnail(32, 32)
                bmpObj.FromHBitmap(New IntPtr(hbitmap))
            End If

            If bmpObj.Active Then
                bmpObj.SetTransparentColorEnable(Color.Magenta)
            End If

            ' The caller receives a copy made by the wrapper, with magenta made transparent when
            ' the image is active.
            Return bmpObj.GetCopyBitmap()
        End Get
    End Property

    '==============================================================================
    Public Property XtraInfo() As String
        Get
            ' Info longer than 15 characters is cut to its first 15 followed by "...", so a
            ' 20-character note is shown as 18 characters.
            Dim info As String = Me.m_objectwrp.Info
            If (info.Length > 15) Then
                Return info.Substring(0, 15) & "..."
            End If
            Return info
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    '==============================================================================
    Public Property IsVisible() As Boolean
        Get
            Return Me.m_objectwrp.IsEditVisible
        End Get
        Set(ByVal value As Boolean)
            ' The visibility change is placed between undo property marks so it is recorded as one
            ' undoable step.
            Me.m_kernel.UndoPropertyMarkBegin(False)
            ' True is sent as -1 and False as 0 to the kernel.
            Me.m_kernel.SetEditVisibleStateToObject(Me.Name, -1 * (If(value, 1, 0)))
            Me.m_kernel.UndoPropertyMarkEnd(False)
        End Set
    End Property

    '==============================================================================
    Public Property IsLocked() As Boolean
        Get
            Return Me.m_objectwrp.IsLock
        End Get
        Set(ByVal value As Boolean)
            Me.m_kernel.UndoPropertyMarkBegin(False)
            ' Everything is unselected before the lock state changes, inside the same undo
            ' bracket.
            Me.m_kernel.UnSelectAll()
            Me.m_kernel.SetLockStateToObject(Me.Name, -1 * (If(value, 1, 0)))
            Me.m_kernel.UndoPropertyMarkEnd(False)
        End Set
    End Property

    '==============================================================================
    Public Function MatchesPattern(ByVal pattern As String) As Boolean
        ' An empty pattern never matches; other patterns match any substring of Name, ignoring
        ' case.
        If pattern = "" Then
            Return False
        End If
        Return Name.ToUpper().Contains(pattern.ToUpper())
    End Function

    Private Function GetRootNode() As LMElementNode
        Return Me.m_tree.GetRootNode()
    End Function


    '========================================================================
    Public Function MouseIsOverUp() As Boolean
        Return False
    End Function

    '========================================================================
    Public Function MouseIsOverDown() As Boolean
        Return False
    End Function

#Region "Up-Down"
    ''' <summary>
    ''' Header, footer and page objects never move, and no object may move above a header that
    ''' directly precedes it.
    ''' </summary>
    Public Function AllowUp() As Boolean
        Dim nodeObj As LMHypKernelWrp11.CLMObject = Me.GetObject()
        If nodeObj Is Nothing Then
            Return False
        End If

        If nodeObj.dllname.ToUpper() = "LMHEADER.DLL" _
         Or nodeObj.dllname.ToUpper() = "LMFOOTER.DLL" _
         Or nodeObj.dllname.ToUpper() = "LMPAGE.DLL" Then
            Return False
        End If

        ' The object's position is taken from the order of names returned by the parent object,
        ' not from the tree node order.
        Dim parentObj As LMHypKernelWrp11.CLMObject = CType(nodeObj.GetParentObject(), LMHypKernelWrp11.CLMObject)
        Dim childrenName() As String
        parentObj.GetChildsName(childrenName)

        Dim count As Integer = -1
        Dim objFound As Boolean = False

        For Each childName As String In childrenName
            count += 1
            If childName = nodeObj.objectname Then
                objFound = True
                Exit For
            End If
        Next

        If Not objFound Then
            Return False
        End If

        ' The first child (position 0) has no predecessor to check and is allowed to move up; a
        ' predecessor name that the kernel cannot resolve blocks the move.
        If count - 1 >= 0 Then
            Dim previousObj As LMHypKernelWrp11.CLMObject
            m_kernel.GetObjectFromName(childrenName(count - 1), previousObj)
            If previousObj Is Nothing Then
                Return False
            End If
            If previousObj.dllname.ToUpper() = "LMHEADER.DLL" Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Mirror of AllowUp: the blocking neighbour is a footer directly after the object, and the
    ''' last child has no successor to check.
    ''' </summary>
    Public Function AllowDown() As Boolean
        Dim nodeObj As LMHypKernelWrp11.CLMObject = Me.GetObject()
        If nodeObj Is Nothing Then
            Return False
        End If

        If nodeObj.dllname.ToUpper() = "LMHEADER.DLL" _
         Or nodeObj.dllname.ToUpper() = "LMFOOTER.DLL" _
         Or nodeObj.dllname.ToUpper() = "LMPAGE.DLL" Then
            Return False
        End If

        Dim parentObj As LMHypKernelWrp11.CLMObject = CType(nodeObj.GetParentObject(), LMHypKernelWrp11.CLMObject)
        Dim childrenName() As String
        parentObj.GetChildsName(childrenName)

        Dim count As Integer = -1
        Dim objFound As Boolean = False

        For Each childName As String In childrenName
            count += 1
            If childName = nodeObj.objectname Then
                objFound = True
                Exit For
            End If
        Next

        If Not objFound Then
            Return False
        End If

        ' For children [A, B, Footer], B at position 1 looks at position 2, finds the footer and
        ' returns False.
        If count + 1 < childrenName.Count Then
            Dim nextObj As LMHypKernelWrp11.CLMObject
            m_kernel.GetObjectFromName(childrenName(count + 1), nextObj)
            If nextObj Is Nothing Then
                Return False
            End If
            If nextObj.dllname.ToUpper() = "LMFOOTER.DLL" Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reorders only the tree nodes; kernel order is not changed here, and a node already first
    ''' stays where it is.
    ''' </summary>
    Public Sub MoveUp()
        Dim nodeSelected As LMElementNode = Me
        Dim parentNode As TreeNode = nodeSelected.Parent
        Dim roots As TreeView = nodeSelected.TreeView

        If parentNode IsNot Nothing Then
            Dim idx As Integer = parentNode.Nodes.IndexOf(nodeSelected)
            ' The node is removed before being reinserted one slot earlier, because a TreeNode can
            ' belong to only one collection at a time.
            If idx > 0 Then
                parentNode.Nodes.RemoveAt(idx)
                parentNode.Nodes.Insert(idx - 1, nodeSelected)
            End If
        Else
            If nodeSelected.TreeView.Nodes.Contains(nodeSelected) Then
                Dim idx As Integer = roots.Nodes.IndexOf(nodeSelected)
                If idx > 0 Then
                    roots.Nodes.RemoveAt(idx)
                    roots.Nodes.Insert(idx - 1, nodeSelected)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as MoveUp toward the end of the collection; a node already last stays where it is.
    ''' </summary>
    Public Sub MoveDown()
        Dim nodeSelected As LMElementNode = Me
        Dim parentNode As TreeNode = nodeSelected.Parent
        Dim roots As TreeView = nodeSelected.TreeView

        If parentNode IsNot Nothing Then
            Dim idx As Integer = parentNode.Nodes.IndexOf(nodeSelected)
            If idx < parentNode.Nodes.Count - 1 Then
                parentNode.Nodes.RemoveAt(idx)
                parentNode.Nodes.Insert(idx + 1, nodeSelected)
            End If
        Else
            If roots IsNot Nothing AndAlso roots.Nodes.Contains(nodeSelected) Then
                Dim idx As Integer = roots.Nodes.IndexOf(nodeSelected)
                If idx < roots.Nodes.Count - 1 Then
                    roots.Nodes.RemoveAt(idx)
                    roots.Nodes.Insert(idx + 1, nodeSelected)
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns False whenever either side is Nothing, including when both are; otherwise the result
    ''' comes from Equals.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal node1 As LMElementNode, ByVal node2 As LMElementNode) As Boolean
        If node1 Is Nothing Then
            Return False
        End If
        If node2 Is Nothing Then
            Return False
        End If
        Return node1.Equals(node2)
    End Operator

    ''' <summary>
    ''' Both Nothing gives False and a Nothing left side gives True; otherwise the result is the
    ''' negation of Equals.
    ''' </summary>
    Public Overloads Shared Operator <>(ByVal node1 As LMElementNode, ByVal node2 As LMElementNode) As Boolean
        If node1 Is Nothing AndAlso node2 Is Nothing Then
            Return False
        End If
        If node1 Is Nothing Then
            Return True
        End If
        Return Not node1.Equals(node2)
    End Operator
End Class

''' <summary>
''' Tree control whose nodes are expected to all be LMElementNode; the casts in the loops and
''' lookups below assume this.
''' </summary>
Public Class LMElementTreeNode
    Inherits MultiSelectTreeView
    '-------------------------------------------------------------------
    ' members 
    '-------------------------------------------------------------------
    Protected m_InsideOnAfterSelect As Boolean = False
    ''' <summary>
    ''' Set only around the Focus call in OnAfterSelect, so the focus change does not trigger
    ''' OnLeave's sync from the kernel.
    ''' </summary>
    Protected m_ignoreLosFocus As Boolean = False
    ''' <summary>
    ''' Name-to-node map used for all name lookups; it reflects the tree only as of the last
    ''' UpdateFlattenNodes call.
    ''' </summary>
    Protected dictionarNodes As New Dictionary(Of String, LMElementNode)
    Public Kernel As LMHypKernelWrp11.CLMKernel

    Public Event AfterSelectEvent(ByVal array As String())
    Public Event UpdateImageListEvent()

    Public Function GetNodeAtLocation(ByVal location As Point) As LMElementNode
        Return CType(MyBase.GetNodeAt(location), LMElementNode)
    End Function
    ''' <summary>
    ''' Returns Nothing for names not present in the map.
    ''' </summary>
    Public Function GetNodeByName(ByVal name As String) As LMElementNode
        If Not dictionarNodes.ContainsKey(name) Then
            Return Nothing
        End If
        Return dictionarNodes(name)
    End Function

    ''' <summary>
    ''' Returns the Name of each selected node in selection order.
    ''' </summary>
    Public Function GetSelectedNames() As String()
        Return SelectedNodes.ToArray().Select(Function(x) DirectCast(x, LMElementNode).Name).ToArray()
    End Function

    Public Sub Clear()
        Me.Nodes.Clear()
        Kernel = Nothing
        dictionarNodes.Clear()
        m_InsideOnAfterSelect = False
        m_ignoreLosFocus = False
    End Sub
    Public Function GetFlattenNodes() As LMElementNode()
        Return dictionarNodes.Values.ToArray()
    End Function
    Public Function GetRootNode() As LMElementNode
        Return CType(Me.Nodes(0), LMElementNode)
    End Function
    ''' <summary>
    ''' Breadth-first walk from the top-level nodes that refills the map and then tells listeners to
    ''' rebuild their image list.
    ''' </summary>
    Public Sub UpdateFlattenNodes()
        dictionarNodes.Clear()
        Dim q As New Queue(Of LMElementNode)()
        For Each child As LMElementNode In Me.Nodes
            q.Enqueue(child)
        Next
        While q.Count > 0
            Dim node As LMElementNode = q.Dequeue()
            If Not node Is Nothing Then
                ' Dictionary.Add throws if two nodes share a name, so node names are expected to
                ' be unique across the whole tree.
                dictionarNodes.Add(node.Name, node)
                If node.Nodes IsNot Nothing AndAlso node.Nodes.Count > 0 Then
                    For Each child As LMElementNode In node.Nodes
                        q.Enqueue(child)
                    Next
                End If
            End If
        End While
        RaiseEvent UpdateImageListEvent()
    End Sub
    ''' <summary>
    ''' Selects the nodes whose names are known to the map and silently drops unknown names; Nothing
    ''' or an empty array clears the selection.
    ''' </summary>
    Public Sub UpdateSelectedNodes(ByRef selectedItems As String(), Optional force As Boolean = False)
        ' Without force, calls made while OnAfterSelect runs are ignored so the selection it is
        ' building is not overwritten; OnAfterSelect itself passes force.
        If Not force AndAlso m_InsideOnAfterSelect Then
            Return
        End If
        Dim nodesToSelect As New List(Of TreeNode)
        If Not selectedItems Is Nothing Then
            For Each itemName As String In selectedItems
                If dictionarNodes.ContainsKey(itemName) Then
                    nodesToSelect.Add(dictionarNodes(itemName))
                End If
            Next
        End If
        Me.SelectedNodes = nodesToSelect
    End Sub
    Public Sub EnsureVisisbleNode()
        If Me.SelectedNode Is Nothing Then
            Return
        End If
        Me.SelectedNode.EnsureVisible()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Turns a click or key selection into kernel object names and raises AfterSelectEvent with
    ''' them; the flag set first guards UpdateSelectedNodes against re-entry.
    ''' </summary>
    Protected Overrides Sub OnAfterSelect(ByVal e As System.Windows.Forms.TreeViewEventArgs)
        m_InsideOnAfterSelect = True
        MyBase.OnAfterSelect(e)
        Dim selectedItemsToUpdate As New List(Of String)
        Dim currentNode As LMElementNode = CType(e.Node, LMElementNode)
        ' A keyboard selection reports only the current node and drops canvas objects, leaving the
        ' tree selection as it is.
        If e.Action = TreeViewAction.ByKeyboard Then
            If Not currentNode.IsCanvasObject() Then
                selectedItemsToUpdate.Add(currentNode.Name)
            End If
        Else
            ' With a mouse selection, each selected canvas object is replaced by its parent's
            ' name; when it is the only selection, that canvas object is also made the visible one
            ' and the list is reset so only the parent is reported.
            Dim isMutiSelection As Boolean = SelectedNodes.Count > 1
            For Each child As LMElementNode In SelectedNodes
                If child.IsCanvasObject() Then
                    ' A parent that is missing from the map makes this lookup return Nothing, and
                    ' reading its Name then throws.
                    Dim parentNode As LMElementNode = GetNodeByName(child.GetParentName())
                    If Not isMutiSelection Then
                        ShowCanvaObjectNode(child)
                        selectedItemsToUpdate.Clear()
                    End If
                    selectedItemsToUpdate.Add(parentNode.Name)
                Else
                    selectedItemsToUpdate.Add(child.Name)
                End If
            Next
            Dim itemsArray As String() = selectedItemsToUpdate.ToArray()
            ' Forced so that the tree selection becomes the adjusted list, for example parent P
            ' instead of canvas child C.
            UpdateSelectedNodes(itemsArray, True)
        End If
        RaiseEvent AfterSelectEvent(selectedItemsToUpdate.ToArray())
        ' Focus is returned to the tree after keyboard navigation, with OnLeave's kernel sync
        ' suppressed for that call.
        If e.Action = TreeViewAction.ByKeyboard Then
            m_ignoreLosFocus = True
            Focus()
            m_ignoreLosFocus = False
        End If
        m_InsideOnAfterSelect = False
    End Sub
#Region "Variable to manage the expand collapse from StackOverFlow"
    ''' <summary>
    ''' Set by a second mouse-down within the double-click time and used up by the next expand or
    ''' collapse request.
    ''' </summary>
    Private _preventExpandCollapse As Boolean = False
    Private _lastMouseDown As DateTime = DateTime.Now
    ''' <summary>
    ''' Cancels the expand when the flag is set and always resets it, so only one expand or collapse
    ''' after a quick second click is blocked.
    ''' </summary>
    Protected Overrides Sub OnBeforeExpand(ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        e.Cancel = _preventExpandCollapse
        _preventExpandCollapse = False
    End Sub
    Protected Overrides Sub OnBeforeCollapse(e As TreeViewCancelEventArgs)
        e.Cancel = _preventExpandCollapse
        _preventExpandCollapse = False
    End Sub
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        Dim timeSinceLastMouseDownMS As Integer = CInt(DateTime.Now.Subtract(_lastMouseDown).TotalMilliseconds)
        ' For example, with a 500 ms double-click time, a second press 300 ms after the first sets
        ' the flag and a press 800 ms after it clears the flag.
        _preventExpandCollapse = CBool((If((timeSinceLastMouseDownMS < SystemInformation.DoubleClickTime), 1, 0)))
        _lastMouseDown = DateTime.Now
        MyBase.OnMouseDown(e)
    End Sub
#End Region

    ''' <summary>
    ''' Makes one canvas object the only edit-visible child of its parent, then rebuilds that
    ''' parent's subtree so only the shown canvas object gets its children built.
    ''' </summary>
    Protected Sub ShowCanvaObjectNode(ByRef node As LMElementNode)
        Dim parentNode As LMElementNode = GetNodeByName(node.GetParentName())

        ' Every sibling, including the chosen node, is first set to hidden (0), and the chosen
        ' node is then set to visible.
        For Each child As LMElementNode In parentNode.Nodes
            Kernel.SetEditVisibleStateToObject(child.Name, 0)
        Next
        Kernel.SetEditVisibleStateToObject(node.Name, &H1)
        Kernel.ActiveParent = node.Name
        ' The rebuild replaces the parent's child nodes with new objects, so the map is refreshed
        ' right after, and earlier references to those children no longer point at nodes in the
        ' tree.
        parentNode.BuildChildrenNodes()
        parentNode.ExpandAll()
        UpdateFlattenNodes()
        ' Selection in the element control is cleared and then set to the parent, which makes it
        ' reselect even when the parent was already selected.
        KernelCtx.FormApp.m_UcElement.SwapSelectedObject(Nothing)
        KernelCtx.FormApp.m_UcElement.SwapSelectedObject(parentNode.Name)
    End Sub

    ''' <summary>
    ''' On losing focus, the kernel's current selection is applied to the tree unless suppressed,
    ''' there is no kernel, or the kernel reports nothing selected.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        MyBase.OnLeave(e)
        If m_ignoreLosFocus Then
            Return
        End If
        If Kernel Is Nothing Then
            Return
        End If
        Dim selectedItems As String()
        Kernel.GetListNameSelect(selectedItems)
        ' An empty kernel selection leaves the tree selection unchanged instead of clearing it.
        If selectedItems Is Nothing OrElse selectedItems.Length <= 0 Then
            Return
        End If
        UpdateSelectedNodes(selectedItems)
    End Sub
End Class
