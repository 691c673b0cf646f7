' Stand-in for the maker's document window of LMWebCreatorKernelRes11 (not to be had): draws the page model as labelled rectangles.
Imports LMHypKernelWrp11

Namespace Global.LMWebCreatorKernelRes11

    Public Class FormDocument
        Inherits Form

        Public Context As LMWebCreatorCommon.Context.DocumentContext
        Public m_kernel As CLMKernel
        Public m_allowClose As Boolean = True
        Public m_contextMenus As QuaroTor.ContextMenus
        Public WithEvents panelPlay As PlayPanel
        Public m_folder_pages As QuaroTor.ClassPages
        Public m_kernelmanage As New KernManage.CKernelManage()
        Public m_dragwi As Integer
        Public m_draghi As Integer
        Public m_dragfloating As Integer

        Private ReadOnly m_viewOnly As Boolean
        Private m_preference As LMHypAppWRP11.CLMPreference
        Private m_lastSelection As String = ""
        Private m_dragging As Boolean
        Private m_moved As Boolean
        Private m_last As Point

        ''' <summary>
        ''' The page area: selectable, so it takes the keyboard, and double-buffered.
        ''' </summary>
        Public Class PlayPanel
            Inherits Panel
            Public Sub New()
                SetStyle(ControlStyles.Selectable Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
                TabStop = True
                AllowDrop = True
                BackColor = Color.White
            End Sub
            Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
                Return True
            End Function
        End Class

        ''' <summary>
        ''' viewOnly (no valid licence) refuses every change made through this window.
        ''' </summary>
        Public Sub New(taskMgr As LMWebCreatorCommon.KeyedTaskManager, viewOnly As Boolean)
            m_viewOnly = viewOnly
            panelPlay = New PlayPanel()
            AutoScroll = True
            BackColor = SystemColors.ControlDark
            ClientSize = New Size(900, 600)
            Controls.Add(panelPlay)
            m_kernel = New CLMKernel()
            Context = New LMWebCreatorCommon.Context.DocumentContext(Me, m_kernel)
            m_folder_pages = New QuaroTor.ClassPages(taskMgr)
            m_contextMenus = New QuaroTor.ContextMenus(Me, panelPlay, m_kernel)
            m_contextMenus.LocalizeMenus()
            AddHandler m_kernel.ModelChanged, AddressOf OnModelChanged
        End Sub

        Public ReadOnly Property Kernel As CLMKernel
            Get
                Return m_kernel
            End Get
        End Property

        ''' <summary>
        ''' The document behind the window is the window itself: m_document.LoadFile(page) loads a page.
        ''' </summary>
        Public ReadOnly Property m_document As FormDocument
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property FolderPages As QuaroTor.ClassPages
            Get
                Return m_folder_pages
            End Get
        End Property

#Region "Files"
        ''' <summary>
        ''' file is a page (.pag) or a project; for a project, selectedPage or else the project's first
        ''' page (or else its first .pag) is shown. False when the project has no page.
        ''' </summary>
        Public Function LoadFile(file As String, Optional selectedPage As String = "") As Boolean
            m_allowClose = False
            Try
                Dim page As String = file
                If Not file.ToUpper.EndsWith(".PAG") Then
                    If Context.Project.Filename <> file Then Context.Project.LoadFile(file)
                    page = If(selectedPage <> "", selectedPage, Context.Project.FirstPageFilename)
                    If page = "" OrElse Not IO.File.Exists(page) Then
                        page = IO.Directory.GetFiles(m_kernel.Project.Folder, "*.pag", IO.SearchOption.AllDirectories).FirstOrDefault()
                    End If
                    If page Is Nothing Then Return False
                End If
                m_kernel.LoadPageFile(page)
                UpdatePlayerPanel()
                UpdateCaptionTitle()
                Return True
            Finally
                m_allowClose = True
            End Try
        End Function

        ''' <summary>
        ''' Asks for a name and a folder and saves the loaded template project there as
        ''' folder\name\name.ext, which becomes the loaded project. 1 when created, 0 when cancelled.
        ''' </summary>
        Public Function CreateNewProject() As Integer
            Dim v As String() = AskFields("New project", {"Project name", "Folder"}, {"MySite", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)})
            If v Is Nothing OrElse v(0).Trim = "" Then Return 0
            Dim newFile As String = IO.Path.Combine(v(1), v(0).Trim, v(0).Trim & IO.Path.GetExtension(Local(Context.Project.Filename)))
            If IO.File.Exists(newFile) Then
                MsgBox(newFile & vbCrLf & "already exists.", MsgBoxStyle.Exclamation)
                Return 0
            End If
            m_kernel.SaveProjectAs(newFile)
            Return 1
        End Function

        Public Sub UpdateListPages()
            If Context.Project.Filename <> "" Then m_folder_pages.LoadPagesList(m_kernel.Project.Folder)
        End Sub

        Public Sub UpdateCaptionTitle()
            If InvokeRequired Then
                BeginInvoke(New Action(AddressOf UpdateCaptionTitle))
                Return
            End If
            Text = IO.Path.GetFileNameWithoutExtension(Local(Context.Project.Filename)) & " - " & IO.Path.GetFileName(Local(m_kernel.GetCurrentPageFilename()))
        End Sub

        Public Sub SetPreference(pref As LMHypAppWRP11.CLMPreference)
            m_preference = pref
            pref.SetKenelPreference(m_kernel)
            panelPlay.Invalidate()
        End Sub

        Public Sub RemoveAllHandlers()
            RemoveHandler m_kernel.ModelChanged, AddressOf OnModelChanged
        End Sub

        Public Sub CleanAll()
            RemoveAllHandlers()
            m_kernel.ClearLoadedFile()
            If LMWebCreatorCommon.Context.AppCtx.Doc Is Context Then LMWebCreatorCommon.Context.AppCtx.Doc = Nothing
        End Sub

        ' Paths are written with backslashes; Mono's path functions split only on its own separator.
        Private Shared Function Local(path As String) As String
            Return If(path, "").Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function
#End Region

#Region "Display"
        ''' <summary>
        ''' Sizes the page area to the page (and to the objects reaching past it). The window belongs to the UI
        ''' thread, as the engine's did: called from a worker (the site conversion), this and the other view
        ''' updates are posted there.
        ''' </summary>
        Public Sub UpdatePlayerPanel()
            If InvokeRequired Then
                BeginInvoke(New Action(AddressOf UpdatePlayerPanel))
                Return
            End If
            Dim w As Integer = 100, h As Integer = 100
            If m_kernel.Page IsNot Nothing Then
                w = Math.Max(w, CInt(m_kernel.Page.w))
                h = Math.Max(h, CInt(m_kernel.Page.h))
            End If
            For Each o As CLMObject In m_kernel.PageObjects()
                w = Math.Max(w, CInt(o.XRelativeToPage + o.w))
                h = Math.Max(h, CInt(o.YRelativeToPage + o.h))
            Next
            panelPlay.Size = New Size(w, h)
            CenterPanelPlay()
            panelPlay.Invalidate()
        End Sub

        ''' <summary>
        ''' Places the page area left, centred or right as the project's alignment says
        ''' (0, 2, 4 centre; 3, 6, 8 right; others left).
        ''' </summary>
        Public Sub CenterPanelPlay()
            If panelPlay Is Nothing OrElse Context Is Nothing OrElse Context.Project Is Nothing Then Return
            Dim free As Integer = Math.Max(0, ClientSize.Width - panelPlay.Width)
            Dim x As Integer = 0
            Select Case Context.Project.projectAlignment
                Case 0, 2, 4
                    x = free \ 2
                Case 3, 6, 8
                    x = free
            End Select
            panelPlay.Location = New Point(x + AutoScrollPosition.X, AutoScrollPosition.Y)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            CenterPanelPlay()
        End Sub

        Private Sub panelPlay_Paint(sender As Object, e As PaintEventArgs) Handles panelPlay.Paint
            Dim g As Graphics = e.Graphics
            If m_preference IsNot Nothing AndAlso m_preference.GridVisible <> 0 AndAlso m_preference.GridW > 0 AndAlso m_preference.GridH > 0 Then
                Using p As New Pen(Color.FromArgb(m_preference.GridColorR, m_preference.GridColorG, m_preference.GridColorB))
                    For x As Integer = 0 To panelPlay.Width Step m_preference.GridW
                        g.DrawLine(p, x, 0, x, panelPlay.Height)
                    Next
                    For y As Integer = 0 To panelPlay.Height Step m_preference.GridH
                        g.DrawLine(p, 0, y, panelPlay.Width, y)
                    Next
                End Using
            End If
            Dim pageName As String = m_kernel.GetPageObjectName()
            For Each o As CLMObject In m_kernel.PageObjects().OrderBy(AddressOf Depth)
                If o.objectname = pageName OrElse Not o.IsEditVisible() Then Continue For
                Dim r As New Rectangle(o.XRelativeToPage, o.YRelativeToPage, CInt(o.w), CInt(o.h))
                Using b As New SolidBrush(Color.FromArgb(40, Color.SteelBlue))
                    g.FillRectangle(b, r)
                End Using
                g.DrawRectangle(If(o.IsSelected, Pens.Blue, Pens.Gray), r)
                g.DrawString(o.objectname & " (" & o.dllname & ")", Font, Brushes.Black, r.X + 2, r.Y + 2)
                If o.IsSelected Then
                    For Each px As Integer In {r.Left, r.Left + r.Width \ 2, r.Right}
                        For Each py As Integer In {r.Top, r.Top + r.Height \ 2, r.Bottom}
                            g.FillRectangle(Brushes.Blue, px - 3, py - 3, 6, 6)
                        Next
                    Next
                End If
            Next
        End Sub

        ' Containers are drawn (and hit) behind what they contain.
        Private Shared Function Depth(o As CLMObject) As Integer
            Dim d As Integer = 0
            While o IsNot Nothing
                o = o.GetParentObject()
                d += 1
            End While
            Return d
        End Function

        Private Sub OnModelChanged(sender As Object, e As EventArgs)
            If InvokeRequired Then
                BeginInvoke(New EventHandler(AddressOf OnModelChanged), sender, e)
                Return
            End If
            UpdatePlayerPanel()
            Dim names As String() = SelectedNames()
            If String.Join(vbTab, names) <> m_lastSelection Then
                m_lastSelection = String.Join(vbTab, names)
                Context.RaiseSelectionChanged(names)
                ' The main window's panels and text toolbar follow the selection of its active document.
                Dim app = If(QuaroTor.KernelCtx.HasInstance AndAlso QuaroTor.KernelCtx.FormApp IsNot Nothing AndAlso QuaroTor.KernelCtx.FormApp.FormDocument Is Me, QuaroTor.KernelCtx.FormApp, Nothing)
                If app IsNot Nothing AndAlso app.m_FormBarListElements IsNot Nothing Then app.m_FormBarListElements.UcObjectTree1.SelectionChanged(names)
                If app IsNot Nothing AndAlso app.m_UcElement IsNot Nothing Then app.m_UcElement.SwapSelectedObject(If(names.Length = 1, names(0), Nothing))
                If app IsNot Nothing AndAlso app.m_FormBarListElements IsNot Nothing Then app.m_FormBarListElements.RefreshListCOMs()
                Context.RaiseMustRefreshTextToolBar()
                If app IsNot Nothing Then app.UpdateToolbarEditText()
            End If
        End Sub

        Protected Overrides Sub OnActivated(e As EventArgs)
            MyBase.OnActivated(e)
            LMWebCreatorCommon.Context.AppCtx.Doc = Context
        End Sub

        ''' <summary>
        ''' With unsaved changes, asks whether to save them: Yes saves, No drops them, Cancel keeps the window.
        ''' Closing with the main window (Exit), a kept window refuses until the main window's own closing,
        ''' which reads m_allowClose, is over.
        ''' </summary>
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            e.Cancel = Not m_allowClose
            If Not e.Cancel AndAlso m_kernel.NeedSave Then
                Select Case MsgBox("Save the changes to " & Text & "?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, LMWebCreatorCommon.Context.CoreCtx.ResManApp.GetString("RES_APPNAME"))
                    Case MsgBoxResult.Yes
                        e.Cancel = m_kernel.IsSave() = 0
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                End Select
                If e.Cancel AndAlso e.CloseReason = CloseReason.MdiFormClosing Then
                    m_allowClose = False
                    BeginInvoke(New Action(Sub() m_allowClose = True))
                End If
            End If
            MyBase.OnFormClosing(e)
        End Sub

        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            RemoveAllHandlers()
            If LMWebCreatorCommon.Context.AppCtx.Doc Is Context Then LMWebCreatorCommon.Context.AppCtx.Doc = Nothing
            MyBase.OnFormClosed(e)
        End Sub
#End Region

#Region "Mouse and keyboard"
        ''' <summary>
        ''' Left click selects the topmost object (the page when none; Ctrl adds or removes it) and
        ''' starts moving the selection; right click selects it if needed and opens the menu.
        ''' </summary>
        Private Sub panelPlay_MouseDown(sender As Object, e As MouseEventArgs) Handles panelPlay.MouseDown
            panelPlay.Focus()
            Dim hits As List(Of String) = m_kernel.HitTest(e.X, e.Y)
            Dim name As String = If(hits.Count > 0, hits.OrderByDescending(Function(n) Depth(GetObj(n))).First(), m_kernel.GetPageObjectName())
            Dim sel As New List(Of String)(SelectedNames())
            If e.Button = MouseButtons.Left AndAlso (ModifierKeys And Keys.Control) = Keys.Control Then
                If Not sel.Remove(name) Then sel.Add(name)
                m_kernel.SetListNameSelect(sel.ToArray())
            ElseIf Not sel.Contains(name) Then
                m_kernel.SetListNameSelect({name})
            End If
            m_dragging = e.Button = MouseButtons.Left AndAlso Not m_viewOnly AndAlso name <> m_kernel.GetPageObjectName()
            m_last = e.Location
        End Sub

        Private Sub panelPlay_MouseMove(sender As Object, e As MouseEventArgs) Handles panelPlay.MouseMove
            If Not m_dragging OrElse e.Location = m_last Then Return
            If Not m_moved Then m_kernel.UndoPropertyMarkBegin(False)
            m_moved = True
            For Each n As String In SelectedNames()
                Dim o As CLMObject = GetObj(n)
                If o IsNot Nothing AndAlso n <> m_kernel.GetPageObjectName() AndAlso Not o.IsLock Then
                    o.x += e.X - m_last.X
                    o.y += e.Y - m_last.Y
                End If
            Next
            m_last = e.Location
            panelPlay.Invalidate()
        End Sub

        Private Sub panelPlay_MouseUp(sender As Object, e As MouseEventArgs) Handles panelPlay.MouseUp
            If m_moved Then m_kernel.UndoPropertyMarkEnd(False)
            m_dragging = False
            m_moved = False
            If e.Button = MouseButtons.Right Then
                Dim sel As String() = SelectedNames()
                Dim o As CLMObject = If(sel.Length = 1, GetObj(sel(0)), Nothing)
                If o IsNot Nothing AndAlso o.NeedTextToolbar Then
                    m_contextMenus.ContextMenuTexte.Show(panelPlay, e.Location)
                Else
                    m_contextMenus.ContextMenuDoc.Show(panelPlay, e.Location)
                End If
            End If
        End Sub

        Private Sub panelPlay_KeyDown(sender As Object, e As KeyEventArgs) Handles panelPlay.KeyDown
            If e.KeyCode = Keys.Delete Then
                MenuItemDelete_Click(Nothing, Nothing)
            ElseIf Not m_viewOnly Then
                m_kernel.KeyPress(e.KeyCode)
            End If
        End Sub

        Private Sub panelPlay_DragEnter(sender As Object, e As DragEventArgs) Handles panelPlay.DragEnter
            If e.Data.GetDataPresent(GetType(String)) AndAlso Not m_viewOnly Then e.Effect = DragDropEffects.Copy
        End Sub

        Private Sub panelPlay_DragDrop(sender As Object, e As DragEventArgs) Handles panelPlay.DragDrop
            QuaroTor.KernelCtx.FormApp.m_FormBarBlocs.DoDropInDocument(e.Data.GetData(GetType(String)), e.X, e.Y)
        End Sub

        Public Sub ContextMenu1_Popup(sender As Object, e As EventArgs)
            m_contextMenus.ContextMenuDoc.Show(MousePosition)
        End Sub
#End Region

#Region "Commands"
        Private Function SelectedNames() As String()
            Dim names As String() = Nothing
            m_kernel.GetListNameSelect(names)
            Return If(names, New String() {})
        End Function

        Private Function GetObj(name As String) As CLMObject
            Dim o As CLMObject = Nothing
            m_kernel.GetObjectFromName(name, o)
            Return o
        End Function

        Private Shared Function ListElements() As QuaroTor.FormListElements
            Return If(QuaroTor.KernelCtx.HasInstance AndAlso QuaroTor.KernelCtx.FormApp IsNot Nothing, QuaroTor.KernelCtx.FormApp.m_FormBarListElements, Nothing)
        End Function

        ''' <summary>
        ''' Runs a change of the model unless the window is view-only, then redraws (and reloads the object tree).
        ''' </summary>
        Private Sub Edit(action As Action, Optional reloadTree As Boolean = False)
            If m_viewOnly Then Return
            action()
            If reloadTree Then ListElements()?.UcObjectTree1.ReloadAll()
            panelPlay.Invalidate()
        End Sub

        Private Sub AddObject(type As String)
            Edit(Sub()
                     Dim name As String = m_kernel.AddObjectNoDlgDim0(type)
                     If name <> "" Then ListElements()?.AddElement(name)
                 End Sub)
        End Sub

        Public Sub MenuItemAddText_Click(sender As Object, e As EventArgs)
            AddObject("LMTXT")
        End Sub
        Public Sub MenuItemAddImage_Click(sender As Object, e As EventArgs)
            AddObject("LMIMG")
        End Sub
        Public Sub MenuItemAddButton_Click(sender As Object, e As EventArgs)
            AddObject("LMBUTTON")
        End Sub
        Public Sub MenuItemAddMenuSystemDeprecated_Click(sender As Object, e As EventArgs)
            AddObject("LMMENUSYSTEM")
        End Sub
        Public Sub MenuItemAddBox_Click(sender As Object, e As EventArgs)
            AddObject("LMBOX")
        End Sub
        Public Sub MenuItemAddFormDeprecated_Click(sender As Object, e As EventArgs)
            AddObject("LMFORM")
        End Sub
        Public Sub MenuItemAddFormFieldDeprecated_Click(sender As Object, e As EventArgs)
            AddObject("LMFFIELD")
        End Sub
        Public Sub MenuItemAddSound_Click(sender As Object, e As EventArgs)
            AddObject("LMSnd")
        End Sub
        Public Sub MenuItemAddFLV_Click(sender As Object, e As EventArgs)
            AddObject("LMFLV")
        End Sub
        Public Sub MenuItemAddLine_Click(sender As Object, e As EventArgs)
            AddObject("LMLINE")
        End Sub
        Public Sub MenuItemAddWebObject_Click(sender As Object, e As EventArgs)
            AddObject("LMWEBOBJECT")
        End Sub
        Public Sub MenuItemAddGalerieDeprecated_Click(sender As Object, e As EventArgs)
            AddObject("LMGALLERY")
        End Sub
        Public Sub MenuItemAddBlogCalendarDeprecated_Click(sender As Object, e As EventArgs)
            AddObject("LMCALENDAR")
        End Sub
        Public Sub MenuItemAddBlogDeprecated_Click(sender As Object, e As EventArgs)
            AddObject("LMBLOG")
        End Sub

        Public Sub MenuItemUndo_Click(sender As Object, e As EventArgs)
            Edit(AddressOf m_kernel.Undo, True)
        End Sub
        Public Sub MenuItemCut_Click(sender As Object, e As EventArgs)
            Edit(AddressOf m_kernel.CutSelection, True)
        End Sub
        Public Sub MenuItemCopy_Click(sender As Object, e As EventArgs)
            m_kernel.CopySelection()
        End Sub
        Public Sub MenuItemPaste_Click(sender As Object, e As EventArgs)
            Edit(AddressOf m_kernel.PasteClipboard, True)
        End Sub
        Public Sub MenuItemDelete_Click(sender As Object, e As EventArgs)
            Edit(AddressOf m_kernel.DeleteSelection, True)
        End Sub
        Public Sub MenuItemSelectAll_Click(sender As Object, e As EventArgs)
            m_kernel.SelectAll()
        End Sub
        Public Sub MenuItemAlignLeft_Click(sender As Object, e As EventArgs)
            Edit(Sub() m_kernel.AlignSelection("left"))
        End Sub
        Public Sub MenuItemAlignRight_Click(sender As Object, e As EventArgs)
            Edit(Sub() m_kernel.AlignSelection("right"))
        End Sub
        Public Sub MenuItemAlignTop_Click(sender As Object, e As EventArgs)
            Edit(Sub() m_kernel.AlignSelection("top"))
        End Sub
        Public Sub MenuItemAlignBottom_Click(sender As Object, e As EventArgs)
            Edit(Sub() m_kernel.AlignSelection("bottom"))
        End Sub
        Public Sub MenuItemEnlargeLeft_Click(sender As Object, e As EventArgs)
            Edit(Sub() m_kernel.EnlargeSelection("left"))
        End Sub
        Public Sub MenuItemEnlargeRight_Click(sender As Object, e As EventArgs)
            Edit(Sub() m_kernel.EnlargeSelection("right"))
        End Sub
        Public Sub MenuItemEnlargeTop_Click(sender As Object, e As EventArgs)
            Edit(Sub() m_kernel.EnlargeSelection("top"))
        End Sub
        Public Sub MenuItemEnlargeBottom_Click(sender As Object, e As EventArgs)
            Edit(Sub() m_kernel.EnlargeSelection("bottom"))
        End Sub
        Public Sub MenuItemBringtoFront_Click(sender As Object, e As EventArgs)
            Edit(AddressOf m_kernel.BringSelectionToFront, True)
        End Sub
        Public Sub MenuItemSendtoBack_Click(sender As Object, e As EventArgs)
            Edit(AddressOf m_kernel.SendSelectionToBack, True)
        End Sub

        ''' <summary>
        ''' Reloads the current page from its file; unsaved changes are dropped.
        ''' </summary>
        Public Sub MenuItemRefresh_Click(sender As Object, e As EventArgs)
            Dim page As String = m_kernel.GetCurrentPageFilename()
            If page = "" Then Return
            LoadFile(page)
            ListElements()?.UcObjectTree1.ReloadAll()
        End Sub

        Public Function GroupSelected() As Boolean
            Return SelectedNames().Select(AddressOf GetObj).Any(Function(o) o IsNot Nothing AndAlso o.isGroup)
        End Function

        Public Function GroupedObjectSelected() As Boolean
            Return SelectedNames().Any(Function(n) GetObj(n)?.groupName <> "")
        End Function

        Public Function IsInList(list As String(), name As String) As Boolean
            Return list IsNot Nothing AndAlso list.Contains(name)
        End Function

        ''' <summary>
        ''' Puts the selected objects into the first selected group, or into a new group when none is selected.
        ''' </summary>
        Public Sub CmdGroup_Click(sender As Object, e As EventArgs)
            Dim names As String() = SelectedNames()
            If names.Length = 0 Then Return
            Edit(Sub()
                     m_kernel.UndoPropertyMarkBegin(False)
                     Dim grp As CLMObject = names.Select(AddressOf GetObj).FirstOrDefault(Function(o) o IsNot Nothing AndAlso o.isGroup)
                     If grp Is Nothing Then
                         grp = GetObj(m_kernel.AddObjectNoDlgDim0("LMGRP"))
                         m_kernel.SetListNameSelect(names)
                     End If
                     For Each n As String In names
                         Dim o As CLMObject = GetObj(n)
                         If grp IsNot Nothing AndAlso o IsNot Nothing AndAlso Not o.isGroup AndAlso o.groupName <> grp.objectname AndAlso n <> m_kernel.GetPageObjectName() Then grp.GroupAddObject(n)
                     Next
                     m_kernel.UndoPropertyMarkEnd(False)
                 End Sub, True)
        End Sub

        Public Sub CmdRemoveFromGroup_Click(sender As Object, e As EventArgs)
            Edit(Sub() m_contextMenus.CmdRemoveFromGroup_Click(sender, e))
        End Sub

        ''' <summary>
        ''' The objects the selection may be put into: containers that are not selected, not inside a
        ''' selected object, and not locked (a canvas may be locked).
        ''' </summary>
        Public Function PopulateParentList() As List(Of CLMObject)
            Dim result As New List(Of CLMObject)
            For Each o As CLMObject In m_kernel.PageObjects()
                If Not o.IsCanBeParent OrElse (o.IsLock AndAlso o.dllname <> "LMCanvas.DLL") Then Continue For
                Dim p As CLMObject = o
                While p IsNot Nothing AndAlso Not p.IsSelected
                    p = p.GetParentObject()
                End While
                If p Is Nothing Then result.Add(o)
            Next
            Return result
        End Function

        Public Sub InsertObjectsInParent(parentName As String)
            Dim parent As CLMObject = GetObj(parentName)
            If parent Is Nothing Then Return
            Edit(Sub()
                     m_kernel.UndoPropertyMarkBegin(False)
                     For Each n As String In SelectedNames()
                         If n <> parentName AndAlso n <> m_kernel.GetPageObjectName() Then parent.AddChild(n)
                     Next
                     m_kernel.UndoPropertyMarkEnd(False)
                 End Sub)
        End Sub

        ''' <summary>
        ''' Creates a panel over the selected objects and puts them into it.
        ''' </summary>
        Public Sub AddObjectsInNewPanel()
            Dim objs As List(Of CLMObject) = SelectedNames().Where(Function(n) n <> m_kernel.GetPageObjectName()).Select(AddressOf GetObj).Where(Function(o) o IsNot Nothing).ToList()
            If objs.Count = 0 OrElse m_viewOnly Then Return
            m_kernel.UndoPropertyMarkBegin(False)
            Dim panel As CLMObject = GetObj(m_kernel.AddObjectNoDlgDim0("LMPANEL"))
            If panel IsNot Nothing Then
                panel.x = objs.Min(Function(o) o.XRelativeToPage)
                panel.y = objs.Min(Function(o) o.YRelativeToPage)
                panel.w = objs.Max(Function(o) o.XRelativeToPage + o.w) - panel.x
                panel.h = objs.Max(Function(o) o.YRelativeToPage + o.h) - panel.y
                m_kernel.SetListNameSelect(objs.Select(Function(o) o.objectname).ToArray())
                InsertObjectsInParent(panel.objectname)
                m_kernel.SetListNameSelect({panel.objectname})
            End If
            m_kernel.UndoPropertyMarkEnd(False)
            ListElements()?.UcObjectTree1.ReloadAll()
        End Sub

        ''' <summary>
        ''' Moves each selected object up one level, into its parent's parent.
        ''' </summary>
        Public Sub AddSelectionToHigherContainerElement()
            Edit(Sub()
                     m_kernel.UndoPropertyMarkBegin(False)
                     For Each n As String In SelectedNames()
                         Dim parent As CLMObject = GetObj(n)?.GetParentObject()
                         Dim higher As CLMObject = parent?.GetParentObject()
                         If higher IsNot Nothing Then higher.AddChild(n)
                     Next
                     m_kernel.UndoPropertyMarkEnd(False)
                 End Sub, True)
        End Sub

        Private Function LinkOf(o As CLMObject) As String
            Return If(o Is Nothing OrElse Not o.SupportLink, "", o.Link)
        End Function

        Public Sub MenuItemLink_Click(sender As Object, e As EventArgs)
            Dim sel As String() = SelectedNames()
            If sel.Length <> 1 OrElse m_viewOnly Then Return
            Dim o As CLMObject = GetObj(sel(0))
            If o Is Nothing OrElse Not o.SupportLink Then Return
            Dim v As String() = AskFields("Link", {"URL or page"}, {o.Link})
            If v Is Nothing Then Return
            m_kernel.UndoPropertyMarkBegin(False)
            o.Link = v(0)
            m_kernel.UndoPropertyMarkEnd(False)
        End Sub

        ''' <summary>
        ''' Selects the next object, in page order, that carries a link.
        ''' </summary>
        Public Sub CmdNextLink_Click(sender As Object, e As EventArgs)
            Dim linked As List(Of CLMObject) = m_kernel.PageObjects().Where(Function(o) LinkOf(o) <> "").ToList()
            If linked.Count = 0 Then Return
            Dim sel As String() = SelectedNames()
            Dim i As Integer = linked.FindIndex(Function(o) sel.Contains(o.objectname))
            m_kernel.SetListNameSelect({linked((i + 1) Mod linked.Count).objectname})
        End Sub

        ''' <summary>
        ''' Opens the page (.pag) the single selected object links to.
        ''' </summary>
        Public Sub CmdFollowLink_Click(sender As Object, e As EventArgs)
            Dim sel As String() = SelectedNames()
            If sel.Length <> 1 Then Return
            Dim link As String = LinkOf(GetObj(sel(0)))
            If Not link.ToUpper.EndsWith(".PAG") Then Return
            If Not IO.Path.IsPathRooted(Local(link)) Then link = IO.Path.Combine(m_kernel.Project.Folder, link)
            QuaroTor.KernelCtx.FormApp.SwitchToPage(link, 0)
        End Sub

        Public Sub ShowPageProperties()
            Dim page As LMHypPageWRP11.CLMPage = m_kernel.Page
            If page Is Nothing Then Return
            Dim v As String() = AskFields("Page properties: " & IO.Path.GetFileName(Local(m_kernel.GetCurrentPageFilename())), {"Title"}, {page.CaptionTitle})
            If v Is Nothing OrElse m_viewOnly Then Return
            m_kernel.UndoPropertyMarkBegin(False)
            page.CaptionTitle = v(0)
            m_kernel.UndoPropertyMarkEnd(False)
            UpdateCaptionTitle()
        End Sub

        ''' <summary>
        ''' A plain dialog with one text box per label; Nothing when cancelled.
        ''' </summary>
        Private Function AskFields(caption As String, labels As String(), values As String()) As String()
            Using f As New Form With {.Text = caption, .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent,
                                      .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False, .ClientSize = New Size(430, 50 + labels.Length * 30)}
                Dim boxes As New List(Of TextBox)
                For i As Integer = 0 To labels.Length - 1
                    f.Controls.Add(New Label With {.Text = labels(i), .Location = New Point(10, 13 + i * 30), .AutoSize = True})
                    boxes.Add(New TextBox With {.Text = values(i), .Location = New Point(120, 10 + i * 30), .Width = 300})
                    f.Controls.Add(boxes(i))
                Next
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(260, f.ClientSize.Height - 32)}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(345, f.ClientSize.Height - 32)}
                f.Controls.Add(ok)
                f.Controls.Add(cancel)
                f.AcceptButton = ok
                f.CancelButton = cancel
                If f.ShowDialog() <> DialogResult.OK Then Return Nothing
                Return boxes.Select(Function(b) b.Text).ToArray()
            End Using
        End Function
#End Region

    End Class

End Namespace
