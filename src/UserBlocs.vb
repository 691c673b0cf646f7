' A user control for browsing reusable blocks as 200×200 thumbnails in two list views: one for
' theme libraries and one for custom blocks, each a subfolder of the project's "Blocs" folder.
' Init binds the control to a document and its kernel, fills the theme combo, preselects the theme
' that matches the document's LML file, and loads the custom blocks. Double-click, the add-to-page
' buttons and dragging all build a "REPOSITORY:" string of block folders separated by semicolons,
' which goes to the kernel's paste or to drag-and-drop. Custom blocks are created from the
' kernel's current selection, and are deleted or renamed through their folders.
Imports LMWebCreatorKernelRes11
Imports LMHypKernelWrp11
Imports Elegant.Ui
Imports Microsoft
Imports System.Windows.Forms
Imports System.Drawing

Public Class UserBlocs

    ''' <summary>
    ''' Taken from the document in Init and left Nothing when there is no document; adding custom
    ''' blocks and pasting then do nothing.
    ''' </summary>
    Dim m_kernel As CLMKernel = Nothing
    ''' <summary>
    ''' "Blocs" is appended without a separator, so this path must end with one: "C:\Proj\" gives
    ''' "C:\Proj\Blocs".
    ''' </summary>
    Public m_pathProject As String
    Public m_lml As ClassLibraries
    Public m_formdocument As FormDocument
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The theme combo is filled only while it is empty, so calling this again does not duplicate
    ''' theme names.
    ''' </summary>
    Public Sub Init(ByVal lml As ClassLibraries, ByVal fdoc As FormDocument, ByVal path As String)
        m_formdocument = fdoc
        m_pathProject = path
        m_lml = lml
        If m_formdocument Is Nothing Then
            m_kernel = Nothing
        Else
            m_kernel = fdoc.m_kernel
        End If

        If ComboListTheme.Items.Count = 0 Then
            For Each e As ClassLibraries.LML In lml.ListLibBloc
                ComboListTheme.Items.Add(e.name)
            Next
        End If
        ' Setting SelectedIndex below raises ComboListTheme_SelectedIndexChanged, which fills the
        ' library list for that theme.
        If m_kernel IsNot Nothing Then
            Dim lmlfilename As String
            m_kernel.GetApplicationData("LMLFilename", lmlfilename)
            If lmlfilename <> "" Then
                ' Everything from the last dot on is dropped, so "Shop.v2.lml" becomes "Shop.v2" and
                ' matches a library file "Shop.v2.lml", whose stripped name is "Shop.v2".
                Dim pos As Object = InStrRev(lmlfilename, ".")
                If pos > 0 Then
                    lmlfilename = Mid(lmlfilename, 1, pos - 1)
                    lmlfilename = lmlfilename.Trim
                End If

                ' ind is the position in ListLibBloc, which is the same as the combo index because
                ' the combo was filled by walking the same list in the same order.
                Dim ind As Integer = 0
                For Each lml2 As ClassLibraries.LML In lml.ListLibBloc
                    Dim f As New IO.FileInfo(lml2.Filename)
                    ' Drops the extension, so "Shop.v2.lml" gives "Shop.v2" for comparison with
                    ' the stripped, trimmed document value.
                    Dim filename = f.Name.Substring(0, f.Name.Length - f.Extension.Length)
                    If filename = lmlfilename Then
                        ComboListTheme.SelectedIndex = ind
                        Exit For
                    End If
                    ind += 1
                Next
            End If
        End If


        ' The list is cleared before the document check, so without a document the custom list
        ' stays empty.
        ListViewCustom.Clear()

        If fdoc Is Nothing Then Return
        ' A failure to create the folder is ignored; UpdateListViewCustom then returns early when
        ' the folder is absent.
        Try
            IO.Directory.CreateDirectory(m_pathProject & "Blocs")
        Catch ex As Exception
        End Try
        UpdateListViewCustom(ListViewCustom, m_pathProject)

    End Sub
    ''' <summary>
    ''' Stored in each item's Tag. dir is the block folder used by paste, drag, delete and rename; a
    ''' rename updates dir but not name.
    ''' </summary>
    Public Class ListViewTag
        Public name As String
        Public dir As String
        Public Sub New(ByVal n As String, ByVal d As String)
            name = n
            dir = d
        End Sub

    End Class

    ''' <summary>
    ''' Reads only the first line of meta.txt, and a missing file throws to the caller. The item is
    ''' created with that line as its text, which is then replaced by name. The thumbnail is stored
    ''' in the list's image list keyed by dir, so the image follows the item.
    ''' </summary>
    Private Function AddBlocsInListView(ByRef lv As ListView, ByVal name As String, ByVal dir As String) As ListViewItem
        Dim sr As New IO.StreamReader(dir & "\" & "meta.txt", System.Text.Encoding.UTF8)
        Dim desc As String

        desc = sr.ReadLine()
        sr.Close()
        Dim item As ListViewItem = lv.Items.Add(desc)
        item.Text = name
        item.Tag = New ListViewTag(name, dir)

        If IO.File.Exists(dir & "\" & "thumbnail.png") Then
            Dim cbmpsrc As New LMUtilRes11.CBmp(dir & "\" & "thumbnail.png")
            ' The thumbnail is fitted into a 200×200 bitmap to match the ImageList size, then
            ' framed with a one-pixel black border.
            Dim image As Object = New Bitmap(200, 200, Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(image)
            cbmpsrc.DrawBestFit(g, 0, 0, 200, 200)
            cbmpsrc.Clear()
            g.DrawRectangle(Pens.Black, 0, 0, 200 - 1, 200 - 1)
            g.Dispose()
            lv.LargeImageList.Images.Add(dir, image)
            item.ImageKey = dir
        End If

        Return item
    End Function
    ''' <summary>
    ''' Builds a fresh ImageList on every call, so thumbnails from the previously shown theme are
    ''' dropped.
    ''' </summary>
    Private Sub UpdateListViewLibrary(ByRef lv As ListView, ByVal lml As ClassLibraries, ByVal blocstr As String)

        lv.Items.Clear()

        Dim imgbloctheme As New ImageList()
        imgbloctheme.ImageSize = New Size(200, 200)
        lv.LargeImageList = imgbloctheme

        Me.Cursor = Cursors.WaitCursor
        lv.BeginUpdate()

        ' The only caller passes ListViewLibrary, which was just cleared, so this check passes.
        If ListViewLibrary.Items.Count = 0 Then
            For Each lml2 As ClassLibraries.LML In lml.ListLibBloc
                If blocstr = lml2.name Then
                    ' Only blocks of the theme whose name equals blocstr are added; each block's
                    ' Description becomes the label and its Directory becomes the tag.
                    For Each blc As ClassLibraries.LibBloc In lml2.ListObjects
                        AddBlocsInListView(lv, blc.Description, blc.Directory)
                    Next
                End If
            Next

        End If

        lv.EndUpdate()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Each subfolder of &lt;project&gt;\Blocs is one block, labelled with its folder name.
    ''' </summary>
    Private Sub UpdateListViewCustom(ByRef lv As ListView, ByVal pathproject As String)

        lv.Items.Clear()

        Dim lstrdir() As String
        Try
            If Not IO.Directory.Exists(pathproject & "Blocs") Then
                Return
            End If
            lstrdir = IO.Directory.GetDirectories(pathproject & "Blocs")
        Catch ex As Exception
            Return
        End Try

        Dim imgbloccustom As New ImageList()
        imgbloccustom.ImageSize = New Size(200, 200)
        lv.LargeImageList = imgbloccustom
        Me.Cursor = Cursors.WaitCursor
        lv.BeginUpdate()

        For Each dir As String In lstrdir

            ' A folder whose meta.txt cannot be read is skipped instead of stopping the whole
            ' load.
            Try
                Dim dirinfo As New IO.DirectoryInfo(dir)
                AddBlocsInListView(lv, dirinfo.Name, dir)
            Catch ex As Exception
            End Try

        Next
        lv.EndUpdate()
        Me.Cursor = Cursors.Default

    End Sub



    ''' <summary>
    ''' Selected folders are joined last-selected-index first: with A at index 0 and B at index 1
    ''' selected, the data is "REPOSITORY:B;A".
    ''' </summary>
    Private Sub ListView_DoDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs)

        If m_formdocument Is Nothing Then Return
        Dim lv As ListView = sender
        If lv.SelectedIndices.Count = 0 Then Return


        Dim str As String = "REPOSITORY:"
        Dim cpt As Integer = 0
        For i As Integer = lv.SelectedIndices.Count - 1 To 0 Step -1
            Dim item As ListViewItem = lv.Items(lv.SelectedIndices(i))
            If item Is Nothing Then Return
            ' cpt is nonzero after the first path, so a semicolon goes before every path except
            ' the first.
            If cpt Then
                str = str & ";"
            End If
            str = str + item.Tag.dir
            cpt += 1
        Next


        ' With a single selection, the fourth line of meta.txt is split on spaces. Only when it
        ' has exactly four tokens do tokens 1 to 3 set the document's drag width, height and
        ' floating values; "a 320 240 False" sets 320, 240 and False. A read error leaves str2
        ' empty, which splits to one token, so nothing is set.
        If lv.SelectedIndices.Count = 1 Then
            Dim smeta As String = lv.Items(lv.SelectedIndices(0)).Tag.dir + "\meta.txt"
            Dim filenum As Integer = FreeFile()
            FileOpen(filenum, smeta, OpenMode.Binary, OpenAccess.Read, OpenShare.LockWrite)

            Dim str2 As String = ""
            Try
                LineInput(filenum)

                LineInput(filenum)

                LineInput(filenum)

                str2 = LineInput(filenum)
            Catch ex As Exception
            Finally
                FileClose(filenum)
            End Try
            Dim tstr = str2.Split(" ")
            If tstr.Count = 4 Then
                m_formdocument.m_dragwi = tstr(1)
                m_formdocument.m_draghi = tstr(2)
                m_formdocument.m_dragfloating = tstr(3)
            End If
        End If
        lv.DoDragDrop(str, DragDropEffects.Copy)

    End Sub

    ''' <summary>
    ''' Builds the same repository string as dragging, hands it to the kernel's PasteFromRepository,
    ''' then moves focus to the play panel and reloads the object tree. It needs both a document and
    ''' a kernel.
    ''' </summary>
    Private Sub ListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewCustom.DoubleClick, ListViewLibrary.DoubleClick

        If m_formdocument Is Nothing Then Return
        Dim lv As ListView = sender
        If lv.SelectedIndices.Count = 0 Then Return
        If m_kernel Is Nothing Then Return

        Dim str As String = "REPOSITORY:"
        Dim cpt As Object = 0
        For i As Integer = lv.SelectedIndices.Count - 1 To 0 Step -1
            Dim item As ListViewItem = lv.Items(lv.SelectedIndices(i))
            If item Is Nothing Then Return
            If cpt <> 0 Then
                str = str & ";"
            End If
            str = str + item.Tag.dir
            cpt += 1
        Next

        m_kernel.PasteFromRepository(True, 0, 0, str)

        m_formdocument.panelPlay.Focus()

        KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()

    End Sub

    ''' <summary>
    ''' CopyToRepository returns the folder of the new block. If that folder or its meta.txt cannot
    ''' be read, the error is swallowed and the list is not updated.
    ''' </summary>
    Private Sub ButAddCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButAddCustom.Click
        If m_kernel Is Nothing Then Return
        Dim dir As String = ""
        dir = m_kernel.CopyToRepository(m_pathProject)

        ' Clears the old selection so that only the new item ends up selected.
        ListViewCustom.SelectedItems.Clear()
        ListViewCustom.SelectedIndices.Clear()

        Try

            Dim dirinfo As New IO.DirectoryInfo(dir)
            Dim item As ListViewItem = AddBlocsInListView(ListViewCustom, dirinfo.Name, dir)
            item.Selected = True
            item.EnsureVisible()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs backwards so that removing an item does not shift the selected indices still to be
    ''' visited. Only top-level files are deleted. If the folder delete fails, the item is still
    ''' removed from the list.
    ''' </summary>
    Private Sub ButDelCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButDelCustom.Click

        For i As Integer = ListViewCustom.SelectedIndices.Count - 1 To 0 Step -1
            Dim item As ListViewItem = ListViewCustom.Items(ListViewCustom.SelectedIndices(i))
            If item Is Nothing Then Exit Sub

            Try
                Dim filelist As String() = IO.Directory.GetFiles(item.Tag.dir)
                For Each fn As String In filelist
                    IO.File.Delete(fn)
                Next
                IO.Directory.Delete(item.Tag.dir)
            Catch ex As Exception
            End Try
            ListViewCustom.Items.Remove(item)
        Next

    End Sub

    ''' <summary>
    ''' Renames the block folder within the same parent: "C:\Proj\Blocs\Old" with the label "New"
    ''' moves to "C:\Proj\Blocs\New". If the move fails, the edit is cancelled so the label keeps
    ''' the folder name.
    ''' </summary>
    Private Sub ListViewCustom_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ListViewCustom.AfterLabelEdit
        Dim item As ListViewItem = ListViewCustom.Items(e.Item)
        If item Is Nothing Then Return
        Dim srcdir As String = item.Tag.dir
        Dim dstdir As String = item.Tag.dir
        Dim i As Integer = dstdir.LastIndexOf(IO.Path.DirectorySeparatorChar)
        If i >= 0 Then
            dstdir = dstdir.Substring(0, i + 1) & e.Label

            Try
                IO.Directory.Move(srcdir, dstdir)
                item.Tag.dir = dstdir
            Catch ex As Exception
                e.CancelEdit = True
            End Try
        End If

    End Sub
    ''' <summary>
    ''' In-place editing starts only for exactly one selected item; saving the result is handled by
    ''' ListViewCustom_AfterLabelEdit.
    ''' </summary>
    Private Sub ButRenameCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButRenameCustom.Click
        If ListViewCustom.SelectedIndices.Count = 1 Then
            Dim item As ListViewItem = ListViewCustom.Items(ListViewCustom.SelectedIndices(0))
            If item Is Nothing Then Return
            item.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Enables adding a custom block only when a kernel is bound and it reports at least one
    ''' selected element.
    ''' </summary>
    Public Sub ElemSelectionChanged()

        If m_kernel Is Nothing Then
            ButAddCustom.Enabled = False
            Return
        End If

        If m_kernel.GetNSelect = 0 Then
            ButAddCustom.Enabled = False
            Return
        End If
        ButAddCustom.Enabled = True
    End Sub

    Private Sub ListViewLibrary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewLibrary.SelectedIndexChanged

        If ListViewLibrary.SelectedIndices.Count = 0 Then
            ButAddToPageFromLib.Enabled = False
            Return
        End If
        ButAddToPageFromLib.Enabled = True

    End Sub
    ''' <summary>
    ''' Delete and add-to-page need at least one selected item; rename needs exactly one.
    ''' </summary>
    Private Sub ListViewCustom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewCustom.SelectedIndexChanged
        If ListViewCustom.SelectedIndices.Count = 0 Then
            ButDelCustom.Enabled = False
            ButAddToPageFromCustom.Enabled = False
        Else
            ButDelCustom.Enabled = True
            ButAddToPageFromCustom.Enabled = True
        End If

        If ListViewCustom.SelectedIndices.Count <> 1 Then
            ButRenameCustom.Enabled = False
        Else
            ButRenameCustom.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Reuses the double-click path, so the same document and kernel checks apply.
    ''' </summary>
    Private Sub ButAddToPageFromLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButAddToPageFromLib.Click
        ListView_DoubleClick(ListViewLibrary, Nothing)
    End Sub

    Private Sub ButAddToPageFromCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButAddToPageFromCustom.Click
        ListView_DoubleClick(ListViewCustom, Nothing)
    End Sub

    ''' <summary>
    ''' Reloads the library list with the blocks of the theme whose name is now selected in the
    ''' combo.
    ''' </summary>
    Private Sub ComboListTheme_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboListTheme.SelectedIndexChanged
        UpdateListViewLibrary(ListViewLibrary, m_lml, ComboListTheme.Items(ComboListTheme.SelectedIndex))
    End Sub


End Class
