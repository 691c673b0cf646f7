' Stand-in for the maker's page-engine kernel wrapper LMHypKernelWrp11 (not to be had): an in-memory model of the open project (pages, objects, selection, undo) and the calls that change it.
Imports LMHypPageWRP11

Namespace Global.LMHypKernelWrp11

    Partial Public Class CLMKernel
        Implements IDisposable

        Private m_project As CLMProject
        Private m_page As CLMPage
        Private ReadOnly m_selection As New List(Of String)
        Private ReadOnly m_undo As New List(Of String)
        Private m_undoDepth As Integer
        Private m_modified As Boolean
        Private Shared m_clipboard As String
        Private m_gridW As Integer = 10
        Private m_gridH As Integer = 10
        Private m_gridActive As Integer

        Public Property ActiveParent As String = ""

        Friend Event ModelChanged As EventHandler

        Public Sub New()
            m_project = New CLMProject(Me)
        End Sub

        Friend ReadOnly Property Page As CLMPage
            Get
                Return m_page
            End Get
        End Property

        Friend ReadOnly Property Project As CLMProject
            Get
                Return m_project
            End Get
        End Property

        Friend Sub Changed()
            m_modified = True
            RaiseEvent ModelChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub SelectionChanged()
            RaiseEvent ModelChanged(Me, EventArgs.Empty)
        End Sub

        Friend Function PageObjects() As List(Of CLMObject)
            If m_page Is Nothing Then Return New List(Of CLMObject)
            Return m_page.Objects
        End Function

        Friend Function FindObject(name As String) As CLMObject
            If m_page Is Nothing OrElse name Is Nothing Then Return Nothing
            If String.Equals(name, m_page.objectname, StringComparison.OrdinalIgnoreCase) Then Return m_page
            Return m_page.Objects.FirstOrDefault(Function(o) String.Equals(o.objectname, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Function IsNameSelected(name As String) As Boolean
            Return m_selection.Contains(name, StringComparer.OrdinalIgnoreCase)
        End Function

        Private Function Selected() As List(Of CLMObject)
            Return m_selection.Select(Function(n) FindObject(n)).Where(Function(o) o IsNot Nothing AndAlso Not o.IsRoot).ToList()
        End Function

        ' ---- objects ----

        Public Function AddObjectNoDlgDim0(type As String) As String
            If m_page Is Nothing Then Return ""
            PushUndo()
            Dim baseName = StrConv(If(type.StartsWith("LM", StringComparison.OrdinalIgnoreCase), type.Substring(2), type), VbStrConv.ProperCase)
            Dim n = 1
            While FindObject(baseName & n) IsNot Nothing
                n += 1
            End While
            Dim o = NewObject(type, baseName & n)
            Dim parent = FindObject(ActiveParent)
            If parent IsNot Nothing AndAlso parent.IsCanBeParent AndAlso Not parent.IsRoot Then o.ParentName = parent.objectname
            If o.NeedTextToolbar Then o.h = 50
            o.x = 20 + 10 * (m_page.Objects.Count Mod 20)
            o.y = 20 + 10 * (m_page.Objects.Count Mod 20)
            m_page.Objects.Add(o)
            m_selection.Clear()
            m_selection.Add(o.objectname)
            Changed()
            Return o.objectname
        End Function

        Friend Function NewObject(type As String, name As String) As CLMObject
            Select Case type.ToUpperInvariant()
                Case "LMMENUSYSTEM" : Return New LMHypMenuSystemWRP11.CLMMenuSystem(Me, type, name)
                Case Else : Return If(CLMObject.TextTypes.Contains(type.ToUpperInvariant()), New LMHypObjTextWrp11.CLMObjText(Me, type, name), New CLMObject(Me, type, name))
            End Select
        End Function

        Public Sub GetObjectFromName(name As String, ByRef obj As CLMObject)
            obj = FindObject(name)
        End Sub

        Public Sub GetObjectPropertiesFromName(name As String, ByRef props As Object)
            Dim o = FindObject(name)
            If o Is Nothing Then
                props = Nothing
            ElseIf o.IsRoot Then
                props = New LMWebCreatorPageRes11.NETComClass(o)
            ElseIf o.dllname = "LMTXT.DLL" Then
                props = New LMWebCreatorTxtRes11.NETComClass(o)
            Else
                props = Nothing
            End If
        End Sub

        Public Function GetPageObjectName() As String
            Return If(m_page Is Nothing, "", m_page.objectname)
        End Function

        Public Sub GetListObjectName(ByRef names As String())
            If m_page Is Nothing Then
                names = Nothing
                Return
            End If
            names = {m_page.objectname}.Concat(m_page.Objects.Select(Function(o) o.objectname)).ToArray()
        End Sub

        ''' <summary>Page first, then each object after its parent (depth first, front to back).</summary>
        Public Sub GetListObjectNameTree(ByRef names As String(), ByRef editVisible As Integer(), ByRef locked As Integer(), ByRef bitmaps As Integer(), width As Integer, height As Integer, ByRef parents As String(), ByRef groupNames As String(), ByRef isGroup As Integer())
            If m_page Is Nothing Then
                names = Nothing
                Return
            End If
            Dim list As New List(Of CLMObject) From {m_page}
            AddTree(m_page, list)
            list.AddRange(m_page.Objects.Where(Function(o) Not list.Contains(o)))
            names = list.Select(Function(o) o.objectname).ToArray()
            editVisible = list.Select(Function(o) If(o.Visible, 1, 0)).ToArray()
            locked = list.Select(Function(o) If(o.Locked, 1, 0)).ToArray()
            bitmaps = list.Select(Function(o) 0).ToArray()
            parents = list.Select(Function(o) If(o.IsRoot, "", If(o.ParentName = "", m_page.objectname, o.ParentName))).ToArray()
            groupNames = list.Select(Function(o) o.groupName).ToArray()
            isGroup = list.Select(Function(o) If(o.isGroup, 1, 0)).ToArray()
        End Sub

        Private Sub AddTree(parent As CLMObject, list As List(Of CLMObject))
            For Each c In parent.Children()
                list.Add(c)
                AddTree(c, list)
            Next
        End Sub

        Public Sub SetEditVisibleStateToObject(name As String, state As Integer)
            Dim o = FindObject(name)
            If o Is Nothing Then Return
            o.Visible = (state <> 0)
            Changed()
        End Sub

        Public Sub SetLockStateToObject(name As String, state As Integer)
            Dim o = FindObject(name)
            If o Is Nothing Then Return
            o.Locked = (state <> 0)
            Changed()
        End Sub

        Public Sub ReflectSizeChange(name As String)
            Changed()
        End Sub

        Public Sub ReflectPropertyChange(name As String)
            Changed()
        End Sub

        Public Sub UpdateWindows()
            SelectionChanged()
        End Sub

        Public Sub PlaceFloatingBoxs()
            If m_page Is Nothing Then Return
            For Each o In m_page.Objects
                Dim p = o.GetParentObject()
                If p Is Nothing Then Continue For
                If o.IsFullWidth <> 0 OrElse o.DockInParent <> 0 Then
                    o.x = 0
                    o.w = p.w
                End If
                ' Docked at the top (1) or the bottom (2) of the parent, with its own height.
                If o.DockInParent <> 0 Then o.y = If(o.DockInParent = 2, p.h - o.h, 0)
            Next
            SelectionChanged()
        End Sub

        Public Sub ZorderUP(name As String)
            MoveZ(name, 1)
        End Sub

        Public Sub ZorderDOWN(name As String)
            MoveZ(name, -1)
        End Sub

        Private Sub MoveZ(name As String, delta As Integer)
            Dim o = FindObject(name)
            If o Is Nothing OrElse o.IsRoot Then Return
            Dim i = m_page.Objects.IndexOf(o)
            Dim j = i + delta
            If j < 0 OrElse j >= m_page.Objects.Count Then Return
            PushUndo()
            m_page.Objects.RemoveAt(i)
            m_page.Objects.Insert(j, o)
            Changed()
        End Sub

        Friend Sub BringSelectionToFront()
            Dim sel = Selected()
            If sel.Count = 0 Then Return
            PushUndo()
            For Each o In sel
                m_page.Objects.Remove(o)
                m_page.Objects.Add(o)
            Next
            Changed()
        End Sub

        Friend Sub SendSelectionToBack()
            Dim sel = Selected()
            If sel.Count = 0 Then Return
            PushUndo()
            For i = sel.Count - 1 To 0 Step -1
                m_page.Objects.Remove(sel(i))
                m_page.Objects.Insert(0, sel(i))
            Next
            Changed()
        End Sub

        ' ---- selection ----

        Public Function GetNSelect() As Integer
            Return m_selection.Count
        End Function

        Public Sub GetListNameSelect(ByRef names As String())
            names = If(m_selection.Count = 0, Nothing, m_selection.ToArray())
        End Sub

        Public Sub SetListNameSelect(names As String())
            m_selection.Clear()
            If names IsNot Nothing Then m_selection.AddRange(names.Where(Function(n) FindObject(n) IsNot Nothing).Distinct(StringComparer.OrdinalIgnoreCase))
            SelectionChanged()
        End Sub

        Public Sub SelectObjectByName(name As String)
            If FindObject(name) Is Nothing OrElse IsNameSelected(name) Then Return
            m_selection.Add(name)
            SelectionChanged()
        End Sub

        Public Sub UnSelectAll()
            m_selection.Clear()
            SelectionChanged()
        End Sub

        Friend Sub SelectAll()
            m_selection.Clear()
            m_selection.AddRange(PageObjects().Where(Function(o) o.Visible AndAlso Not o.Locked).Select(Function(o) o.objectname))
            SelectionChanged()
        End Sub

        Public Sub DeleteOneSelectObjets(name As String)
            Dim o = FindObject(name)
            If o Is Nothing OrElse o.IsRoot Then Return
            PushUndo()
            RemoveWithChildren(o)
            Changed()
        End Sub

        Private Sub RemoveWithChildren(o As CLMObject)
            For Each c In o.Children()
                RemoveWithChildren(c)
            Next
            m_page.Objects.Remove(o)
            m_selection.RemoveAll(Function(n) String.Equals(n, o.objectname, StringComparison.OrdinalIgnoreCase))
            For Each m In m_page.Objects.Where(Function(x) String.Equals(x.groupName, o.objectname, StringComparison.OrdinalIgnoreCase))
                m.groupName = ""
            Next
        End Sub

        Friend Sub DeleteSelection()
            Dim sel = Selected().Where(Function(o) Not o.Locked).ToList()
            If sel.Count = 0 Then Return
            PushUndo()
            For Each o In sel
                If m_page.Objects.Contains(o) Then RemoveWithChildren(o)
            Next
            Changed()
        End Sub

        Friend Function HitTest(x As Integer, y As Integer) As List(Of String)
            Dim result As New List(Of String)
            For i = PageObjects().Count - 1 To 0 Step -1
                Dim o = m_page.Objects(i)
                If o.Visible AndAlso x >= o.XRelativeToPage AndAlso x < o.XRelativeToPage + o.w AndAlso y >= o.YRelativeToPage AndAlso y < o.YRelativeToPage + o.h Then result.Add(o.objectname)
            Next
            Return result
        End Function

        Public Function LocateElement(x As Integer, y As Integer) As String
            Dim hit = HitTest(x, y).Select(Function(n) FindObject(n)).FirstOrDefault(Function(o) o.IsCanBeParent)
            Return If(hit Is Nothing, GetPageObjectName(), hit.objectname)
        End Function

        ' ---- clipboard ----

        Friend Sub CopySelection()
            Dim sel = Selected()
            If sel.Count = 0 Then Return
            Dim sb As New System.Text.StringBuilder()
            For Each o In sel
                WriteObject(sb, o)
            Next
            m_clipboard = sb.ToString()
            Try
                System.Windows.Forms.Clipboard.SetData("LMHypObjects", m_clipboard)
                If QuaroTor.KernelCtx.HasInstance AndAlso QuaroTor.KernelCtx.FormApp IsNot Nothing Then QuaroTor.KernelCtx.FormApp.m_clipboardFormatID = "LMHypObjects"
            Catch
            End Try
        End Sub

        Friend Function CanPaste() As Boolean
            Return Not String.IsNullOrEmpty(m_clipboard) AndAlso m_page IsNot Nothing
        End Function

        Friend Sub CutSelection()
            CopySelection()
            DeleteSelection()
        End Sub

        Friend Sub PasteClipboard()
            PasteText(m_clipboard, 10, 10)
        End Sub

        Private Sub PasteText(text As String, dx As Integer, dy As Integer)
            If m_page Is Nothing OrElse String.IsNullOrEmpty(text) Then Return
            Dim tmp = IO.Path.GetTempFileName()
            IO.File.WriteAllText(tmp, text)
            Dim sections = LMHypAppWRP11.TextFormat.ReadSections(tmp)
            IO.File.Delete(tmp)
            PushUndo()
            m_selection.Clear()
            Dim renamed As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim pasted As New List(Of CLMObject)
            For Each s In sections.Where(Function(k) k.Key = "object")
                Dim o = ReadObject(s.Value)
                Dim baseName = o.objectname.TrimEnd("0123456789".ToCharArray())
                Dim n = 1
                While FindObject(baseName & n) IsNot Nothing OrElse renamed.ContainsValue(baseName & n)
                    n += 1
                End While
                renamed(o.objectname) = baseName & n
                o.objectname = baseName & n
                pasted.Add(o)
            Next
            For Each o In pasted
                Dim newParent As String = Nothing
                If renamed.TryGetValue(o.ParentName, newParent) Then
                    o.ParentName = newParent
                Else
                    o.ParentName = If(FindObject(o.ParentName) Is Nothing, "", o.ParentName)
                    o.x += dx
                    o.y += dy
                End If
                Dim newGroup As String = Nothing
                If renamed.TryGetValue(o.groupName, newGroup) Then
                    o.groupName = newGroup
                ElseIf FindObject(o.groupName) Is Nothing Then
                    o.groupName = ""
                End If
                m_page.Objects.Add(o)
                m_selection.Add(o.objectname)
            Next
            Changed()
        End Sub

        ''' <summary>Pastes blocks: "REPOSITORY:" then block folders joined with ";".</summary>
        Public Sub PasteFromRepository(center As Boolean, x As Integer, y As Integer, blocks As String)
            If center AndAlso m_page IsNot Nothing Then
                x = m_page.w \ 3
                y = m_page.h \ 3
            End If
            If blocks.StartsWith("REPOSITORY:") Then blocks = blocks.Substring("REPOSITORY:".Length)
            For Each block In blocks.Split(";"c).Where(Function(b) b <> "")
                Dim file = IO.Path.Combine(LocalPath(block), "objects.lmb")
                If IO.File.Exists(file) Then PasteText(IO.File.ReadAllText(file), x, y)
            Next
        End Sub

        ''' <summary>Saves the selection as a new block folder (objects, meta.txt, thumbnail.png) under a project folder's Blocs; returns the block folder.</summary>
        Public Function CopyToRepository(folder As String) As String
            Dim sel = Selected()
            CopySelection()
            If sel.Count = 0 Then Return ""
            Dim block = IO.Path.Combine(LocalPath(folder), "Blocs", "Bloc" & DateTime.Now.ToString("yyyyMMddHHmmss"))
            IO.Directory.CreateDirectory(block)
            Dim left = sel.Min(Function(o) o.x), top = sel.Min(Function(o) o.y)
            Dim tmp = IO.Path.GetTempFileName()
            IO.File.WriteAllText(tmp, m_clipboard)
            Dim sb As New System.Text.StringBuilder()
            For Each s In LMHypAppWRP11.TextFormat.ReadSections(tmp)
                s.Value("x") = CStr(CInt(s.Value("x")) - left)
                s.Value("y") = CStr(CInt(s.Value("y")) - top)
                LMHypAppWRP11.TextFormat.WriteSection(sb, s.Key, s.Value)
            Next
            IO.File.Delete(tmp)
            IO.File.WriteAllText(IO.Path.Combine(block, "objects.lmb"), sb.ToString())
            IO.File.WriteAllText(IO.Path.Combine(block, "meta.txt"), String.Join(", ", sel.Select(Function(o) o.objectname)), System.Text.Encoding.UTF8)
            Using bmp As New Bitmap(200, 200)
                Using g = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    Dim scale = 190.0 / Math.Max(1, Math.Max(sel.Max(Function(o) o.x + o.w) - left, sel.Max(Function(o) o.y + o.h) - top))
                    For Each o In sel
                        g.DrawRectangle(Pens.Gray, CSng(5 + (o.x - left) * scale), CSng(5 + (o.y - top) * scale), CSng(o.w * scale), CSng(o.h * scale))
                    Next
                End Using
                bmp.Save(IO.Path.Combine(block, "thumbnail.png"), Imaging.ImageFormat.Png)
            End Using
            Return block
        End Function

        ' ---- undo ----

        Friend Sub PushUndo()
            If m_page Is Nothing OrElse m_undoDepth > 0 Then Return
            Dim sb As New System.Text.StringBuilder()
            WritePageText(sb, m_page)
            m_undo.Add(sb.ToString())
            If m_undo.Count > 50 Then m_undo.RemoveAt(0)
        End Sub

        Public Sub UndoPropertyMarkBegin(flag As Boolean)
            PushUndo()
            m_undoDepth += 1
        End Sub

        Public Sub UndoPropertyMarkEnd(flag As Boolean)
            If m_undoDepth > 0 Then m_undoDepth -= 1
            Changed()
        End Sub

        Public Sub PushUndoModifyObject(obj As CLMObject, flag As Boolean)
            PushUndo()
        End Sub

        Public Sub PushUndoPalette(flag As Boolean)
            PushUndo()
        End Sub

        Public ReadOnly Property IsUndoEnable As Integer
            Get
                Return If(m_undo.Count > 0, 1, 0)
            End Get
        End Property

        Friend Sub Undo()
            If m_undo.Count = 0 OrElse m_page Is Nothing Then Return
            Dim text = m_undo(m_undo.Count - 1)
            m_undo.RemoveAt(m_undo.Count - 1)
            Dim file = m_page.Filename
            Dim tmp = IO.Path.GetTempFileName()
            IO.File.WriteAllText(tmp, text)
            m_page = ReadPage(tmp)
            IO.File.Delete(tmp)
            m_page.Filename = file
            m_selection.RemoveAll(Function(n) FindObject(n) Is Nothing)
            Changed()
        End Sub

        ' ---- layout ----

        Friend Sub AlignSelection(mode As String)
            Dim sel = Selected()
            If sel.Count < 2 Then Return
            PushUndo()
            Dim r = sel(0)
            For Each o In sel.Skip(1)
                Select Case mode
                    Case "left" : o.x = r.x
                    Case "right" : o.x = r.x + r.w - o.w
                    Case "center" : o.x = r.x + (r.w - o.w) \ 2
                    Case "top" : o.y = r.y
                    Case "bottom" : o.y = r.y + r.h - o.h
                    Case "middle" : o.y = r.y + (r.h - o.h) \ 2
                End Select
            Next
            Changed()
        End Sub

        Friend Sub SameSizeSelection(mode As String)
            Dim sel = Selected()
            If sel.Count < 2 Then Return
            PushUndo()
            For Each o In sel.Skip(1)
                If mode <> "height" Then o.w = sel(0).w
                If mode <> "width" Then o.h = sel(0).h
            Next
            Changed()
        End Sub

        Friend Sub CenterSelection(horizontal As Boolean)
            Dim sel = Selected()
            If sel.Count = 0 Then Return
            PushUndo()
            For Each o In sel
                Dim p = o.GetParentObject()
                If horizontal Then o.x = (p.w - o.w) \ 2 Else o.y = (p.h - o.h) \ 2
            Next
            Changed()
        End Sub

        Friend Sub SpaceSelection(horizontal As Boolean, spacing As Integer)
            Dim sel = Selected()
            If sel.Count < 2 Then Return
            PushUndo()
            sel = If(horizontal, sel.OrderBy(Function(o) o.x), sel.OrderBy(Function(o) o.y)).ToList()
            For i = 1 To sel.Count - 1
                If horizontal Then sel(i).x = sel(i - 1).x + sel(i - 1).w + spacing Else sel(i).y = sel(i - 1).y + sel(i - 1).h + spacing
            Next
            Changed()
        End Sub

        Friend Sub EnlargeSelection(side As String)
            Dim sel = Selected()
            If sel.Count = 0 Then Return
            PushUndo()
            For Each o In sel
                Dim p = o.GetParentObject()
                Select Case side
                    Case "left" : o.w += o.x : o.x = 0
                    Case "top" : o.h += o.y : o.y = 0
                    Case "right" : o.w = Math.Max(1, p.w - o.x)
                    Case "bottom" : o.h = Math.Max(1, p.h - o.y)
                End Select
            Next
            Changed()
        End Sub

        Public Sub GetDefaultPosition2(container As String, ByRef x As Long, ByRef y As Long, ByRef w As Long, ByRef h As Long)
            Dim c = FindObject(container)
            If c Is Nothing Then c = m_page
            If c Is Nothing Then Return
            x = Math.Max(0, (c.w - w) \ 2)
            y = Math.Max(0, (c.h - h) \ 2)
        End Sub

        Public Sub GetWH(ByRef w As Integer, ByRef h As Integer)
            If m_page Is Nothing Then Return
            w = m_page.w
            h = m_page.h
        End Sub

        Public Sub GetHeaderFooterCount(ByRef headers As Integer, ByRef footers As Integer)
            headers = PageObjects().Where(Function(o) o.HeaderFooter = 1).Count()
            footers = PageObjects().Where(Function(o) o.HeaderFooter = 2).Count()
        End Sub

        Friend ReadOnly Property GridW As Integer
            Get
                Return m_gridW
            End Get
        End Property

        Friend ReadOnly Property GridH As Integer
            Get
                Return m_gridH
            End Get
        End Property

        Friend ReadOnly Property GridActive As Boolean
            Get
                Return m_gridActive <> 0
            End Get
        End Property

        Friend Sub ApplyPreference(pref As LMHypAppWRP11.CLMPreference)
            m_gridW = Math.Max(1, pref.GridW)
            m_gridH = Math.Max(1, pref.GridH)
            m_gridActive = pref.GridActive
            SelectionChanged()
        End Sub

        Public Sub KeyPress(key As Keys)
            If key = Keys.Escape Then
                ActiveParent = ""
            End If
        End Sub

        Public Sub SetPipetteCursor()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_page = Nothing
            m_selection.Clear()
            m_undo.Clear()
        End Sub
    End Class
End Namespace
