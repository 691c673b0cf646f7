' Lists every .pag page file found under the project folder, searching subfolders too, in an
' owner-drawn list box. Each row shows an optional thumbnail, a title read from the page file and
' the path relative to the project folder. Buttons, keys and a shared context menu act on the
' selected rows: go to, create, copy, rename and delete pages, including their thumbnail and
' published web files. CheckControlContext recomputes which buttons are enabled after each
' selection change, and the context menu copies those states. Per-page data is cached in
' colPageInfo, filled lazily while drawing and emptied by LoadPagesList. ListObjectInfo separately
' wraps one kernel object found by name through the current document's kernel.
Imports System.ComponentModel

Public Class FormToolPages



    ''' <summary>
    ''' Cache entry for one page. pagefn is the lookup key, compared with the list item text;
    ''' thumbfn is set once, the first time the page is drawn with preview on, and marks that a
    ''' thumbnail load was tried; logicalName holds the title shown above the path.
    ''' </summary>
    Private Class PageInfo
        Public logicalName As String
        Public pagefn As String
        Public thumb As Image
        Public thumbfn As String
    End Class

    ''' <summary>
    ''' Attaches to an existing window handle and sends every message to the CallBackProc handler
    ''' instead of to default processing. The handler decides whether to pass a message on through
    ''' CallDefWndProc; any message it does not pass on gets no default handling.
    ''' </summary>
    Public Class SubClass
        Inherits NativeWindow
        ''' <summary>
        ''' ByRef so the handler can set m.Result or change the message before it reaches default
        ''' processing.
        ''' </summary>
        Public Event CallBackProc(ByRef m As System.Windows.Forms.Message)
        Public Sub New(ByVal handle As IntPtr)
            MyBase.New()
            AssignHandle(handle)
        End Sub
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            RaiseEvent CallBackProc(m)
        End Sub
        Public Sub CallDefWndProc(ByRef m As Message)
            MyBase.WndProc(m)
        End Sub
    End Class

    ''' <summary>
    ''' Wraps one kernel object identified by UserID. The getters look the object up through
    ''' GetObject on every call, and the Visible and Locked setters go to the kernel by name. The
    ''' kernel is always taken from the document open at the time of the call.
    ''' </summary>
    Public Class ListObjectInfo
        Public UserID As String
        ''' <summary>
        ''' Last object that GetObject resolved, returned when a later name lookup finds nothing.
        ''' </summary>
        Dim m_objetCache As LMHypKernelWrp11.CLMObject
        Public m_bmp As Bitmap
        Public m_bmpcache As Bitmap
        ''' <summary>
        ''' Handle value compared with the current hbitmap to decide whether m_bmpcache can still be
        ''' returned.
        ''' </summary>
        Public m_hbmpcache As Integer
        ''' <summary>
        ''' Once nonzero, hbitmap returns this value without asking the kernel.
        ''' </summary>
        Private m_hbitmap As Integer
        Private m_ncc As Object
        Private m_XtraInfo As String
        Sub New()
            m_objetCache = Nothing
            m_ncc = Nothing
        End Sub
        ''' <summary>
        ''' Asks the kernel for the object named UserID. A successful lookup refreshes the cache. A
        ''' failed one returns the last object found, or Nothing if no lookup has ever succeeded.
        ''' </summary>
        Public Function GetObject() As LMHypKernelWrp11.CLMObject
            Dim l_obj As LMHypKernelWrp11.CLMObject
            GetKernel.GetObjectFromName(UserID, l_obj)
            If l_obj Is Nothing Then
                l_obj = m_objetCache
            Else
                m_objetCache = l_obj
            End If
            Return l_obj
        End Function
        ''' <summary>
        ''' Order of precedence: a bitmap assigned through the setter, then the cached bitmap if its
        ''' handle still matches, then a new bitmap built from hbitmap with magenta made
        ''' transparent. Returns Nothing when there is no handle.
        ''' </summary>
        Public Property bmp() As Bitmap
            Get
                If Not m_bmp Is Nothing Then Return m_bmp
                If Not m_bmpcache Is Nothing Then
                    If m_hbmpcache = Me.hbitmap Then
                        Return m_bmpcache
                    Else
                        m_bmpcache = Nothing
                        ' Clearing m_hbitmap makes the next hbitmap read ask the kernel for a
                        ' fresh thumbnail instead of returning the old handle.
                        m_hbitmap = 0
                    End If
                End If
                If Me.hbitmap = 0 Then Return Nothing
                m_bmpcache = Image.FromHbitmap(New IntPtr(Me.hbitmap))
                m_bmpcache.MakeTransparent(Color.Magenta)
                ' Storing the handle here makes later hbitmap reads return it directly.
                m_hbitmap = Me.hbitmap
                Return m_bmpcache
            End Get
            Set(ByVal Value As Bitmap)
                m_bmp = Value
            End Set
        End Property
        ''' <summary>
        ''' A stored nonzero value wins. Otherwise the value is the 32x32 thumbnail handle from the
        ''' kernel object, or 0 when the object is not found. The kernel result is not stored, so
        ''' while m_hbitmap is 0 each read calls the kernel again.
        ''' </summary>
        Public Property hbitmap() As Integer
            Get
                If Not m_hbitmap = 0 Then Return m_hbitmap
                Dim l_obj As LMHypKernelWrp11.CLMObject = GetObject()
                If l_obj Is Nothing Then Return 0
                Return l_obj.GetThumnail(32, 32)
            End Get
            Set(ByVal Value As Integer)
                m_hbitmap = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns the object given to SetNetComClass if there is one. Otherwise it asks the kernel
        ''' for a properties object by name and calls Init on it late-bound with the kernel and
        ''' grid. The new object is not stored, so each such call builds and initialises another
        ''' one.
        ''' </summary>
        Public Function GetNetComClass(ByRef pgrid As PropertyGrid) As Object
            If Not m_ncc Is Nothing Then Return m_ncc
            Dim l_object As Object
            GetKernel.GetObjectPropertiesFromName(UserID, l_object)
            If l_object Is Nothing Then Return Nothing
            l_object.Init(GetKernel, pgrid)
            Return l_object
        End Function
        Public Sub SetNetComClass(ByVal ncc As Object)
            m_ncc = ncc
        End Sub
        Public Property XtraInfo As String
            Get
                ' A non-empty assigned value overrides the object's Info. Assigning "" falls back
                ' to the kernel value, which is "" when the object is missing.
                If Not m_XtraInfo = "" Then Return m_XtraInfo

                Dim l_obj As LMHypKernelWrp11.CLMObject
                l_obj = GetObject()
                If l_obj Is Nothing Then Return ""
                Return l_obj.Info

            End Get
            Set(ByVal Value As String)
                m_XtraInfo = Value
            End Set
        End Property
        Public Property Visible() As Boolean
            Get
                Dim l_object As LMHypKernelWrp11.CLMObject
                l_object = GetObject()
                If l_object Is Nothing Then Return False
                Return l_object.IsEditVisible
            End Get
            Set(ByVal Value As Boolean)
                ' The selection is cleared and the visibility change is made between the kernel's
                ' undo begin and end marks; the Locked setter uses the same sequence.
                GetKernel.UndoPropertyMarkBegin(False)
                GetKernel.UnSelectAll()
                GetKernel.SetEditVisibleStateToObject(UserID, Value)
                GetKernel.UndoPropertyMarkEnd(False)
            End Set
        End Property
        Public Property Locked() As Boolean
            Get
                Dim l_object As LMHypKernelWrp11.CLMObject
                l_object = GetObject()
                If l_object Is Nothing Then Return False
                ' The page object itself is always reported as unlocked, whatever its IsLock says.
                If l_object.objectname = GetKernel.GetPageObjectName Then Return False
                Return l_object.IsLock
            End Get
            Set(ByVal Value As Boolean)
                GetKernel.UndoPropertyMarkBegin(False)
                GetKernel.UnSelectAll()
                GetKernel.SetLockStateToObject(UserID, Value)
                GetKernel.UndoPropertyMarkEnd(False)
            End Set
        End Property
        ''' <summary>
        ''' Reads the kernel from the global context on every call, so it follows whichever document
        ''' is open. Returns Nothing when no document is open.
        ''' </summary>
        Private Function GetKernel() As LMHypKernelWrp11.CLMKernel
            If KernelCtx.FormApp.FormDocument Is Nothing Then Return Nothing
            Return KernelCtx.FormApp.FormDocument.m_kernel
        End Function
    End Class
    Private m_skipWarning As Boolean = False
    Private m_skipRegen As Boolean = False
    ''' <summary>
    ''' ColorIndex of the palette colour selected in the property grid, or -1 when nothing or a
    ''' non-colour item is selected.
    ''' </summary>
    Private m_selectedColor As Integer = -1

    ''' <summary>
    ''' Passing 0 as lpRect is a null rectangle, which marks the window's whole client area as
    ''' valid.
    ''' </summary>
    Public Declare Function ValidateRect Lib "user32" (ByVal hwnd As IntPtr, ByVal lpRect As Integer) As Integer


    Private apppath As String
    Dim paletteStyles As Microsoft.VisualBasic.Collection
    Public WithEvents m_progridpalette As System.Windows.Forms.PropertyGrid
#Disable Warning IDE0044 ' Add readonly modifier
    Private WithEvents m_netcomclass As LMWebCreatorKernelRes11.CPalette
#Enable Warning IDE0044 ' Add readonly modifier


#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    <System.CLSCompliant(False)>
    Public Sub New(ByRef kern As LMHypKernelWrp11.CLMKernel)
        MyBase.New()

        InitializeComponent()

        Dim ficohexe As New System.IO.FileInfo(Application.ExecutablePath)

        ' Folder of the executable, ending in a backslash.
        apppath = ficohexe.Directory.FullName & "\"

        SC_ListBox2 = New SubClass(Me.ListBoxPages.Handle)

        m_kernel = kern

        ' Runs after m_kernel is assigned, so it receives the kernel passed in.
        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Me.Controls, m_kernel)
    End Sub
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning IDE0044 ' Add readonly modifier
#Disable Warning IDE0051 ' Remove unused private members
    Private fitmp As System.IO.FileInfo = New System.IO.FileInfo(Application.ExecutablePath)


    ''' <summary>
    ''' Supplies the message-box texts looked up by the RES_* keys used below.
    ''' </summary>
    Public m_ResMan As System.Resources.ResourceManager = New System.Resources.ResourceManager("QuaroTor.strings", Me.GetType.Assembly)
    Private m_blnInitDone As Boolean = False
    Public ShowList As Boolean = True
    ''' <summary>
    ''' Placeholder image, loaded from the embedded resource on first use and then shared.
    ''' Thumbnails are made from it with GetThumbnailImage, so each cache entry holds its own image
    ''' object.
    ''' </summary>
    Private m_noImage As New Lazy(Of Image)(Function() New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("QuaroTor.NoImage.png")))
#Enable Warning IDE0051 ' Remove unused private members
#Enable Warning IDE0044 ' Add readonly modifier
    ''' <summary>
    ''' Kernel passed to the constructor. It is used for the edit font and the page-name dialog,
    ''' while most other methods read the kernel of the current document from KernelCtx.
    ''' </summary>
    Private m_kernel As LMHypKernelWrp11.CLMKernel

    Private InProcess As Boolean = False

    Public formvisible As Boolean = True
    Private g_downpos As New Point
    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        ' Only the first activation resets InProcess and marks initialisation done; later
        ' activations do nothing here.
        If Not m_blnInitDone Then
            InProcess = False
            m_blnInitDone = True
        End If
    End Sub
    ''' <summary>
    ''' Selects the row whose text equals the kernel's current page filename, with a case-sensitive
    ''' match. Setting the index raises SelectedIndexChanged, which refreshes the buttons.
    ''' </summary>
    Private Sub SelectCurrentPage()
        Dim l_ctx As LMWebCreatorKernelRes11.FormDocument
        If KernelCtx.FormApp.FormDocument Is Nothing Then Exit Sub
        l_ctx = KernelCtx.FormApp.FormDocument
        If l_ctx.Context.Project Is Nothing Then Exit Sub
        Dim pcurrent As String = l_ctx.m_kernel.GetCurrentPageFilename()
        Dim i As Object
        For i = 0 To ListBoxPages.Items.Count - 1
            If pcurrent = ListBoxPages.Items.Item(i) Then
                Me.ListBoxPages.SelectedIndex = i
                ' Pushing the Object loop counter past the last index ends the loop after the
                ' first match.
                i = ListBoxPages.Items.Count + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' 1-based VB Collection of PageInfo, always searched linearly by pagefn.
    ''' </summary>
    Dim colPageInfo As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Adds the full paths returned by GetFiles for one folder only. A folder that cannot be read
    ''' adds nothing. BeginUpdate and EndUpdate hold off repainting while the rows are added.
    ''' </summary>
    Public Sub ProcessFiles(ByRef path As String, ByRef ListBoxPages As System.Windows.Forms.ListBox)
        ' Process the list of files found in the directory. 
        Dim fileEntries() As String
        Try
            fileEntries = IO.Directory.GetFiles(path, "*.pag")
        Catch
            Exit Sub
        End Try

        Dim fileName As String
        ListBoxPages.BeginUpdate()

        For Each fileName In fileEntries
            ListBoxPages.Items.Add(fileName)
        Next fileName
        ListBoxPages.EndUpdate()

    End Sub
    ''' <summary>
    ''' Depth-first: a folder's own pages are listed before those of its subfolders. Errors from
    ''' GetDirectories are not caught here, unlike those from GetFiles.
    ''' </summary>
    Public Sub ProcessDirectory(ByVal targetDirectory As String, ByRef ListBoxPages As System.Windows.Forms.ListBox)


        ProcessFiles(targetDirectory, ListBoxPages)

        Dim subdirectoryEntries() As String = IO.Directory.GetDirectories(targetDirectory)

        Dim subdirectory As String
        For Each subdirectory In subdirectoryEntries
            ProcessDirectory(subdirectory, ListBoxPages)
        Next subdirectory
    End Sub

    Public Sub LoadPagesList()
        ' The list and the cache are emptied before any exit, so with no document, project or
        ' project filename the list stays empty.
        ClearPagesList()
        colPageInfo = New Microsoft.VisualBasic.Collection
        If KernelCtx.FormApp.FormDocument Is Nothing Then Exit Sub
        Dim l_ctx = KernelCtx.FormApp.FormDocument
        If l_ctx.Context.Project Is Nothing Then Exit Sub
        If l_ctx.Context.Project.Filename = "" Then Exit Sub
        Dim l_pos As Integer
        Dim ProjectFolderName, tmpstring As String
        ' Project folder is the text before the last directory separator, so "C:\site\p.lmp"
        ' gives "C:\site". The filename must contain one.
        l_pos = InStrRev(l_ctx.Context.Project.Filename, IO.Path.DirectorySeparatorChar)
        tmpstring = Mid(l_ctx.Context.Project.Filename, 1, l_pos - 1)
        ProjectFolderName = tmpstring

        ' Rows hold full paths, which later code compares directly with kernel filenames.
        ProcessDirectory(ProjectFolderName, ListBoxPages)

        SelectCurrentPage()
    End Sub

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    Public Sub ClearPagesList()
        ListBoxPages.Items.Clear()
    End Sub
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Reloads the thumbnail of an already cached page, matching case-insensitively, then repaints
    ''' the list. If the load fails, thumb becomes Nothing and no image is drawn for that row.
    ''' </summary>
    Public Sub RefreshThumbnail(ByVal filename As Object)
        If KernelCtx.FormApp.FormDocument Is Nothing Then Exit Sub
        Dim lmkernel As LMHypKernelWrp11.CLMKernel = KernelCtx.FormApp.FormDocument.m_kernel

        Dim l_filename As String = filename
        Dim pageinfo As PageInfo = Nothing
        Dim found As Boolean = False
        Dim i As Integer
        For i = 1 To colPageInfo.Count
            pageinfo = colPageInfo.Item(i)
            If pageinfo.pagefn.ToLower = l_filename.ToLower Then
                found = True
                Exit For
            End If
        Next
        Dim l_img As Image
        If found Then
            Try
                ' Image.FromFile keeps the file locked until the image is disposed. Copying it at
                ' full size and then disposing it frees the thumbnail file for later rewrites.
                l_img = Image.FromFile(KernelCtx.FormApp.m_apputil.GetPageThumbnailFilename(l_filename))
                pageinfo.thumb = l_img.GetThumbnailImage(l_img.Width, l_img.Height, Nothing, IntPtr.Zero)
                l_img.Dispose()
                l_img = Nothing
            Catch
                l_img = Nothing
                pageinfo.thumb = Nothing
            End Try
        Else
            ' A page not cached yet gets its own entry, so no other page's thumbnail is replaced.
            pageinfo = New PageInfo With {.pagefn = l_filename}
            colPageInfo.Add(pageinfo)
            l_img = m_noImage.Value
            pageinfo.thumb = l_img.GetThumbnailImage(l_img.Width, l_img.Height, Nothing, IntPtr.Zero)
        End If
        ListBoxPages.Refresh()
    End Sub
    ''' <summary>
    ''' Owner-draw handler for one row. It paints the background or highlight, the cached or lazily
    ''' loaded thumbnail, and then the title and relative path. The cache is filled here as rows are
    ''' drawn.
    ''' </summary>
    Private Sub ListBoxPages_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBoxPages.DrawItem
        If ListBoxPages.Items.Count <= 0 OrElse e.Index < 0 Then Exit Sub

        ' An index past the item count only gets its background painted, with no further lookup.
        If e.Index >= ListBoxPages.Items.Count Then
            e.DrawBackground()
            Exit Sub
        End If

        If KernelCtx.FormApp Is Nothing OrElse KernelCtx.FormApp.FormDocument Is Nothing Then Exit Sub

        Dim l_ctx = KernelCtx.FormApp.FormDocument
        If l_ctx Is Nothing Then Exit Sub
        If l_ctx.Context.Project Is Nothing Then Exit Sub

        Dim lmkernel As LMHypKernelWrp11.CLMKernel = l_ctx.m_kernel

        Dim currentPage As Boolean = False
        ' Any failure to read the current page name counts as not current. The match here is
        ' case-insensitive, unlike SelectCurrentPage.
        Try
            Dim lm As String = l_ctx.m_kernel.GetCurrentPageFilename()
            If (Not lm Is Nothing) AndAlso (ListBoxPages.Items.Item(e.Index).ToString.ToLower = lm.ToLower) Then
                currentPage = True
            End If
        Catch
        End Try
        Dim r As Rectangle
        Dim brush As SolidBrush
        Dim Cp As Color
        ' A nonzero result of the And means the Selected flag is set.
        If e.State And DrawItemState.Selected Then
            brush = New SolidBrush(SystemColors.Highlight)
            e.Graphics.FillRectangle(brush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            Cp = SystemColors.HighlightText
        Else
            e.DrawBackground()
            Cp = SystemColors.WindowText
        End If
        Dim padding As Integer = 2
        Dim y As Integer
        Dim x As Integer
        Dim imgsize As Integer
        ' Square thumbnail side. For example, a 40-pixel row gives a 38x38 image placed 2 pixels
        ' in from the row corner.
        imgsize = e.Bounds.Height - 2

        Dim l_newpageinfo As Boolean
        Dim l_pageinfo As PageInfo
        Dim i As Integer


        Dim thumbfn As String
        If CheckPreview.Checked Then
            thumbfn = KernelCtx.FormApp.m_apputil.GetPageThumbnailFilename(ListBoxPages.Items(e.Index))
        Else
            thumbfn = ""
        End If
        l_pageinfo = Nothing
        l_newpageinfo = False
        ' Exact, case-sensitive match on pagefn. l_newpageinfo ends True when an existing entry
        ' was found.
        For i = 1 To colPageInfo.Count
            l_pageinfo = colPageInfo.Item(i)
            If l_pageinfo.pagefn = ListBoxPages.Items(e.Index) Then
                l_newpageinfo = True
                Exit For
            End If
        Next
        If Not l_newpageinfo Then
            l_pageinfo = New PageInfo()
            l_pageinfo.pagefn = ListBoxPages.Items(e.Index)
        End If
        ' An empty thumbfn means no load has been tried yet. Once set, the entry is not reloaded
        ' by later paints, only by RefreshThumbnail. With preview off, a new PageInfo is built on
        ' every paint and never stored.
        If l_pageinfo.thumbfn = "" And CheckPreview.Checked Then
            l_pageinfo.thumbfn = thumbfn
            Dim imgimg As Image
            Try
                ' A missing thumbnail file shows the placeholder. A load error leaves thumb
                ' Nothing, but the entry is still cached with thumbfn set, so the load is not
                ' tried again.
                If IO.File.Exists(thumbfn) Then
                    imgimg = Image.FromFile(thumbfn)
                    l_pageinfo.thumb = imgimg.GetThumbnailImage(imgimg.Width, imgimg.Height, Nothing, IntPtr.Zero)
                    imgimg.Dispose()
                    imgimg = Nothing
                Else
                    imgimg = m_noImage.Value
                    l_pageinfo.thumb = imgimg.GetThumbnailImage(imgimg.Width, imgimg.Height, Nothing, IntPtr.Zero)
                End If
            Catch
                imgimg = Nothing
                l_pageinfo.thumb = Nothing
            End Try

            colPageInfo.Add(l_pageinfo)
        End If
        x = e.Bounds.X + padding
        y = e.Bounds.Y + padding
        If Not l_pageinfo.thumb Is Nothing Then
            Dim X1 As Integer = x
            Dim Y1 As Integer = y
            Dim H1 As Integer = imgsize
            Dim W1 As Integer = imgsize
            ' For the current page, a grey square is drawn first and the image is drawn over it
            ' shifted 2 pixels up and left. For example, a square at (2,2) sized 38 gets the image
            ' at (0,0), which leaves a grey edge at the bottom and right.
            If currentPage Then
                Dim brush3 As SolidBrush
                brush3 = New SolidBrush(Color.FromArgb(150, 150, 150))
                e.Graphics.FillRectangle(brush3, X1, Y1, W1, H1)
                Dim r2 As Rectangle
                r2 = New Rectangle(X1 - 2, Y1 - 2, W1, H1)
                If CheckPreview.Checked Then e.Graphics.DrawImage(l_pageinfo.thumb, r2, 0, 0, l_pageinfo.thumb.Width, l_pageinfo.thumb.Height, GraphicsUnit.Pixel)
            Else
                Dim r2 As Rectangle
                r2 = New Rectangle(X1, Y1, W1, H1)
                If CheckPreview.Checked Then e.Graphics.DrawImage(l_pageinfo.thumb, r2, 0, 0, l_pageinfo.thumb.Width, l_pageinfo.thumb.Height, GraphicsUnit.Pixel)
            End If
        End If

        ' While the rename box is visible, no row gets its text drawn.
        If Not TextBox1.Visible Then
            If (l_pageinfo.logicalName = "") Then
                ' Nom vide ?
                Dim sr As System.IO.StreamReader

                Try
                    sr = New IO.StreamReader(CStr(ListBoxPages.Items.Item(e.Index)), System.Text.Encoding.UTF8)

                    Dim pc As String = sr.ReadLine ' lecture système et infos
                    Do While Not (pc Is Nothing)
                        If (pc = "PAGE {") Then
                            ' The line after each "PAGE {" line, with "TT:" removed, becomes the
                            ' title, and a later block overwrites an earlier one. "NULL" means no
                            ' title. A read failure leaves the title empty, so the file is read
                            ' again on the next paint.
                            l_pageinfo.logicalName = sr.ReadLine.Replace("TT:", "")
                            If (l_pageinfo.logicalName = "NULL") Then
                                l_pageinfo.logicalName = ""
                            End If
                        End If
                        pc = sr.ReadLine
                    Loop

                    sr.Close()
                Catch exception As Exception
                    If Not sr Is Nothing Then
                        sr.Close()
                    End If
                End Try
            End If

            If currentPage Then
                Dim CurPage As LMHypPageWRP11.CLMPage
                ' For the current page, the title comes from the loaded page object's CaptionTitle
                ' rather than from the file. If that object is missing, the row gets no text and
                ' no focus rectangle.
                l_ctx.m_kernel.GetObjectFromName(lmkernel.GetPageObjectName, CurPage)
                If CurPage Is Nothing Then Exit Sub
                l_pageinfo.logicalName = CurPage.CaptionTitle
            End If

            Dim fs As System.Drawing.FontStyle
            If currentPage Then
                fs = FontStyle.Bold
            Else
                fs = FontStyle.Regular
            End If

            Dim rlocativepath As String = ""
            ' Strips the project folder prefix from the row text. For example, with project
            ' "C:\site\p.lmp" (pos 8), "C:\site\sub\a.pag" becomes ".\sub\a.pag" and
            ' "C:\site\a.pag" stays "a.pag". The current page is wrapped in "[ ]".
            Dim pos = InStrRev(l_ctx.Context.Project.Filename, IO.Path.DirectorySeparatorChar)
            If pos > 0 Then
                Dim tmpstring, newrelatifpagepath As String
                tmpstring = Mid(ListBoxPages.Items(e.Index), pos + 1, Len(ListBoxPages.Items(e.Index)) - pos)
                pos = InStrRev(tmpstring, IO.Path.DirectorySeparatorChar)
                newrelatifpagepath = tmpstring
                If pos > 0 Then
                    newrelatifpagepath = ".\" + newrelatifpagepath
                End If
                If currentPage Then
                    rlocativepath = "[ " & newrelatifpagepath & " ]"
                Else
                    rlocativepath = newrelatifpagepath
                End If
            End If
            brush = New SolidBrush(Cp)
            ' A new font is built on each draw from the constructor kernel's edit font at size 9,
            ' bold for the current page.
            Dim ft As New Font(m_kernel.GetEditFont, 9, fs)
            x = x + imgsize + 5

            ' Centring uses the form's font height, not ft's. For example, with a 40-pixel row and
            ' a height of 13, y is Y+14, the title is drawn at Y+7.5 and the path at Y+20.5.
            ' Without a title, only the path is drawn at Y+14.
            If l_pageinfo.logicalName = "" Then
                y = e.Bounds.Y + (e.Bounds.Height - Me.Font.Height) / 2
                e.Graphics.DrawString(rlocativepath, ft, brush, New PointF(x, y))
            Else
                y = e.Bounds.Y + (e.Bounds.Height - Me.Font.Height) / 2
                e.Graphics.DrawString(l_pageinfo.logicalName, ft, brush, New PointF(x, y - (Me.Font.Height / 2)))
                e.Graphics.DrawString(rlocativepath, ft, brush, New PointF(x, y + (Me.Font.Height / 2)))
            End If
        End If
        If (e.State And DrawItemState.Focus) Then e.DrawFocusRectangle()
    End Sub
    ''' <summary>
    ''' Asks the application to switch only when the selected row differs from the kernel's current
    ''' page filename, compared exactly. The Go to button and the delete flow also call this
    ''' handler.
    ''' </summary>
    Private Sub ListBoxPages_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxPages.DoubleClick
        If Not KernelCtx.FormApp Is Nothing AndAlso Not (KernelCtx.FormApp.FormDocument Is Nothing) Then

            If ListBoxPages.SelectedIndex >= 0 Then
                Dim l_ctx = KernelCtx.FormApp.FormDocument
                Dim lmkernel As LMHypKernelWrp11.CLMKernel = l_ctx.m_kernel
                If ListBoxPages.SelectedItem <> l_ctx.m_kernel.GetCurrentPageFilename() Then
                    KernelCtx.FormApp.SwitchToPage(ListBoxPages.SelectedItem, 0)
                Else
                    ' depasse 
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when the kernel's IsSave returns nonzero, and stops with a warning if the file is
    ''' missing. It clears the kernel selection and loaded file, loads the page (ignoring load
    ''' errors), refreshes the buttons and object tree, and selects the matching row. Finally it
    ''' rewrites the page meta tags.
    ''' </summary>
    Private Sub SwitchToPage2(ByVal newPage As String)
        If Not KernelCtx.FormApp Is Nothing AndAlso Not (KernelCtx.FormApp.FormDocument Is Nothing) Then
            Dim l_ctx = KernelCtx.FormApp.FormDocument
            Dim lmkernel As LMHypKernelWrp11.CLMKernel = l_ctx.m_kernel
            If Not (lmkernel.IsSave = 0) Then
                If Not System.IO.File.Exists(newPage) Then
                    MsgBox(m_ResMan.GetString("RES_PAGE_NOT_FOUND"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_WARNING"))
                    Exit Sub
                End If
                lmkernel.UnSelectAll()
                lmkernel.ClearLoadedFile()
                Try
                    l_ctx.m_document.LoadFile(newPage)
                Catch
                End Try
                CheckControlContext()
                KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()
                ' The selection is changed only when it differs, which fires SelectedIndexChanged
                ' and refreshes the buttons again.
                If ListBoxPages.SelectedItem <> newPage Then
                    ListBoxPages.ClearSelected()
                    ListBoxPages.SelectedItem = newPage
                End If
                ListBoxPages.Refresh()
                Dim rf As String
                Dim pg As LMHypPageWRP11.CLMPage
                lmkernel.GetObjectFromName(lmkernel.GetPageObjectName, pg)
                rf = pg.Metatags
                ' Uppercase META KEYWORDS and DESCRIPTION forms become name/content forms, for
                ' example <META KEYWORDS="a,b"> becomes <meta name="keywords" content="a,b">. The
                ' first replacement ignores case and the other two do not. The page and project
                ' are saved only if the text changed.
                rf = Replace(rf, "<META KEYWORDS=", "<meta name=""keywords"" content=", 1, -1, CompareMethod.Text)
                rf = Replace(rf, "<META DESCRIPTION=", "<meta name=""description"" content=")
                rf = Replace(rf, "CHARSET", "CHARSET-NotUse")
                If rf <> pg.Metatags Then
                    pg.Metatags = rf
                    l_ctx.Context.SavePageAndProject()
                End If
            End If
        End If
    End Sub
    Private Sub ListBoxPages_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxPages.SelectedIndexChanged
        CheckControlContext()
    End Sub
    Private Sub butGotoPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGotoPage.Click
        ListBoxPages_DoubleClick(Nothing, Nothing)
    End Sub
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' On Error Resume Next makes any failing step, such as deleting a file that does not exist, be
    ''' skipped while the loop carries on. The Enabled check also guards the Delete-key path.
    ''' </summary>
    Public Sub butDeletePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDeletePage.Click
        On Error Resume Next

        If Not butDeletePage.Enabled Then Exit Sub
        If KernelCtx.FormApp Is Nothing Then Exit Sub
        If (KernelCtx.FormApp.FormDocument Is Nothing) Then Exit Sub
        If ListBoxPages.SelectedIndex < 0 Then Exit Sub

        Dim l_ctx = KernelCtx.FormApp.FormDocument
        Dim lmkernel As LMHypKernelWrp11.CLMKernel = l_ctx.m_kernel

        Dim mbr As DialogResult = CType(MsgBox(m_ResMan.GetString("RES_CONFIRM_PAGES_DELETE"), CType(MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, MsgBoxStyle), m_ResMan.GetString("RES_WARNING")), System.Windows.Forms.DialogResult)
        If mbr <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Dim pagearray As New Collection
        Dim i As Integer
        ' Indices are captured from highest to lowest before ClearSelected below empties the
        ' selection. Removing rows in that order keeps the lower indices valid. For example,
        ' selections 2 and 5 are removed as 5, then 2.
        For i = ListBoxPages.SelectedIndices.Count - 1 To 0 Step -1
            pagearray.Add(ListBoxPages.SelectedIndices(i))
        Next
        ' The editor is moved to the project's first page before any file is removed. While the
        ' Enabled guard holds, the first page cannot be among the deleted ones, because
        ' CheckControlContext disables delete when it is selected.
        For i = 0 To ListBoxPages.Items.Count - 1
            If ListBoxPages.Items(i) = l_ctx.Context.Project.FirstPageFilename Then
                ListBoxPages.ClearSelected()
                ListBoxPages.SelectedIndex = i
                ListBoxPages_DoubleClick(Nothing, Nothing)
                Exit For
            End If

        Next
        For i = 1 To pagearray.Count
            Dim index As Integer
            Dim pagefilename As String
            index = pagearray.Item(i)
            pagefilename = ListBoxPages.Items(index)
            ListBoxPages.Items.RemoveAt(index)
            Dim j As Integer
            Dim pageinfo As PageInfo = Nothing
            ' Only the first cache entry whose name matches exactly is removed.
            For j = 1 To colPageInfo.Count
                pageinfo = colPageInfo.Item(j)
                If pageinfo.pagefn = pagefilename Then
                    colPageInfo.Remove(j)
                    Exit For
                End If
            Next
            ' Supprimer page
            Dim extweb As Object = lmkernel.GetWebExtensionFromPageFile(pagefilename)
            Kill(pagefilename)

            Dim ficti As New System.IO.FileInfo(pagefilename)
            Dim pp, nn As String

            pp = ficti.DirectoryName
            ' Thumbnail name. For example, "C:\site\home.pag" gives "C:\site\~tn_home.gif".
            nn = Mid(ficti.Name, 1, Len(ficti.Name) - Len(ficti.Extension))
            pp = pp & "\~tn_" & nn & ".gif"
            Kill(pp)

            ' Maps the page path to its published file: relative to ScnPath, made absolute under
            ' WebPath, adjusted by ValidateNameForFTP, and then every ".pag" in the path is
            ' replaced by the web extension.
            pagefilename = LMWebCreatorCommon.PathUtilities.FileToRelatifPath(lmkernel.ScnPath, pagefilename)
            pagefilename = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(lmkernel.WebPath, pagefilename)
            pagefilename = LMWebCreatorCommon.PathUtilities.ValidateNameForFTP(lmkernel.WebPath, pagefilename)
            pagefilename = pagefilename.Replace(".pag", extweb)
            Kill(pagefilename)
            If (extweb = ".html") Then

                ' For ".html" pages, the extra "<name>pag.html" file is also deleted. For example,
                ' "a.html" gives "apag.html".
                pagefilename = pagefilename.Replace(".html", "pag.html")
                Kill(pagefilename)
            End If

        Next


    End Sub
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Copies the single selected page under a name chosen in the FormPageName dialog, in the same
    ''' folder. If the page is the current one, lmkernel.IsSave is called first and its result is
    ''' ignored. Cancelling the dialog stops before any file is touched.
    ''' </summary>
    Private Sub butCopyPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCopyPage.Click
        If Not KernelCtx.FormApp.FormDocument Is Nothing Then
            Dim lmkernel As LMHypKernelWrp11.CLMKernel = KernelCtx.FormApp.FormDocument.m_kernel
            If ListBoxPages.SelectedItem Is Nothing Then Exit Sub
            Dim pagecurrent As Boolean = False
            Try
                If ListBoxPages.SelectedIndex <> -1 Then
                    pagecurrent = (ListBoxPages.SelectedItem = lmkernel.GetCurrentPageFilename())
                End If
            Catch
            End Try
            If pagecurrent Then
                lmkernel.IsSave()
            End If
            Dim fip As New System.IO.FileInfo(ListBoxPages.SelectedItem)

            Dim ipf As New LMWebCreatorKernelRes11.FormPageName(fip.DirectoryName, m_kernel)
            ipf.ShowDialog()
            If ipf.DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
            Dim strnewpagefn As String = ipf.Filename

            ' The second FreeFile call comes after the first file is opened, so the two file
            ' numbers differ.
            Dim fichierSource As Integer = FreeFile()
            FileOpen(fichierSource, fip.FullName, OpenMode.Input)
            Dim fichierTarget As Integer = FreeFile()
            FileOpen(fichierTarget, strnewpagefn, OpenMode.Output)
            Dim tarray() As String


            While Not EOF(fichierSource)
                If tarray Is Nothing Then
                    ReDim tarray(0)
                Else
                    ReDim Preserve tarray(UBound(tarray) + 1)
                End If
                tarray(UBound(tarray)) = LineInput(fichierSource)
                ' Any line containing "~gen" or "_gen" is replaced entirely by "NULL". For
                ' example, "IMG:~gen_12.png" becomes "NULL".
                If InStr(tarray(UBound(tarray)), "~gen") Then
                    tarray(UBound(tarray)) = "NULL"
                End If
                If InStr(tarray(UBound(tarray)), "_gen") Then
                    tarray(UBound(tarray)) = "NULL"
                End If
            End While
            FileClose(fichierSource)

            Dim i As Integer
            For i = 0 To UBound(tarray)
                ' Print adds no line break itself, so each line is written with an explicit CRLF.
                Print(fichierTarget, tarray(i) & vbCrLf)
            Next
            FileClose(fichierTarget)

            Dim nofi, nifi As System.IO.FileInfo
            Dim nintd, nintds As String
            nofi = New System.IO.FileInfo(fip.FullName)
            nifi = New System.IO.FileInfo(strnewpagefn)

            ' A "~tn_<name>.png" thumbnail is preferred, and "~tn_<name>.gif" is used only when no
            ' .png exists. For example, "home.pag" gives "~tn_home.png".
            nintd = nofi.DirectoryName & "\~tn_" & fip.Name.Replace(".pag", ".png")
            If System.IO.File.Exists(nintd) Then
                nintds = nifi.DirectoryName & "\~tn_" & nifi.Name.Replace(".pag", ".png")
                System.IO.File.Copy(nintd, nintds)
            Else
                nintd = nofi.DirectoryName & "\~tn_" & fip.Name.Replace(".pag", ".gif")
                If System.IO.File.Exists(nintd) Then
                    nintds = nifi.DirectoryName & "\~tn_" & nifi.Name.Replace(".pag", ".gif")
                    System.IO.File.Copy(nintd, nintds)
                End If
            End If


            ' The copy is appended at the end of the list, not in folder order, and gets no cache
            ' entry until it is drawn.
            ListBoxPages.Items.Add(strnewpagefn)

        End If

    End Sub
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Button rules: New is enabled whenever a document is open. Copy and Rename need exactly one
    ''' selected row. Delete needs at least one, with the project's first page not among them. Go to
    ''' needs exactly one that is not the current page. With no document, every button is disabled.
    ''' </summary>
    Public Sub CheckControlContext()
        If Not KernelCtx.FormApp Is Nothing AndAlso Not (KernelCtx.FormApp.FormDocument Is Nothing) Then
            Dim l_ctx = KernelCtx.FormApp.FormDocument
            Dim lmkernel As LMHypKernelWrp11.CLMKernel = l_ctx.m_kernel
            Dim i As Integer
            Dim firstPageSelected As Boolean = False
            For i = 0 To ListBoxPages.Items.Count - 1
                If ListBoxPages.Items(i) = l_ctx.Context.Project.FirstPageFilename Then
                    Try
                        If ListBoxPages.GetSelected(i) Then
                            firstPageSelected = True
                        End If
                    Catch win32ex As Win32Exception
                        If ListBoxPages.SelectedItem = l_ctx.Context.Project.FirstPageFilename Then
                            firstPageSelected = True
                        End If
                    End Try

                End If
            Next
            butNewPage.Enabled = True
            butCopyPage.Enabled = (ListBoxPages.SelectedItems.Count = 1)
            butDeletePage.Enabled = (ListBoxPages.SelectedItems.Count > 0 And firstPageSelected = False)

            Dim pagecurrent As Boolean = False
            Try
                If ListBoxPages.SelectedIndex <> -1 Then
                    pagecurrent = (ListBoxPages.SelectedItem = lmkernel.GetCurrentPageFilename())
                End If
            Catch
            End Try
            butGotoPage.Enabled = (ListBoxPages.SelectedItems.Count = 1 And pagecurrent = False)

            butRenamePage.Enabled = (ListBoxPages.SelectedItems.Count = 1)

        Else
            butNewPage.Enabled = False
            butCopyPage.Enabled = False
            butDeletePage.Enabled = False
            butGotoPage.Enabled = False
            butRenamePage.Enabled = False
        End If
    End Sub
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Selects the row under the mouse, then copies the button states into the shared page context
    ''' menu and shows it. Setting the index to -1 first clears any multi-selection and makes the
    ''' change register even when the row was already selected.
    ''' </summary>
    Private Sub ContextMenu2_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenu2.Popup
        If Not KernelCtx.FormApp.FormDocument Is Nothing Then
            Dim pp As Point
            pp = Me.PointToClient(MousePosition)
            Dim ppScreen As Point
            ppScreen = ListBoxPages.PointToScreen(ListBoxPages.Location)
            Dim pfscreen As Point
            pfscreen = Me.PointToScreen(Me.Location)
            Dim findex As Integer
            findex = ListBoxPages.IndexFromPoint(pp.X - ppScreen.X + pfscreen.X, pp.Y - ppScreen.Y + pfscreen.Y)
            If findex > -1 Then
                ListBoxPages.SelectedIndex = -1
                ListBoxPages.SelectedIndex = findex
                ' DoEvents lets the selection handlers, and therefore CheckControlContext, run
                ' before the button states are copied.
                Application.DoEvents()
            End If
            KernelCtx.FormApp.FormDocument.m_contextMenus.CmdPageCopy.Enabled = Me.butCopyPage.Enabled
            KernelCtx.FormApp.FormDocument.m_contextMenus.CmdPageDelete.Enabled = Me.butDeletePage.Enabled
            KernelCtx.FormApp.FormDocument.m_contextMenus.CmdPageGoTo.Enabled = Me.butGotoPage.Enabled
            KernelCtx.FormApp.FormDocument.m_contextMenus.CmdPageNew.Enabled = Me.butNewPage.Enabled
            KernelCtx.FormApp.FormDocument.m_contextMenus.CmdPageRename.Enabled = Me.butRenamePage.Enabled
            KernelCtx.FormApp.FormDocument.m_contextMenus.ContextMenuPage.Visible = True
            KernelCtx.FormApp.FormDocument.m_contextMenus.ContextMenuPage.Show(CType(Me, System.Windows.Forms.Control), pp)
        End If
    End Sub

    Private Sub ListBoxPages_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxPages.MouseDown
        ' A click outside any row clears the selection; either way the buttons are recomputed.
        If ListBoxPages.IndexFromPoint(e.X, e.Y) = -1 Then
            ListBoxPages.ClearSelected()
            CheckControlContext()
        Else
            CheckControlContext()
        End If
    End Sub


    ''' <summary>
    ''' Starts a rename. The row is scrolled to the top and TextBox1 is placed inside the list box
    ''' over the row, filled with the file name without its extension and the caret at the end. The
    ''' commit happens in TextBox1_LostFocus, and Tag "" clears any earlier cancel.
    ''' </summary>
    Private Sub butRenamePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRenamePage.Click
        ListBoxPages.TopIndex = ListBoxPages.SelectedIndex
        Dim itmrect As Rectangle
        itmrect = ListBoxPages.GetItemRectangle(ListBoxPages.SelectedIndex)
        TextBox1.Left = itmrect.Left + 108
        TextBox1.Top = itmrect.Top + (itmrect.Height - TextBox1.Height) / 2
        TextBox1.Width = itmrect.Width - 114
        ListBoxPages.Controls.Add(TextBox1)
        Dim fp As New System.IO.FileInfo(ListBoxPages.SelectedItem)
        TextBox1.Text = Mid(fp.Name, 1, fp.Name.Length - fp.Extension.Length)
        TextBox1.SelectionStart = TextBox1.Text.Length
        TextBox1.Visible = True
        TextBox1.Focus()
        TextBox1.Tag = ""
        ' Repainting the row lets DrawItem see that the box is visible and leave out the text.
        ListBoxPages.Invalidate(ListBoxPages.GetItemRectangle(ListBoxPages.SelectedIndex))
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' Escape sets CANCEL before hiding the box, so the focus loss that follows does not
        ' commit.
        If TextBox1.Tag = "CANCEL" Then Exit Sub
        If (KernelCtx.FormApp Is Nothing) OrElse (KernelCtx.FormApp.FormDocument Is Nothing) Then Exit Sub

        Dim i As Integer
        Dim l_ctx = KernelCtx.FormApp.FormDocument
        Dim caracters As String = "\/<>|?*"
        For i = 1 To caracters.Length
            ' Rejects any of \ / < > | ? * and a trailing dot. Every failed check puts focus back
            ' in the box, so editing goes on.
            If TextBox1.Text.IndexOfAny(caracters.ToCharArray) <> -1 Or TextBox1.Text.EndsWith(".") Then
                MsgBox(m_ResMan.GetString("RES_RENPAG_INVALIDCHARS"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
                TextBox1.Focus()
                Exit Sub
            End If
        Next
        Dim f As System.IO.FileInfo
        Try
            f = New System.IO.FileInfo(TextBox1.Text)
        Catch ex As Exception
            MsgBox(m_ResMan.GetString("RES_RENPAG_INVALIDFILE"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            TextBox1.Focus()
            Exit Sub
        End Try

        ' The user types the name without an extension. For example, "news" becomes
        ' "<folder>\news.pag", while "news.pag" is refused.
        If UCase(f.Extension) = ".PAG" Then
            MsgBox(m_ResMan.GetString("RES_RENPAG_PAGEXT"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            TextBox1.Focus()
            Exit Sub
        End If
        f = New System.IO.FileInfo(ListBoxPages.SelectedItem)


        Dim newfilename As String
        newfilename = f.DirectoryName & "\" & TextBox1.Text & ".pag"

        f = New System.IO.FileInfo(newfilename)



        ' A name that differs only in case counts as unchanged and just closes the editor.
        If UCase(f.FullName) = UCase(Me.ListBoxPages.SelectedItem) Then
            ListBoxPages.Controls.Remove(TextBox1)
            TextBox1.Hide()
            ListBoxPages.Invalidate(ListBoxPages.GetItemRectangle(ListBoxPages.SelectedIndex))
            Exit Sub
        End If


        If f.Exists Then
            MsgBox(m_ResMan.GetString("RES_RENPAG_EXISTS"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            TextBox1.Focus()
            Exit Sub
        End If
        Dim lmkernel As LMHypKernelWrp11.CLMKernel = l_ctx.m_kernel

        ' The extension is read from the old path before the page file is moved.
        Dim extweb As String = lmkernel.GetWebExtensionFromPageFile(Me.ListBoxPages.SelectedItem)
        Try
            f = New System.IO.FileInfo(Me.ListBoxPages.SelectedItem)
            ' If the .pag move fails, nothing has changed yet and the editor stays open.
            f.MoveTo(newfilename)
        Catch ex As Exception
            MsgBox(m_ResMan.GetString("RES_RENPAG_RENERR"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
            TextBox1.Focus()
            Exit Sub
        End Try

        Dim currentfilename As String
        currentfilename = LMWebCreatorCommon.PathUtilities.FileToRelatifPath(lmkernel.ScnPath, Me.ListBoxPages.SelectedItem)
        currentfilename = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(lmkernel.WebPath, currentfilename)
        currentfilename = LMWebCreatorCommon.PathUtilities.ValidateNameForFTP(lmkernel.WebPath, currentfilename)
        currentfilename = currentfilename.Replace(".pag", extweb)

        Dim newcurrentfilename As String
        newcurrentfilename = LMWebCreatorCommon.PathUtilities.FileToRelatifPath(lmkernel.ScnPath, newfilename)
        newcurrentfilename = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(lmkernel.WebPath, newcurrentfilename)
        newcurrentfilename = LMWebCreatorCommon.PathUtilities.ValidateNameForFTP(lmkernel.WebPath, newcurrentfilename)
        newcurrentfilename = newcurrentfilename.Replace(".pag", extweb)

        ' Errors moving the published file are ignored, for example when the page was never
        ' published.
        Try
            Dim fii As New System.IO.FileInfo(currentfilename)
            fii.MoveTo(newcurrentfilename)
        Catch ex As Exception

        End Try

        If Me.ListBoxPages.Items(Me.ListBoxPages.SelectedIndex) = l_ctx.m_kernel.GetCurrentPageFilename Then
            Dim curpage As LMHypPageWRP11.CLMPage

            l_ctx.m_kernel.GetObjectFromName(l_ctx.m_kernel.GetPageObjectName, curpage)
            curpage.Filename = newfilename
            l_ctx.m_kernel.SetCurrentPageFilename(newfilename)
        End If
        Dim l_isfirstPage As Boolean
        l_isfirstPage = False
        If Me.ListBoxPages.Items(Me.ListBoxPages.SelectedIndex) = l_ctx.Context.Project.FirstPageFilename Then l_isfirstPage = True
        Me.ListBoxPages.Items(Me.ListBoxPages.SelectedIndex) = newfilename
        If l_isfirstPage Then
            ' If the first page was renamed, the project's FirstPageFilename is updated and the
            ' project is saved.
            l_ctx.Context.Project.FirstPageFilename = newfilename
            l_ctx.Context.SaveProject()
        End If
        ListBoxPages.Controls.Remove(TextBox1)
        TextBox1.Hide()
        ListBoxPages.Invalidate(ListBoxPages.GetItemRectangle(ListBoxPages.SelectedIndex))
        KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter moves focus to the list, which fires LostFocus and commits. Escape marks the edit
        ' as cancelled and removes the box.
        Select Case e.KeyCode
            Case 13 ' VkKeyReturn
                ListBoxPages.Focus()
            Case 27 ' VkKEYEscape
                TextBox1.Tag = "CANCEL"
                ListBoxPages.Controls.Remove(TextBox1)
                TextBox1.Hide()
        End Select
    End Sub
    Private Sub ListBoxPages_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBoxPages.KeyDown
        ' Goes through the same path as the Delete button, including its Enabled guard and
        ' confirmation.
        If e.KeyCode = Windows.Forms.Keys.Delete Then
            butDeletePage_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub m_progridpalette_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles m_progridpalette.SelectedGridItemChanged
        ' Any selection that is not a palette colour resets m_selectedColor to -1 before the
        ' buttons are recomputed.
        If e.NewSelection Is Nothing Then
            m_selectedColor = -1
            Exit Sub
        End If
        If TypeOf (e.NewSelection.Value) Is LMWebCreatorKernelRes11.CPaletteColor Then
            Dim pc As LMWebCreatorKernelRes11.CPaletteColor
            pc = e.NewSelection.Value
            m_selectedColor = pc.ColorIndex
            CheckControlContext()
        Else
            m_selectedColor = -1
            CheckControlContext()
        End If

    End Sub
    Private Sub FormToolPages_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' ReleaseHandle restores the list box's original window procedure.
        SC_ListBox2.ReleaseHandle()
    End Sub
    Private WithEvents SC_ListBox2 As SubClass
    ''' <summary>
    ''' Keeps the upper 16 bits and divides by 65536 in two steps. For example, &amp;H00050003 gives
    ''' 5, and -1 gives -1, so the result is the signed high word.
    ''' </summary>
    Public Function GetHiWord(ByVal l As Integer) As Int16
        Dim temp As Integer

        'Shift 16 bits to the right only, and get the number on the left of the decimal
        temp = ((l And &HFFFF0000) / &H100) / &H100

        GetHiWord = temp
    End Function
    ''' <summary>
    ''' One-shot flag: when True, the next WM_PAINT to the list box is swallowed, and the flag
    ''' resets.
    ''' </summary>
    Public skipPaint As Boolean = False
    Private Sub SC_ListBox2_CallBackProc(ByRef m As System.Windows.Forms.Message) Handles SC_ListBox2.CallBackProc
        Dim l_callDefWndProc As Boolean = True
        Select Case m.Msg
            Case 15 ' WM_PAINT 
                If skipPaint Then
                    skipPaint = False
                    l_callDefWndProc = False
                    m.Result = New IntPtr(0)
                    ' A WM_PAINT that is not passed on leaves the update region invalid, so
                    ' Windows would keep sending paints. Validating the whole area stops that.
                    ValidateRect(ListBoxPages.Handle, 0)
                End If
        End Select

        If l_callDefWndProc Then
            SC_ListBox2.CallDefWndProc(m)
        End If
    End Sub

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Only repaints. Cached entries whose thumbfn is already set keep their images, and entries
    ''' not yet tried load when preview is on.
    ''' </summary>
    Private Sub CheckPreview_CheckedChanged(sender As Object, e As EventArgs) Handles CheckPreview.CheckedChanged
        ListBoxPages.Refresh()
    End Sub
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Searches file names only (text after the last path separator), case-insensitively. It starts
    ''' after the selected item and wraps once to the top. Empty search text matches every name, so
    ''' it just steps to the next page.
    ''' </summary>
    Private Sub butFindNext_Click(sender As Object, e As EventArgs) Handles butFindNext.Click
        Dim charat As Integer = 0
        If ListBoxPages.SelectedIndex >= 0 Then
            ' For example, with 5 rows, selecting row 1 starts at 2 and selecting row 4 wraps to
            ' 0. A selection exists, so the count is at least 1.
            charat = (ListBoxPages.SelectedIndex + 1) Mod ListBoxPages.Items.Count
            ListBoxPages.Invalidate(ListBoxPages.GetItemRectangle(ListBoxPages.SelectedIndex))
        End If
        Dim startat As Integer = charat
        For charat = charat To ListBoxPages.Items.Count - 1
            Dim onepage As String
            onepage = ListBoxPages.Items(charat)
            Dim pos2 As Integer
            pos2 = InStrRev(onepage, IO.Path.DirectorySeparatorChar)

            If InStr(Mid(onepage, pos2 + 1, Len(onepage) - pos2).ToLower, txtFind.Text.ToLower) > 0 Then
                ListBoxPages.SelectedIndex = -1
                ListBoxPages.SelectedIndex = charat
                ListBoxPages.TopIndex = ListBoxPages.SelectedIndex
                ListBoxPages.Invalidate(ListBoxPages.GetItemRectangle(ListBoxPages.SelectedIndex))
                Exit Sub
            End If
            ' At the last row, a search that started above 0 restarts from the top: charat -1
            ' becomes 0 after Next. A search that started at 0 has already seen every row, so it
            ' stops with the selection unchanged.
            If charat = ListBoxPages.Items.Count - 1 Then
                ' fin 
                If startat = 0 Then Exit Sub
                startat = 0
                charat = -1
            End If
        Next
    End Sub

    Private Sub txtFind_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFind.KeyPress
        ' Handled keeps the Enter key from being processed further as a character.
        If e.KeyChar = vbCr Then
            e.Handled = True
            butFindNext_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Creates a page chosen from the library. It stops when IsSave returns 0, the same test
    ''' SwitchToPage2 uses, or when the library helper returns False. It clears the selection and
    ''' unmanaged element objects, then loads the new file and sets its web extension.
    ''' </summary>
    Private Async Sub butNewPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNewPage.Click
        If KernelCtx.FormApp.FormDocument Is Nothing Then Exit Sub
        Dim l_ctx = KernelCtx.FormApp.FormDocument
        Dim lmkernel As LMHypKernelWrp11.CLMKernel = l_ctx.m_kernel
        If lmkernel.IsSave() = 0 Then Exit Sub
        lmkernel.UnSelectAll()
        KernelCtx.FormApp.m_UcElement.CleanObjectsNotManageTabelems()
        Dim newpagefn As String
        Dim webext As String
        If Not (New LMWebCreatorKernelRes11.Util()).GetNewPageFromLibrairie(Me, lmkernel, newpagefn, webext) Then Exit Sub
        l_ctx.m_document.LoadFile(newpagefn)
        Dim pg As LMHypPageWRP11.CLMPage
        lmkernel.GetObjectFromName(lmkernel.GetPageObjectName, pg)
        pg.SetWebExtension(webext)
        ' The awaited loading object is disposed at End Using, after the page and project are
        ' saved and the list and object tree are rebuilt. LoadPagesList selects whatever row
        ' matches the kernel's current page.
        Using loading = Await LMWebCreatorKernelRes11.LoadingHelper.StartLoading()
            l_ctx.Context.SavePageAndProject()
            Application.DoEvents()
            LoadPagesList()
            KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()
        End Using
    End Sub

End Class
