''' <summary>
''' Each instance is one row of a UCObjectTree. The row is tied to a slot in the tree's parallel
''' arrays (m_names, m_hbitmaps, m_checksedit, m_checkslock, m_isgroup) through m_idx, and to a
''' kernel object looked up by the node's Text. Layout helpers turn tree depth and group mode into
''' widths and hit rectangles. PaintNode uses those same offsets to draw the background, thumbnail,
''' name and info text, connector lines, expand box and state icons, and it reads the kernel's
''' selection list on every paint. The visibility and lock setters write both to the kernel and to
''' the tree arrays between undo marks. AllowUp, AllowDown and the MouseIsOver functions decide from
''' the object's siblings whether the up and down controls apply. Thumbnails and info text are
''' fetched on first use and then cached on the node.
''' </summary>
Public Class LMObjectNode
    Inherits TreeNode
    Private m_kernel As LMHypKernelWrp11.CLMKernel
    Private m_tree As UCObjectTree
    ''' <summary>
    ''' Slot in the tree's parallel arrays; -1 means the node has no slot, and the m_hbitmap,
    ''' m_locked, m_editvis and GetWidth members then return fixed defaults instead of indexing.
    ''' </summary>
    Private m_idx As Integer
    Private m_expanded As Boolean = True
    ''' <summary>
    ''' Nothing means the info text has not been fetched yet; XtraInfo fills it on first read.
    ''' </summary>
    Private m_XtraInfo As String = Nothing
    Private m_img As Image = Nothing
    Public lastUpValue As Integer = -1
    Public lastDownValue As Integer = -1
    Public lastHoverValue As Boolean = False
    '#Region "GetHandleInformationProto"
    Public Declare Function GetHandleInformation Lib "kernel32" (ByVal hObject As Integer, ByVal lpdwFlags As Integer) As Integer
    ''' <summary>
    ''' bmp uses this to release the HBITMAP previously stored in m_tree.m_hbitmaps before a new
    ''' handle replaces it.
    ''' </summary>
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    '#End Region

    Public ReadOnly Property GetIndex() As Integer
        Get
            GetIndex = m_idx
        End Get
    End Property

    ''' <summary>
    ''' Reads this node's HBITMAP from the tree array, or 0 when there is no slot.
    ''' </summary>
    Private ReadOnly Property m_hbitmap() As Integer
        Get
            If m_idx = -1 Then Return 0
            m_hbitmap = m_tree.m_hbitmaps(m_idx)
        End Get
    End Property

    Private ReadOnly Property m_locked() As Integer
        Get
            If m_idx = -1 Then Return 0
            m_locked = m_tree.m_checkslock(m_idx)
        End Get
    End Property

    ''' <summary>
    ''' With no slot the node counts as visible (1), while m_locked above reports 0 (not locked).
    ''' </summary>
    Private ReadOnly Property m_editvis() As Integer
        Get
            If m_idx = -1 Then Return 1
            m_editvis = m_tree.m_checksedit(m_idx)
        End Get
    End Property

    ''' <summary>
    ''' The id must be a valid index into tree.m_names, because Text is taken from that array.
    ''' </summary>
    Public Sub New(ByRef k As LMHypKernelWrp11.CLMKernel, ByVal tree As UCObjectTree, ByVal id As Integer)
        MyBase.New()
        m_kernel = k
        m_tree = tree
        m_idx = id
        m_expanded = True
        ' With no tree the node gets this fixed text and m_tree stays Nothing, so members that
        ' read m_tree's arrays must not be called on such a node.
        If tree Is Nothing Then Text = "BIDON" : Exit Sub
        Text = tree.m_names(id)
    End Sub

    Public Property IsExpanded() As Boolean
        Get
            Return m_expanded
        End Get
        Set(ByVal Value As Boolean)
            m_expanded = Value
        End Set
    End Property

    ''' <summary>
    ''' Horizontal step per tree level: 10 px in group mode and 25 px otherwise. GetWidth, PaintNode
    ''' and the rectangle helpers all use it, so they stay aligned.
    ''' </summary>
    Private Function GetIndentation(ByVal groupMode As Boolean) As Integer
        If (groupMode) Then
            Return 10
        Else
            Return 25
        End If
    End Function

    Private Function GetUpIndent() As Integer
        Return (m_tree.Width - 60)
    End Function

    Private Function GetDownIndent() As Integer
        Return (m_tree.Width - 32)
    End Function

    Private Function GetOeilIndent(ByVal groupMode As Boolean) As Integer
        If (groupMode) Then
            Return 12
        Else
            Return 22
        End If
    End Function

    Private Function GetCadenasIndent(ByVal groupMode As Boolean) As Integer
        If (groupMode) Then
            Return 30
        Else
            Return 40
        End If
    End Function

    ''' <summary>
    ''' The height depends only on whether the slot is a group (19 px) or an object (36 px);
    ''' groupMode is accepted but not read.
    ''' </summary>
    Public Function GetHeight(ByVal groupMode As Boolean) As Integer
        If (m_tree.m_isgroup(m_idx)) Then
            GetHeight = 19
        Else
            GetHeight = 36
        End If
    End Function

    ''' <summary>
    ''' Mirrors PaintNode's text position: level indentation, +80 for nodes not directly under the
    ''' root, a 5 px gap, a 32 px icon and a 4 px gap, plus the wider of the name and info text. For
    ''' example, at GetLevel 2 in normal mode: 50 + 80 + 5 + 32 + 4 = 171 px before the text.
    ''' </summary>
    Public Function GetWidth(ByVal groupMode As Boolean) As Integer
        Dim imageWidth As Integer
        If (m_idx = -1) Then
            GetWidth = 0
            Exit Function
        End If
        If m_kernel Is Nothing Then
            GetWidth = 0
            Exit Function
        End If

        imageWidth = 32
        ' Width taken up by the indentation of this node's depth.
        Dim nameLength As Integer = (GetLevel() * GetIndentation(groupMode))
        Dim iconLength As Integer
        ' Children of the root start their icon at the indentation itself, with no extra column.
        If (Parent Is GetRootNode()) Then
            iconLength = nameLength
        Else
            iconLength = (nameLength + 80)
        End If
        Dim allLength As Integer = (iconLength + 5)
        allLength = (allLength + imageWidth + 4)

        ' The fonts match those PaintNode draws with (size 9 for the name, 8 italic for the info),
        ' so the measured widths agree with what is painted.
        Dim fontNom As New Font(m_kernel.GetEditFont, 9)
        Dim fontXtra As New Font(m_kernel.GetEditFont, 8, FontStyle.Italic)
        Dim g As Graphics = Graphics.FromHwnd(m_tree.Handle)
        Dim xtraSize As SizeF
        Dim nomSize As SizeF = g.MeasureString(Text, fontNom)
        Dim size As Integer = nomSize.Width
        ' Reading XtraInfo here can trigger its lazy fetch from the kernel object.
        If XtraInfo <> "" Then
            xtraSize = g.MeasureString(XtraInfo, fontXtra)
            If xtraSize.Width > size Then size = xtraSize.Width
        End If

        ' The Graphics and both fonts are created per call, so they are disposed before returning.
        g.Dispose() : fontNom.Dispose() : fontXtra.Dispose()
        GetWidth = size + allLength
    End Function

    ''' <summary>
    ''' TreeNode.Level counts parents, so a direct child of a parentless root reports 0 here.
    ''' </summary>
    Public Function GetLevel() As Integer
        GetLevel = (Level - 1)
    End Function

    Public Function GetExpandRect(ByVal groupMode As Boolean) As Rectangle
        ' Centres a 9x9 box on the column one level deeper than this node. VB rounds the Double
        ' coordinates to even when converting them to Integer: at GetLevel 1 in normal mode X is
        ' 50 - 4.5 = 45.5, which becomes 46, and Y in a 36 px row is 18 - 4.5 = 13.5, which
        ' becomes 14.
        GetExpandRect = New Rectangle(((GetLevel() + 1) * GetIndentation(groupMode)) - 4.5, ((GetHeight(groupMode) / 2) - 4.5), 9, 9)
    End Function

    ''' <summary>
    ''' The 15x15 box sits one level deeper than the node, plus GetOeilIndent. At GetLevel 0 in
    ''' normal mode X = 25 + 22 = 47, and Y = 18 - 7.5 = 10.5, which rounds to 10. For a group row
    ''' in group mode X = 10 + 12 = 22 and Y = 9.5 - 7.5 = 2.
    ''' </summary>
    Public Function GetOeilRect(ByVal groupMode As Boolean) As Rectangle
        GetOeilRect = New Rectangle((((GetLevel() + 1) * GetIndentation(groupMode)) + GetOeilIndent(groupMode)), ((GetHeight(groupMode) / 2) - 7.5), 15, 15)
    End Function

    Public Function GetCadenasRect(ByVal groupMode As Boolean) As Rectangle
        GetCadenasRect = New Rectangle((((GetLevel() + 1) * GetIndentation(groupMode)) + GetCadenasIndent(groupMode)), ((GetHeight(groupMode) / 2) - 7.5), 15, 15)
    End Function

    ''' <summary>
    ''' The up and down boxes are anchored to the tree's right edge (Width - 60 and Width - 32), not
    ''' to the node's depth. Y is 7 in a 36 px row; in a 19 px row it is -1.5, which rounds to -2.
    ''' </summary>
    Public Function GetUpRect(ByVal groupMode As Boolean) As Rectangle
        GetUpRect = New Rectangle(GetUpIndent, ((GetHeight(groupMode) / 2) - 11), 22, 22)
    End Function

    Public Function GetDownRect(ByVal groupMode As Boolean) As Rectangle
        GetDownRect = New Rectangle(GetDownIndent, ((GetHeight(groupMode) / 2) - 11), 22, 22)
    End Function

    ''' <summary>
    ''' Looks the object up by the node's Text and returns whatever the kernel fills in, which may
    ''' be Nothing.
    ''' </summary>
    Public Function GetObject() As LMHypKernelWrp11.CLMObject
        Dim objremds As LMHypKernelWrp11.CLMObject = Nothing
        m_kernel.GetObjectFromName(Text, objremds)
        GetObject = objremds
    End Function

    ''' <summary>
    ''' Any object whose dllname is exactly "LMCanvas.DLL" (case-sensitive) counts as a container; a
    ''' name with no object gives False.
    ''' </summary>
    Public Function IsContainerObject(ByVal name As String) As Boolean
        Dim obj As LMHypKernelWrp11.CLMObject = Nothing
        m_kernel.GetObjectFromName(name, obj)
        If (obj Is Nothing) Then
            Return (False)
        End If

        If obj.dllname = "LMCanvas.DLL" Then
            Return (True)
        Else
            Return (False)
        End If
    End Function

    Public Function IsCanvasObject() As Boolean
        Return (IsContainerObject(Text))
    End Function

    ''' <summary>
    ''' The cached bitmap wrapper for this node; Nothing forces the next bmp read to rebuild it from
    ''' m_tree.m_hbitmaps.
    ''' </summary>
    Dim m_bmp As LMUtilRes11.CBmp = Nothing
    Public Property bmp() As Bitmap
        Get
            ' Once built, the wrapper is reused, and each read returns GetCopyBitmap's result.
            If m_bmp IsNot Nothing Then
                '/!\
                Return (m_bmp.GetCopyBitmap)
                '/!\
            End If

            ' Unlike m_hbitmap, this indexes the array directly, so m_idx must be a valid slot.
            Dim hbmp As Integer = m_tree.m_hbitmaps(m_idx)

            m_bmp = New LMUtilRes11.CBmp
            Dim tentative As Boolean = False
            ' The loop makes at most two attempts. The first loads from the stored handle (or
            ' clears when it is 0); if the wrapper is not Active, a 32x32 thumbnail is requested
            ' from the kernel object and the loop retries. A second failure returns Nothing.
            While True
                Try
                    If (hbmp <> 0) Then
                        Dim pHBitmap As IntPtr = New IntPtr(hbmp)
                        m_bmp.FromHBitmap(pHBitmap)
                    Else
                        m_bmp.Clear()
                    End If
                Catch
                End Try
                ' Exceptions from FromHBitmap are swallowed above, so Active is the only signal of
                ' success.
                Select Case m_bmp.Active
                    Case True
                        Exit While
                    Case Else
                        If tentative = True Then
                            Return Nothing
                        End If
                        tentative = True
                        ' With no kernel object there is nothing to ask for a thumbnail, so an
                        ' empty 32x32 24bpp bitmap is returned and m_bmp is not made Active.
                        Dim o As LMHypKernelWrp11.CLMObject = GetObject()
                        If (o Is Nothing) Then
                            Return New Bitmap(32, 32, Imaging.PixelFormat.Format24bppRgb)
                        End If

                        hbmp = o.GetThumnail(32, 32)
                        ' A zero thumbnail handle is written back as 0, so the retry clears the
                        ' wrapper and then returns Nothing.
                        If (hbmp = 0) Then
                            m_tree.m_hbitmaps(m_idx) = hbmp
                        Else
                            ' The thumbnail is converted through a managed Bitmap and stored as a
                            ' new handle from GetHbitmap; the old array handle is deleted first so
                            ' it is not left behind.
                            Dim img As Bitmap = Bitmap.FromHbitmap(hbmp)
                            If m_tree.m_hbitmaps(m_idx) <> 0 Then DeleteObject(m_tree.m_hbitmaps(m_idx))
                            m_tree.m_hbitmaps(m_idx) = img.GetHbitmap()
                            img.Dispose()
                        End If
                End Select
            End While

            ' Magenta is set as the transparent colour only when loading succeeded.
            If m_bmp.Active() = True Then
                m_bmp.SetTransparentColorEnable(Color.Magenta)
            End If

            '/!\
            Return (m_bmp.GetCopyBitmap)
            '/!\
        End Get
        Set(ByVal value As Bitmap)
            ' The assigned value is ignored; any assignment just drops the cache so the next read
            ' reloads from the tree's handle.
            m_bmp = Nothing
        End Set
    End Property
    ''' <summary>
    ''' The info text is read once from the object and cached. Text longer than 70 characters is cut
    ''' to 70 plus "...", so a 100-character Info becomes 73 characters.
    ''' </summary>
    Public Property XtraInfo() As String
        Get
            If m_XtraInfo IsNot Nothing Then Return m_XtraInfo
            Dim o As LMHypKernelWrp11.CLMObject = GetObject()
            ' The empty result is not cached, so a missing object is looked up again on every
            ' read.
            If (o Is Nothing) Then Return ""
            Dim retour As String = o.Info
            If retour.Length > 70 Then
                retour = retour.Substring(0, 70) & "..."
            End If
            m_XtraInfo = retour
            Return m_XtraInfo
        End Get
        Set(ByVal Value As String)
            m_XtraInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' True when this node's name equals the first entry of the kernel's selection list; with
    ''' nothing selected it is False.
    ''' </summary>
    Public ReadOnly Property IsMaster() As Boolean
        Get
            Dim s() As String
            m_kernel.GetListNameSelect(s)
            If s Is Nothing Then Return False
            If s(0) = m_tree.m_names(m_idx) Then Return True
            Return False
        End Get
    End Property

    Public Property IsVisible() As Boolean
        Get
            Return (m_tree.m_checksedit(m_idx) <> 0)
        End Get
        Set(ByVal value As Boolean)
            ' The kernel call and the tree array update happen between the undo marks. CInt(True)
            ' is -1 in VB, which is why the getter tests for nonzero rather than for 1.
            m_kernel.UndoPropertyMarkBegin(False)
            m_kernel.SetEditVisibleStateToObject(Text, CInt(value))
            m_tree.m_checksedit(m_idx) = CInt(value)
            m_kernel.UndoPropertyMarkEnd(False)
        End Set
    End Property

    Public Property IsLocked() As Boolean
        Get
            Return (m_tree.m_checkslock(m_idx) <> 0)
        End Get
        Set(ByVal value As Boolean)
            m_kernel.UndoPropertyMarkBegin(False)
            ' The selection is cleared before the lock state changes.
            m_kernel.UnSelectAll()
            m_kernel.SetLockStateToObject(Text, CInt(value))
            m_tree.m_checkslock(m_idx) = CInt(value)
            m_kernel.UndoPropertyMarkEnd(False)
        End Set
    End Property

    ''' <summary>
    ''' Case-insensitive substring test: the pattern "img" matches "Image1". An empty pattern never
    ''' matches.
    ''' </summary>
    Public Function MatchesPattern(ByVal pattern As String) As Boolean
        If pattern = "" Then Return False
        MatchesPattern = CBool(Text.ToUpper().Contains(pattern.ToUpper()))
    End Function

    Private Function GetRootNode() As LMObjectNode
        GetRootNode = m_tree.m_rootNode
    End Function

    ''' <summary>
    ''' All of these must hold: AllowUp passes, the node is the first selected object, and the
    ''' object is not a page, header or footer. Only then is the mouse position tested.
    ''' </summary>
    Public Function MouseIsOverUp() As Boolean
        If AllowUp() = False Then Return False
        If (IsMaster = False) Then
            Return (False)
        End If

        Dim child As LMHypKernelWrp11.CLMObject = GetObject()
        If (child Is Nothing) Then Return (False)
        If (child.dllname.ToUpper() = "LMPAGE.DLL") Then Return (False)
        If (child.dllname.ToUpper() = "LMHEADER.DLL") Then Return (False)
        If (child.dllname.ToUpper() = "LMFOOTER.DLL") Then Return (False)

        Dim ur As Rectangle = GetUpRect(m_tree.m_groupmode)
        Dim pt As Object = m_tree.PointToClient(Form.MousePosition)
        ' The mouse is converted to tree client coordinates. The Y used for the test is
        ' GetNodeY(Me) plus the row height minus the mouse Y, and that point is checked against
        ' GetUpRect's coordinates.
        Dim pointRel As New System.Drawing.Point(pt.X, m_tree.GetNodeY(Me) + GetHeight(m_tree.m_groupmode) - pt.Y)


        Return (GetUpRect(m_tree.m_groupmode).Contains(pointRel))
    End Function

    Public Function MouseIsOverDown() As Boolean
        If AllowDown() = False Then Return False
        If (IsMaster = False) Then
            Return (False)
        End If
        Dim child As LMHypKernelWrp11.CLMObject = GetObject()
        If (child Is Nothing) Then Return (False)
        If (child.dllname.ToUpper() = "LMPAGE.DLL") Then Return (False)
        If (child.dllname.ToUpper() = "LMHEADER.DLL") Then Return (False)
        If (child.dllname.ToUpper() = "LMFOOTER.DLL") Then Return (False)

        Dim ur As Rectangle = GetDownRect(m_tree.m_groupmode)
        Dim pt As Object = m_tree.PointToClient(Form.MousePosition)
        Dim pointRel As New System.Drawing.Point(pt.X, m_tree.GetNodeY(Me) + GetHeight(m_tree.m_groupmode) - pt.Y)


        Return (GetDownRect(m_tree.m_groupmode).Contains(pointRel))
    End Function

    ''' <summary>
    ''' Moving up is refused for headers, footers and pages. It is also refused when the object
    ''' cannot be found among its parent's children, or when the previous sibling is a header; a
    ''' first child is allowed.
    ''' </summary>
    Public Function AllowUp() As Boolean
        Dim ci = GetObject()
        If (ci Is Nothing) Then Return (False)

        If (ci.dllname.ToUpper() = "LMHEADER.DLL" Or ci.dllname.ToUpper() = "LMFOOTER.DLL" Or ci.dllname.ToUpper() = "LMPAGE.DLL") Then
            Return False
        End If


        Dim obj As LMHypKernelWrp11.CLMObject
        obj = ci.GetParentObject()
        ' The parent's child names give this object's position, and the loop leaves i at its
        ' index.
        Dim childs() As String : obj.GetChildsName(childs)
        Dim i As Integer = -1
        Dim found As Boolean = False
        For Each c In childs
            i = i + 1
            If (c = ci.objectname) Then
                found = True : Exit For
            End If
        Next

        If (found = False) Then Return (False)
        ' For example, with children {H, A, B} where H's dllname is LMHEADER.DLL, A has i = 1, and
        ' childs(0) is the header, so the result is False.
        If (i - 1) >= 0 Then
            Dim child As LMHypKernelWrp11.CLMObject
            m_kernel.GetObjectFromName(childs(i - 1), child)
            If (child Is Nothing) Then Return (False)
            If (child.dllname.ToUpper() = "LMHEADER.DLL") Then Return (False)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Same scan as AllowUp, but it checks the next sibling and refuses when that sibling is a
    ''' footer; a last child is allowed.
    ''' </summary>
    Public Function AllowDown() As Boolean
        Dim ci = GetObject()
        If (ci Is Nothing) Then Return (False)

        If (ci.dllname.ToUpper() = "LMHEADER.DLL" Or ci.dllname.ToUpper() = "LMFOOTER.DLL" Or ci.dllname.ToUpper() = "LMPAGE.DLL") Then
            Return False
        End If


        Dim obj As LMHypKernelWrp11.CLMObject
        obj = ci.GetParentObject()
        Dim childs() As String : obj.GetChildsName(childs)
        Dim i As Integer = -1
        Dim found As Boolean = False
        For Each c In childs
            i = i + 1
            If (c = ci.objectname) Then
                found = True : Exit For
            End If
        Next

        If (found = False) Then Return (False)
        If (i + 1) < childs.Count Then
            Dim child As LMHypKernelWrp11.CLMObject
            m_kernel.GetObjectFromName(childs(i + 1), child)
            If (child Is Nothing) Then Return (False)
            If (child.dllname.ToUpper() = "LMFOOTER.DLL") Then Return (False)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Draws one row inside bounds. pair chooses the stripe colour, matching highlights the name as
    ''' a search hit, and istarget paints the whole row red. The steps run in order (background,
    ''' image, text, lines, expand box, icons), so later drawing lies on top of earlier drawing.
    ''' </summary>
    Public Sub PaintNode(ByVal graf As Graphics, ByVal bounds As Rectangle, ByVal pair As Boolean, ByVal groupMode As Boolean, ByVal matching As Boolean, ByVal istarget As Boolean)
        Dim fore As Color
        Dim foreBrush As SolidBrush
        Dim iconTextDistance As Integer
        Dim imageWidth As Integer
        Dim XMove As Integer
        Dim YMove As Integer
        Dim IsSelected As Boolean = False
        Dim firstSelect As String = ""
        Dim pId() As String = Nothing
        imageWidth = 32
        IsSelected = False
        iconTextDistance = GetIndentation(groupMode)
        ' The selection is read fresh on each paint; IsSelected is set when Text appears anywhere
        ' in the list.
        m_kernel.GetListNameSelect(pId)
        If (pId IsNot Nothing) Then
            firstSelect = pId(0)

            For Each sel In pId
                If sel = Me.Text Then IsSelected = True : Exit For
            Next
        End If

        '#Region "CalculePosition"
        'Calcule la position de départ du texte et de l'image
        Dim nameLength As Integer = GetLevel() * GetIndentation(groupMode)

        Dim iconLength As Integer

        ' Only top-level non-group rows put the icon at the indentation. Others add 55 in group
        ' mode or 80 otherwise, and 25 less on mobile. At GetLevel 1 in normal mode this gives 25
        ' + 80 = 105, or 80 on mobile.
        If (Parent Is GetRootNode() And m_tree.m_isgroup(m_idx) = 0) Then
            iconLength = nameLength
        Else
            If groupMode = True Then
                iconLength = nameLength + 55
            Else
                iconLength = nameLength + 80
            End If
            If LMWebCreatorCommon.CoreCtx.IsMobile Then iconLength = iconLength - 25
        End If
        '#End Region


        '#Region "PaintColor"
        'Dessine la couleur de fond et/ou le cadre des objets
        If IsSelected = True Then
            ' When several objects are selected, the first one gets the darker fill, and also a
            ' black frame when GetNSelect is positive. Other selected rows get the lighter fill.
            If m_tree.m_names(m_idx) = firstSelect AndAlso pId.Count > 1 Then
                Using masterBrush As New SolidBrush(Color.FromArgb(25, 139, 252))
                    graf.FillRectangle(masterBrush, bounds.X, bounds.Y, bounds.Width, bounds.Height)
                End Using
                If (m_kernel.GetNSelect > 0) Then
                    graf.DrawRectangle(Pens.Black, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1)
                End If
            Else
                Using selectedBrush As New SolidBrush(Color.FromArgb(76, 164, 252))
                    graf.FillRectangle(selectedBrush, bounds.X, bounds.Y, bounds.Width, bounds.Height)
                End Using
            End If
            fore = SystemColors.HighlightText
        Else
            ' Unselected group rows get a flat fill with rules at their top and bottom edges
            ' instead of the alternating stripe.
            If m_tree.m_isgroup(m_idx) Then
                Using groupBrush As New SolidBrush(Color.FromArgb(255, 255, 225)), groupPen As New Pen(Color.FromArgb(128, 128, 112))
                    graf.FillRectangle(groupBrush, bounds.X, bounds.Y, bounds.Width, bounds.Height)
                    graf.DrawLine(groupPen, bounds.X, bounds.Y, bounds.X + bounds.Width, bounds.Y)
                    graf.DrawLine(groupPen, bounds.X, bounds.Y + bounds.Height - 1, bounds.X + bounds.Width, bounds.Y + bounds.Height - 1)
                End Using
            Else
                If pair = True Then
                    graf.FillRectangle(Brushes.White, bounds.X, bounds.Y, bounds.Width, bounds.Height)
                Else
                    Using stripeBrush As New SolidBrush(Color.FromArgb(239, 246, 253))
                        graf.FillRectangle(stripeBrush, bounds.X, bounds.Y, bounds.Width, bounds.Height)
                    End Using
                End If
            End If
            fore = SystemColors.WindowText
        End If
        ' The target highlight overrides every background chosen above.
        If (istarget) Then
            graf.FillRectangle(Brushes.Red, bounds.X, bounds.Y, bounds.Width, bounds.Height)
            fore = SystemColors.HighlightText
        End If
        '#End Region


        '#Region "PaintImages"
        XMove = bounds.X + iconLength
        YMove = bounds.Y + 1 'COMPATIBLE GROUPE

        ' Groups draw no thumbnail, and imageWidth drops to 0 so their text moves left by the icon
        ' width.
        If (Not m_tree.m_isgroup(m_idx)) Then
            Dim target As New Rectangle(XMove + 5, YMove, imageWidth, imageWidth)
            Dim imgb As Bitmap = Me.bmp
            If (imgb Is Nothing = False) Then
                graf.DrawImage(imgb, target, 0, 0, imgb.Width, imgb.Height, GraphicsUnit.Pixel)
            End If
        Else
            imageWidth = 0
        End If

        '#End Region


        '#Region "Paint Text"
        XMove = bounds.X + iconLength + 5 + imageWidth + 4
        YMove = bounds.Y + 1 'COMPATIBLE GROUPE

        Dim fontNom As New Font(m_kernel.GetEditFont, 9)
        Dim fontXtra As New Font(m_kernel.GetEditFont, 8, FontStyle.Italic)
        foreBrush = New SolidBrush(fore)
        Dim nomSize As SizeF = graf.MeasureString(Text, fontNom)
        ' With info text the row holds two lines: the name at +2 and the italic info at +18.
        If XtraInfo <> "" Then
            YMove = bounds.Y + 2

            ' A search hit gets a red box sized from the name's measured width and height, with
            ' the name drawn in white.
            If matching = True Then
                graf.FillRectangle(Brushes.Red, New Rectangle(XMove - 3, YMove + 1, nomSize.Width + 6, nomSize.Height + 1))
                graf.DrawString(Me.Text, fontNom, Brushes.White, XMove, YMove)
            Else
                graf.DrawString(Me.Text, fontNom, foreBrush, XMove, YMove)
            End If
            YMove = bounds.Y + 18
            graf.DrawString(XtraInfo, fontXtra, foreBrush, XMove, YMove)
        Else
            ' Group rows without info draw the name in bold at +1; the red box still uses the
            ' regular font's measurement.
            If m_tree.m_isgroup(m_idx) Then
                YMove = bounds.Y + 1
                Dim fontNomGroup As New Font(m_kernel.GetEditFont, 9, FontStyle.Bold)
                If matching = True Then
                    graf.FillRectangle(Brushes.Red, New Rectangle(XMove - 3, YMove + 1, nomSize.Width + 6, nomSize.Height + 1))
                    graf.DrawString(Me.Text, fontNomGroup, Brushes.White, XMove, YMove)
                Else
                    graf.DrawString(Me.Text, fontNomGroup, foreBrush, XMove, YMove)
                End If
                fontNomGroup.Dispose()
            Else
                ' Plain object rows with no info draw the single name line at +10.
                YMove = bounds.Y + 10

                If matching = True Then
                    graf.FillRectangle(Brushes.Red, New Rectangle(XMove - 3, YMove + 1, nomSize.Width + 6, nomSize.Height + 1))
                    graf.DrawString(Me.Text, fontNom, Brushes.White, XMove, YMove)
                Else
                    graf.DrawString(Me.Text, fontNom, foreBrush, XMove, YMove)
                End If
            End If
        End If
        fontNom.Dispose() : fontXtra.Dispose() : foreBrush.Dispose()
        '#End Region


        '#Region "PaintLines"
        If Not groupMode Then
            Dim graisPen As Object = New System.Drawing.Pen(Color.FromArgb(193, 193, 193), 1)
            ' Connector lines are drawn only outside group mode; lineY is the vertical middle of
            ' the row.
            Dim lineY As Integer = bounds.Y + Int(bounds.Height / 2)
            If (Parent Is GetRootNode() = False) Then
                graf.DrawLine(CType(graisPen, Pen), bounds.X + nameLength - 0, lineY, bounds.X + iconLength + 5, lineY)
            End If

            ' A non-group node not under the root draws a vertical line at its own column: the
            ' full row height, or only down to the middle when it is its parent's last child.
            If Not (Parent Is GetRootNode()) And Not (m_tree.m_isgroup(m_idx)) Then
                If Parent IsNot Nothing And Parent.LastNode Is Me Then
                    graf.DrawLine(CType(graisPen, Pen), bounds.X + nameLength - 0, bounds.Y, bounds.X + nameLength - 0, lineY)
                Else
                    graf.DrawLine(CType(graisPen, Pen), bounds.X + nameLength - 0, bounds.Y, bounds.X + nameLength - 0, bounds.Y + bounds.Height)
                End If
            End If

            ' An expanded node with children starts its children's vertical line at the middle of
            ' the row, one indentation step to the right.
            If Nodes.Count <> 0 And IsExpanded And Not (Parent Is GetRootNode()) Then
                graf.DrawLine(CType(graisPen, Pen), bounds.X + nameLength + iconTextDistance, lineY, bounds.X + nameLength + iconTextDistance, bounds.Bottom)
            End If

            ' Each ancestor that is not its parent's last child draws a full-height line at its
            ' column, continuing the branches that go on below this row. The walk stops at the
            ' parentless root, and every ancestor must be an LMObjectNode.
            Dim node As LMObjectNode = Me.Parent
            Do While (Not node Is Nothing)
                If (node.Parent Is Nothing) Then Exit Do
                Dim parentColumn As Integer = bounds.X + (node.GetLevel() * iconTextDistance) - 0
                If node.Parent.LastNode IsNot node Then
                    graf.DrawLine(CType(graisPen, Pen), parentColumn, bounds.Y, parentColumn, bounds.Y + bounds.Height)
                End If
                node = node.Parent
            Loop
        End If
        '#End Region


        '#Region "PaintBrique"
        If ((m_tree.m_isgroup(m_idx) Or (GetRootNode.Nodes.Count > 0 AndAlso Not Me Is GetRootNode.Nodes(0))) AndAlso _
            (Nodes.Count > 0) AndAlso IsCanvasObject() = False) Then
            ' The expand box is drawn for nodes with children that are not canvas objects and are
            ' either groups or not the root's first child. The image index follows IsExpanded: 0
            ' when expanded and 1 when collapsed.
            XMove = bounds.X + GetExpandRect(groupMode).X
            YMove = bounds.Y + GetExpandRect(groupMode).Y
            If IsExpanded Then
                graf.DrawImage(m_tree.ImageListPlusMoins.Images(0), New Point(XMove, YMove))
            Else
                graf.DrawImage(m_tree.ImageListPlusMoins.Images(1), New Point(XMove, YMove))
            End If
        End If
        '#End Region

        '#Region "PaintOeilCadenas"
        If LMWebCreatorCommon.CoreCtx.IsMobile = False Then
            ' Outside mobile mode, every row except the root's first child shows the visibility
            ' icon, and group rows always show it.
            If (Me Is GetRootNode.Nodes(0) = False) Or m_tree.m_isgroup(m_idx) Then
                XMove = bounds.X + GetOeilRect(groupMode).X
                YMove = bounds.Y + GetOeilRect(groupMode).Y
                ' Canvas objects show image 4 only while visible and never get a lock icon; other
                ' objects show 0 or 1 for visibility and 3 or 2 for the lock.
                Select Case IsCanvasObject()
                    Case True
                        If (IsVisible) Then
                            graf.DrawImage(m_tree.ImageListOeilCadenas.Images(4), New Point(XMove, YMove))
                        End If
                    Case Else
                        If IsVisible Then
                            graf.DrawImage(m_tree.ImageListOeilCadenas.Images(0), New Point(XMove, YMove))
                        Else
                            graf.DrawImage(m_tree.ImageListOeilCadenas.Images(1), New Point(XMove, YMove))
                        End If
                End Select

                If IsCanvasObject() = False Then
                    XMove = bounds.X + GetCadenasRect(groupMode).X
                    YMove = bounds.Y + GetCadenasRect(groupMode).Y
                    If IsLocked Then
                        graf.DrawImage(m_tree.ImageListOeilCadenas.Images(3), New Point(XMove, YMove))
                    Else
                        graf.DrawImage(m_tree.ImageListOeilCadenas.Images(2), New Point(XMove, YMove))
                    End If
                End If
            End If
        Else
            ' In mobile mode the state icons are replaced by up and down controls, shown only on
            ' the first selected object when it is not a page.
            Dim child As LMHypKernelWrp11.CLMObject = GetObject()
            If (child IsNot Nothing) Then
                If (IsMaster = True And child.dllname <> "LMPAGE.DLL") Then
                    Dim ur As Rectangle = GetUpRect(groupMode)
                    Dim dr As Rectangle = GetDownRect(groupMode)
                    ' The hover test builds the same relative point as MouseIsOverUp and
                    ' MouseIsOverDown, so the highlighted image appears where those functions
                    ' report a hit.
                    Dim pt As Object = m_tree.PointToClient(Form.MousePosition)
                    Dim pointRel As New System.Drawing.Point(pt.X, m_tree.GetNodeY(Me) + GetHeight(m_tree.m_groupmode) - pt.Y)

                    ' Each control is drawn only if its move is allowed: images 1 and 0 are the
                    ' hovered and normal up images, and images 3 and 2 the down ones.
                    If (AllowUp()) Then
                        Dim br As Rectangle = GetUpRect(m_tree.m_groupmode)
                        If (br.Contains(pointRel)) Then
                            graf.DrawImage(m_tree.ImageList1.Images(1), ur.X, bounds.Y + ur.Y)
                        Else
                            graf.DrawImage(m_tree.ImageList1.Images(0), ur.X, bounds.Y + ur.Y)
                        End If
                    End If

                    If (AllowDown()) Then
                        If (GetDownRect(m_tree.m_groupmode).Contains(pointRel)) Then
                            graf.DrawImage(m_tree.ImageList1.Images(3), dr.X, bounds.Y + dr.Y)
                        Else
                            graf.DrawImage(m_tree.ImageList1.Images(2), dr.X, bounds.Y + dr.Y)
                        End If
                    End If
                End If
            End If

        End If
        '#End Region

    End Sub
End Class
