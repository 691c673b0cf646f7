' Shows the project's pages in a list and lets the user open, create, copy, rename or delete them,
' keeping page files, thumbnails and generated web files in step. The constructor stores the
' kernel and restores the window from the registry. The first activation fills the list from the
' form document's page folders. After that, each selection change calls CheckControlContext to
' enable or disable the buttons. Every list item carries its PageInfo in Tag, and every handler
' reads it back to find the page file. Thumbnails live in ImageListPages: LoadListImages builds
' them in bulk when preview is on, and create and copy add them one at a time; any way of closing
' saves the window state.
Imports System.Windows.Forms
Imports LMHypPageWRP11
Imports LMWebCreatorCommon
Imports LMWebCreatorKernelRes11

Public Class FormPages2
    Private fitmp As New System.IO.FileInfo(Application.ExecutablePath)
#Region " Déclarations "
    ''' <summary>
    ''' Looks up the dialog's localized texts (confirmations, errors, rename prompts) by key through
    ''' GetString each time a message or input box is shown.
    ''' </summary>
    Public m_ResMan As New Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
    ''' <summary>
    ''' Set True once the first activation has filled the list, so later activations of the dialog
    ''' do not rebuild it.
    ''' </summary>
    Private m_blnInitDone As Boolean = False
    ''' <summary>
    ''' True while LoadWindowState is applying stored values; SaveWindowState writes nothing while
    ''' it is set, so a partly restored state is never written back.
    ''' </summary>
    Dim m_loadingReg As Boolean = False
    ''' <summary>
    ''' Folder of the running executable, with a trailing backslash, filled by the constructor.
    ''' </summary>
    Dim apppath As String
#End Region

    <CLSCompliant(False)>
    Public Sub New(ByRef kern As LMHypKernelWrp11.CLMKernel)
        MyBase.New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        'Ajoutez une implémentation InitializeComponent quelconque après l'appel InitializeComponent().
        Dim fi As New System.IO.FileInfo(Application.ExecutablePath)
        apppath = fi.Directory.FullName & "\"
        ' The kernel must be stored before LMInitControls and LoadWindowState, because both are
        ' given or read m_kernel; LoadWindowState does nothing while it is Nothing.
        m_kernel = kern
        If CoreCtx.IsMobile Then
            Dim _f As New System.IO.FileInfo(Application.ExecutablePath)
            ' In mobile mode the icon is loaded from mobile.ico in the executable's folder, so
            ' that file must ship beside the program.
            Me.Icon = New System.Drawing.Icon(_f.Directory.FullName & "\mobile.ico")
        End If
        VBHelpers.LMInitControls(Me.Controls, m_kernel)

        ' Restoring here, before the first Show, lets the stored StartPosition, size and location
        ' take effect when the form opens; setting CheckPreview here can also raise CheckedChanged
        ' while the list is still empty.
        LoadWindowState()
    End Sub

    Private m_kernel As LMHypKernelWrp11.CLMKernel

    ''' <summary>
    ''' Fills the page list on the first activation only, with wait cursors on the main window, this
    ''' form and the list while the list is built, and default cursors afterwards.
    ''' </summary>
    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        If Not Me.m_blnInitDone Then
            KernelCtx.FormApp.Cursor = Cursors.WaitCursor
            Me.Cursor = Cursors.WaitCursor
            Me.ListViewPages.Cursor = Cursors.WaitCursor
            ' The list is filled here rather than in the constructor, so it reflects the project
            ' as it is when the dialog actually appears.
            Me.LoadPagesList()
            Me.ListViewPages.Focus()
            Me.ListViewPages.Cursor = Cursors.Default
            Me.Cursor = Cursors.Default
            KernelCtx.FormApp.Cursor = Cursors.Default
            Me.m_blnInitDone = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the form document's page folders and selects the page currently open
    ''' in the kernel; nothing is added when there is no form document, no project or the project
    ''' has an empty filename.
    ''' </summary>
    Private Sub LoadPagesList()
        Dim pageinfo As ClassPages.PageInfo

        ' Efface la liste actuelle des pages
        Me.ClearPagesList()

        ' Controle que l' on a bien accès a un formdocument
        If Not KernelCtx.FormApp.FormDocument Is Nothing Then
            ' The nested loops walk each folder and then each page in it, so items appear grouped
            ' in folder order.
            Dim formdoc As FormDocument = KernelCtx.FormApp.FormDocument

            ' Controle que le projet existe bien
            If Not formdoc.Context.Project Is Nothing AndAlso formdoc.Context.Project.Filename <> "" Then

                ' Recupere le nom de la page active
                Dim physiquename As String = Me.m_kernel.GetCurrentPageFilename

                ' Bloque le dessin de la list
                Me.ListViewPages.BeginUpdate()
                Dim folding As ClassPages.FolderInfo
                ' Passe en revue les pages du projet
                For Each folding In formdoc.m_folder_pages.m_folders_files
                    For Each pageinfo In folding.m_pages
                        ' Init le pointeur d' image 
                        Dim image_index As Integer = -1
                        ' Crée un item pour cette page

                        Dim pageitem As New ListViewItem
                        ' The PageInfo in Tag is the only link from an item to its page file;
                        ' double-click, delete, copy, rename and CheckControlContext all cast it
                        ' back.
                        pageitem.Tag = pageinfo
                        ' -1 means no image; LoadListImages replaces it when preview is on.
                        pageitem.ImageIndex = image_index
                        ' With m_name "home.pag" and m_logicalname "Home", the text is "home.pag",
                        ' a line break, then " (Home)".
                        pageitem.Text = pageinfo.m_name & vbCrLf & " (" & pageinfo.m_logicalname & ")"

                        Me.ListViewPages.Items.Add(pageitem)
                        ' Si c' est la page active 
                        If physiquename = pageinfo.m_physiquename Then
                            ' Selectionne cet item
                            pageitem.Selected = True
                            ' The current page is matched on its full physical path; selecting it
                            ' raises SelectedIndexChanged, which refreshes the button states.
                            pageitem.Focused = True
                        End If
                    Next
                Next
                'Réactive le dessin de la list
                Me.ListViewPages.EndUpdate()

                ' Controle si l' on switch en mode Vignette ou non
                If Me.CheckPreview.Checked Then
                    ' Charge les images 
                    Me.LoadListImages()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a thumbnail for every listed page and points each item at its image; it works only
    ''' while ImageListPages is empty, so the images are built once per filling of the list.
    ''' </summary>
    Public Sub LoadListImages()

        ' Recupere la liste des pages du projet
        If Me.ImageListPages.Images.Count <= 0 Then

            Dim Currentcursor As Windows.Forms.Cursor
            Currentcursor = Me.Cursor
            Me.Cursor = Cursors.WaitCursor

            Dim item As ListViewItem
            Dim pageinfo As ClassPages.PageInfo

            ' Passe en revue la liste des pages du projet
            For Each item In Me.ListViewPages.Items
                pageinfo = CType(item.Tag, ClassPages.PageInfo)
                ' A page whose CreateThumbnail returns Nothing keeps ImageIndex -1 and is shown
                ' without an image.
                Dim thumb As LMUtilRes11.CBmp = pageinfo.CreateThumbnail
                If Not thumb Is Nothing Then
                    Me.ImageListPages.Images.Add(thumb.GetCopyBitmap())
                    Dim i As Object = Me.ImageListPages.Images.Count - 1
                    ' The new image is the last one in the list, so its index is Count - 1; for
                    ' example, after the third image is added, Count is 3 and the item gets index
                    ' 2.
                    item.ImageIndex = CType(i, Integer)
                End If

            Next

            ' Puts back whatever cursor was set before, rather than forcing the default.
            Me.Cursor = Currentcursor

        End If
    End Sub

    ''' <summary>
    ''' Empties both the thumbnails and the items and re-attaches the image list, so the list view
    ''' never points at images of removed items.
    ''' </summary>
    Public Sub ClearPagesList()
        Me.ImageListPages.Images.Clear()
        Me.ListViewPages.Items.Clear()
        Me.ListViewPages.LargeImageList = Me.ImageListPages
    End Sub

    ''' <summary>
    ''' Switches the editor to the single selected page and closes this dialog; it does nothing when
    ''' zero or several items are selected or when the selection is already the current page.
    ''' </summary>
    Private Sub ListViewPages_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListViewPages.DoubleClick
        If Not KernelCtx.FormApp Is Nothing Then
            If Not KernelCtx.FormApp.FormDocument Is Nothing Then
                If Me.ListViewPages.SelectedItems.Count = 1 Then
                    Dim formdoc As FormDocument = KernelCtx.FormApp.FormDocument
                    Dim pageinfo As ClassPages.PageInfo = CType(Me.ListViewPages.SelectedItems(0).Tag, ClassPages.PageInfo)
                    If pageinfo.m_physiquename <> Me.m_kernel.GetCurrentPageFilename() Then
                        ' Closing first saves the window state and sets DialogResult to OK, which
                        ' ends the modal dialog before the editor loads the other page.
                        ButClose_Click(Nothing, Nothing)
                        KernelCtx.FormApp.SwitchToPage(pageinfo.m_physiquename, 0)
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub butGotoPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butGotoPage.Click
        ' The Go To button uses the same checks and switch as a double-click.
        ListViewPages_DoubleClick(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Deletes a generated web file and its companions: the file itself, the same path with .js and
    ''' .css, and files named base_* in the images and buttons subfolders. Each deletion is in its
    ''' own Try, so a missing file does not stop the rest.
    ''' </summary>
    Sub CleanWebFileAndDependencis(ByVal filename As String)
        Try
            Kill(filename)
        Catch ex As Exception

        End Try
        Dim fi As New System.IO.FileInfo(filename)
        ' For "C:\web\news.html", pathwtext is "C:\web\news" and pathwextwotext is "news", so the
        ' later calls remove news.js, news.css, images\news_*.* and buttons\news_*.*.
        Dim pathwtext As String = filename.Substring(0, filename.Length - fi.Extension.Length)
        Dim pathwextwotext As String = fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length)

        Try
            Kill(pathwtext + ".js")
        Catch ex As Exception

        End Try
        Try
            Kill(pathwtext + ".css")
        Catch ex As Exception

        End Try
        Try
            ' Kill accepts wildcards, so this removes every file in images whose name starts with
            ' the page base name followed by an underscore.
            Kill(fi.DirectoryName + "\images\" + pathwextwotext + "_*.*")
        Catch ex As Exception

        End Try
        Try
            Kill(fi.DirectoryName + "\buttons\" + pathwextwotext + "_*.*")
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Deletes the selected pages after confirmation: each page file, its thumbnails and its
    ''' generated web files, and removes its list item once the page file is gone.
    ''' </summary>
    Public Sub butDeletePage_Click(sender As Object, e As EventArgs) Handles butDeletePage.Click
        ' With Resume Next, a failing statement is skipped and the next one runs, so missing
        ' thumbnails or web files are passed over silently; Err is checked only after the page
        ' file deletion.
        On Error Resume Next
        Dim formdoc As FormDocument, item As ListViewItem, pageinfo As ClassPages.PageInfo
        Dim i As Integer
        Dim index As Integer, result As MsgBoxResult
        ' Controle si l'on a le droit de supprimer la page active
        If Me.butDeletePage.Enabled Then

            ' Controle que tout est OK
            If KernelCtx.FormApp Is Nothing Then Exit Sub
            If KernelCtx.FormApp.FormDocument Is Nothing Then Exit Sub
            If Me.ListViewPages.SelectedItems.Count < 0 Then Exit Sub

            ' Recupere le formdoc
            formdoc = KernelCtx.FormApp.FormDocument

            ' Demande une confirmation a l' utilisateur
            result = MsgBox(m_ResMan.GetString("RES_CONFIRM_PAGES_DELETE"), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, m_ResMan.GetString("RES_WARNING"))
            ' Any answer but Yes leaves the files and the list untouched.
            If result <> MsgBoxResult.Yes Then Exit Sub

            ' Place le curseur en mode attente
            Me.Cursor = Cursors.WaitCursor

            ' Bloque le dessin de la fenetre
            Me.ListViewPages.BeginUpdate()
            ' Passe en revue les items (attention, ils sont a rebours) = memoire
            For i = 0 To ListViewPages.SelectedItems.Count - 1
                ' This first loop acts only when the project's start page is in the selection; it
                ' narrows the selection to that item and runs the double-click handler, which
                ' closes the dialog and opens that page when it is not the current one.
                item = ListViewPages.SelectedItems.Item(i)
                pageinfo = CType(item.Tag, ClassPages.PageInfo)
                If pageinfo.m_physiquename = formdoc.Context.Project.FirstPageFilename Then
                    ' Chargement page index
                    ListViewPages.SelectedItems.Clear()
                    item.Selected = True
                    ListViewPages_DoubleClick(Nothing, Nothing)
                    Exit For
                End If
            Next
            ' The loop walks the selection from the end: removing the last selected item does not
            ' shift the indices of the earlier ones, so each i stays valid while items disappear.
            For i = ListViewPages.SelectedIndices.Count - 1 To 0 Step -1
                item = ListViewPages.SelectedItems.Item(i)
                pageinfo = CType(item.Tag, ClassPages.PageInfo)


                ' Supprime les fichiers de la page

                Dim strfilenamepage As String = pageinfo.m_physiquename
                ' The web extension is read before the page file is deleted, because it comes from
                ' the page file itself.
                Dim ext As String = m_kernel.GetWebExtensionFromPageFile(strfilenamepage)

                Dim fi As New System.IO.FileInfo(strfilenamepage)

                ' For a page file "news.pag", Name is "news.pag" and Extension ".pag", so
                ' logicalname is "news"; it names the ~tn_news thumbnails.
                Dim logicalname As String = Mid(fi.Name, 1, Len(fi.Name) - Len(fi.Extension))

                ' Err is cleared so that the check below reflects only this Kill and not an
                ' earlier skipped error.
                Err.Clear()
                Kill(strfilenamepage)
                ' A page file that is still there could not be deleted; it stays in the list.
                If Err.Number <> 0 AndAlso System.IO.File.Exists(strfilenamepage) Then
                    MsgBox(Err.Description, MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
                    Err.Clear()
                    Continue For
                End If

                ' Supprime l' item
                ListViewPages.Items.Remove(item)

                ' Both a .gif and a .png thumbnail name are tried; any one that does not exist
                ' just raises an error that Resume Next skips.
                Dim strfilethumb As String = fi.DirectoryName
                strfilethumb = fi.DirectoryName & "\~tn_" & logicalname & ".gif"
                Kill(strfilethumb)
                strfilethumb = fi.DirectoryName & "\~tn_" & logicalname & ".png"
                Kill(strfilethumb)
                ' The page path is made relative to the kernel's scene folder and then re-rooted
                ' in the web folder, giving the location of the page's generated output.
                strfilenamepage = LMWebCreatorCommon.PathUtilities.FileToRelatifPath(m_kernel.ScnPath, strfilenamepage)

                ' Controle du web
                strfilenamepage = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(Me.m_kernel.WebPath, strfilenamepage)
                strfilenamepage = LMWebCreatorCommon.PathUtilities.ValidateNameForFTP(Me.m_kernel.WebPath, strfilenamepage)
                ' Replace changes every ".pag" in the path, so a path like "C:\web\news.pag"
                ' becomes "C:\web\news.html" when ext is ".html".
                strfilenamepage = strfilenamepage.Replace(".pag", ext)
                Me.CleanWebFileAndDependencis(strfilenamepage)

                If ext = ".html" Then
                    ' For HTML output a second file is also removed: "C:\web\news.html" becomes
                    ' "C:\web\newspag.html".
                    strfilenamepage = strfilenamepage.Replace(".html", "pag.html")
                    Kill(strfilenamepage)
                End If

            Next
            ' Dégèle le dessin de la fenetre
            Me.ListViewPages.EndUpdate()

            'Remet le Resource 
            Me.Cursor = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Creates a page from the library, loads it into the document, gives it its web extension,
    ''' saves page and project, and then appends it to the list.
    ''' </summary>
    Private Sub butNewPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butNewPage.Click
        ' Controle si l' on a bien accès a un formdocument
        If Not KernelCtx.FormApp.FormDocument Is Nothing Then
            Dim formdoc As FormDocument = KernelCtx.FormApp.FormDocument
            Dim NewPageFilename As String
            Dim NewPageWebExt As String

            ' Controle si la page courante est sauvegardees
            If Me.m_kernel.IsSave() = 1 Then

                ' Arme la page courante (au cas ou)
                Me.m_kernel.UnSelectAll()
                ' The selection is cleared and objects are cleaned before the current page is
                ' replaced by the new one.
                KernelCtx.FormApp.m_UcElement.CleanObjectsNotManageTabelems()

                'Charge un page vierge avec fond de page
                If New LMWebCreatorKernelRes11.Util().GetNewPageFromLibrairie(Me, Me.m_kernel, NewPageFilename, NewPageWebExt) Then
                    Dim l_page As LMHypPageWRP11.CLMPage

                    formdoc.m_document.LoadFile(NewPageFilename)
                    ' The page object is fetched by name into l_page so that the web extension can
                    ' be stored on the page just loaded.
                    m_kernel.GetObjectFromName(Me.m_kernel.GetPageObjectName, l_page)
                    l_page.SetWebExtension(NewPageWebExt)

                    ' Saving page and project before CreatePageInfo ensures the new page file
                    ' exists on disk when its PageInfo is built.
                    formdoc.Context.SavePageAndProject()
                    ' Crée une page info
                    Dim pageinfo As ClassPages.PageInfo
                    pageinfo = formdoc.m_folder_pages.CreatePageInfo(NewPageFilename)

                    ' Crée un item pour cette page
                    Dim image_index As Integer = -1
                    ' The thumbnail is added only while the preview box is checked; otherwise
                    ' LoadListImages builds it when preview is turned on.
                    Dim thumb As LMUtilRes11.CBmp = If(Me.CheckPreview.Checked, pageinfo.CreateThumbnail, Nothing)
                    If Not thumb Is Nothing Then
                        ImageListPages.Images.Add(thumb.GetCopyBitmap())
                        ' As in LoadListImages, the image just added sits at Count - 1.
                        image_index = ImageListPages.Images.Count - 1
                    End If

                    Dim pageitem As New ListViewItem
                    pageitem.Tag = pageinfo
                    pageitem.ImageIndex = image_index
                    pageitem.Text = pageinfo.m_name & vbCrLf & pageinfo.m_logicalname
                    Me.ListViewPages.Items.Add(pageitem)
                    ' The object tree is reloaded because the editor now shows the new page.
                    KernelCtx.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the single selected page file line by line under a name chosen by the user, copies
    ''' its thumbnail, and lists the copy.
    ''' </summary>
    Private Sub butCopyPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butCopyPage.Click
        ' Controle si l' on a bien accès a un formdocument
        If Not KernelCtx.FormApp.FormDocument Is Nothing Then
            Dim formdoc As FormDocument = KernelCtx.FormApp.FormDocument

            ' Controle si l' on a bien qu' un item de selectionné dans la liste des pages
            If Me.ListViewPages.SelectedItems.Count = 1 Then
                ' Sauvegarde farouchement l' etat actuel 
                Dim itemselected As ListViewItem = Me.ListViewPages.SelectedItems(0)
                Dim pageinfo As ClassPages.PageInfo = CType(itemselected.Tag, ClassPages.PageInfo)

                Dim blnLoadCurrentPage As Boolean = False
                Try
                    ' If GetCurrentPageFilename throws, the flag stays False and the page is
                    ' copied as it is on disk.
                    blnLoadCurrentPage = (pageinfo.m_physiquename = Me.m_kernel.GetCurrentPageFilename)
                Catch
                End Try
                If blnLoadCurrentPage Then
                    ' IsSave is called only for the page open in the editor, before its file is
                    ' read below; its return value is not used.
                    Me.m_kernel.IsSave()
                End If

                ' Demande un nom de page 
                Dim fi As New System.IO.FileInfo(pageinfo.m_physiquename)
                ' The name dialog is opened on the source page's folder; Cancel ends the copy with
                ' no file written.
                Dim f = New LMWebCreatorKernelRes11.FormPageName(fi.DirectoryName, Me.m_kernel)
                f.ShowDialog(Me)
                If f.DialogResult <> DialogResult.Cancel Then
                    Dim strNewFileName As String = f.Filename

                    ' Copie le fichier
                    Dim FileID As Integer = FreeFile()
                    Dim NewFileID As Integer = 0
                    Try
                        FileOpen(FileID, fi.FullName, OpenMode.Input)
                        ' FreeFile is called again after the first FileOpen, so the output gets a
                        ' different file number from the input.
                        NewFileID = FreeFile()
                        FileOpen(NewFileID, strNewFileName, OpenMode.Output)

                        Dim tabstr() As String
                        While Not EOF(FileID)
                            If tabstr Is Nothing Then
                                ReDim tabstr(0)
                            Else
                                ' The array grows by one slot for each line read; ReDim Preserve
                                ' keeps the lines already stored.
                                ReDim Preserve tabstr(UBound(tabstr) + 1)
                            End If
                            tabstr(UBound(tabstr)) = LineInput(FileID)
                            ' Any line containing "~gen" or "_gen" is written to the copy as the
                            ' single word NULL in place of its text.
                            If InStr(tabstr(UBound(tabstr)), "~gen") Then tabstr(UBound(tabstr)) = "NULL"
                            If InStr(tabstr(UBound(tabstr)), "_gen") Then tabstr(UBound(tabstr)) = "NULL"
                        End While

                        Dim i As Integer
                        ' Each stored line is written with vbNewLine, so the copy ends with a line
                        ' break even if the source did not.
                        For i = 0 To UBound(tabstr)
                            Print(NewFileID, tabstr(i) & vbNewLine)
                        Next
                    Finally
                        FileClose(FileID)
                        ' NewFileID stays 0 when the output file was never opened, and only an
                        ' opened output is closed.
                        If NewFileID > 0 Then FileClose(NewFileID)
                    End Try

                    ' Copie le fichier thumbnail 
                    Dim cur_file As New System.IO.FileInfo(fi.FullName)
                    Dim new_file As New System.IO.FileInfo(strNewFileName)
                    ' The thumbnail name comes from the page file name: "news.pag" gives
                    ' "~tn_news.png". The .gif version is copied only when no .png exists.
                    Dim tmp As String = cur_file.DirectoryName & "\~tn_" & fi.Name.Replace(".pag", ".png")
                    If System.IO.File.Exists(tmp) Then
                        Dim newtmp As String = new_file.DirectoryName & "\~tn_" & new_file.Name.Replace(".pag", ".png")
                        System.IO.File.Copy(tmp, newtmp)
                    Else
                        tmp = cur_file.DirectoryName & "\~tn_" & fi.Name.Replace(".pag", ".gif")
                        If System.IO.File.Exists(tmp) Then
                            Dim newtmp As String = new_file.DirectoryName & "\~tn_" & new_file.Name.Replace(".pag", ".gif")
                            System.IO.File.Copy(tmp, newtmp)
                        End If
                    End If
                    ' Ajoute une item dans la liste des pages
                    ' Crée une page info
                    pageinfo = formdoc.m_folder_pages.CreatePageInfo(strNewFileName)

                    ' Crée un item pour cette page
                    Dim image_index As Integer = -1
                    Dim thumb As LMUtilRes11.CBmp = If(Me.CheckPreview.Checked, pageinfo.CreateThumbnail, Nothing)
                    If Not thumb Is Nothing Then
                        ImageListPages.Images.Add(thumb.GetCopyBitmap())
                        image_index = ImageListPages.Images.Count - 1
                    End If

                    ' The variable is reused for the new item; the source item stays in the list
                    ' unchanged.
                    itemselected = New ListViewItem
                    itemselected.Tag = pageinfo
                    itemselected.ImageIndex = image_index
                    itemselected.Text = pageinfo.m_name & vbCrLf & pageinfo.m_logicalname
                    Me.ListViewPages.Items.Add(itemselected)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the buttons from the current selection: New always, Copy, Rename and Go To only for
    ''' exactly one item, Delete for one or more items that do not include the start page. With no
    ''' form application or no form document, every button is disabled.
    ''' </summary>
    Public Sub CheckControlContext()

        ' Controle que les infos qui dependent de la page active sont Ok
        If Not KernelCtx.FormApp Is Nothing Then
            If Not KernelCtx.FormApp.FormDocument Is Nothing Then
                Dim formdoc As FormDocument = KernelCtx.FormApp.FormDocument

                ' Controle l' etat de la page demarage
                Dim cpt As Integer
                Dim startpagesel As Boolean = False
                For cpt = 0 To Me.ListViewPages.Items.Count - 1
                    Dim itm As ListViewItem = Me.ListViewPages.Items(cpt)
                    Dim pageinfo As ClassPages.PageInfo = CType(itm.Tag, ClassPages.PageInfo)
                    ' The scan checks every item, so the start page blocks Delete wherever it sits
                    ' in a multiple selection.
                    If (pageinfo.m_physiquename = formdoc.Context.Project.FirstPageFilename) AndAlso itm.Selected Then startpagesel = True
                Next

                Me.butNewPage.Enabled = True
                Me.butCopyPage.Enabled = (Me.ListViewPages.SelectedItems.Count = 1)
                ' Example: two pages selected, neither the start page, gives Delete on while Copy,
                ' Rename and Go To are off.
                Me.butDeletePage.Enabled = (Me.ListViewPages.SelectedItems.Count > 0) And Not startpagesel
                Dim currentpagesel As Boolean = False
                Try
                    ' If GetCurrentPageFilename throws, currentpagesel stays False and Go To stays
                    ' enabled for a single selection.
                    If Me.ListViewPages.SelectedItems.Count = 1 Then currentpagesel = (CType(Me.ListViewPages.SelectedItems(0).Tag, ClassPages.PageInfo).m_physiquename = Me.m_kernel.GetCurrentPageFilename)
                Catch
                End Try
                ' Go To is off when the one selected page is already open, which matches the
                ' double-click handler doing nothing in that case.
                Me.butGotoPage.Enabled = (Me.ListViewPages.SelectedItems.Count = 1) And Not currentpagesel

                Me.butRenamePage.Enabled = (Me.ListViewPages.SelectedItems.Count = 1)
            Else
                Me.butNewPage.Enabled = False
                Me.butCopyPage.Enabled = False
                Me.butDeletePage.Enabled = False
                Me.butGotoPage.Enabled = False
                Me.butRenamePage.Enabled = False
            End If
        Else
            Me.butNewPage.Enabled = False
            Me.butCopyPage.Enabled = False
            Me.butDeletePage.Enabled = False
            Me.butGotoPage.Enabled = False
            Me.butRenamePage.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Renames the single selected page file to a user-supplied base name, moves its thumbnails,
    ''' removes the web files generated under the old name, and updates the editor, the project
    ''' start page and the list item.
    ''' </summary>
    Private Sub butRenamePage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butRenamePage.Click
        If Me.ListViewPages.SelectedItems.Count = 1 Then
            ' Sauvegarde l' etat actuel 
            Dim itemselected As ListViewItem = Me.ListViewPages.SelectedItems(0)
            Dim pageinfo As ClassPages.PageInfo = CType(itemselected.Tag, ClassPages.PageInfo)

            ' Demande un nouveau nom de page
            Dim strinput As String = InputBox(m_ResMan.GetString("RES_NEWPAGENAMETEXTE"), m_ResMan.GetString("RES_NEWPAGENAMETITLE"), pageinfo.m_name.Remove(pageinfo.m_name.Length - 4))

            ' Controle si l' utilisateur a annulé le travail
            If strinput = Nothing Or strinput = "" Then Exit Sub

            ' Controle que tout est OK
            If KernelCtx.FormApp Is Nothing Then Exit Sub
            If KernelCtx.FormApp.FormDocument Is Nothing Then Exit Sub

            ' Prepare le formdocument
            Dim formdoc As FormDocument = KernelCtx.FormApp.FormDocument

            ' Supprime l' extence du nom si elle existe
            Dim tmp As String = ""
            ' Everything from the first dot on is dropped: "news.v2" becomes "news", and ".x"
            ' becomes empty, which cancels the rename.
            Dim index As Integer = strinput.IndexOf(".")
            If index >= 0 Then
                strinput = strinput.Substring(0, index)
                If strinput.Length <= 0 Then
                    Exit Sub
                End If
            End If

            ' Controle que la nouvelle est ok
            Dim fi As New System.IO.FileInfo(pageinfo.m_name)
            ' The old base name, taken from m_name without its extension, is used to find the
            ' thumbnails to move.
            Dim logicalname As String = fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length)
            Dim cpt As Integer

            ' Controle les caracteres interdits
            For cpt = 1 To "\/<>|?*".Length
                ' The input is refused if it contains any of \ / < > | ? * or ends with a dot.
                If (strinput.IndexOfAny(CType("\/<>|?*".ToCharArray, Char())) <> -1) Or strinput.EndsWith(".") Then
                    MsgBox(m_ResMan.GetString("RES_RENPAG_INVALIDCHARS"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
                    Exit Sub
                End If
            Next
            ' Controle que l' on a bien un filename valide
            Try
                ' Building a FileInfo from the name validates it as a path; an exception is
                ' reported as an invalid file name.
                fi = New System.IO.FileInfo(strinput)
            Catch ex As Exception
                MsgBox(m_ResMan.GetString("RES_RENPAG_INVALIDFILE"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
                Exit Sub
            End Try

            ' Controle l' extension 
            If UCase(fi.Extension) = ".PAG" Then
                MsgBox(m_ResMan.GetString("RES_RENPAG_PAGEXT"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
                Exit Sub
            End If

            ' Recupere le new_strpath 
            fi = New System.IO.FileInfo(pageinfo.m_physiquename)
            ' The renamed page stays in the same folder with the .pag extension: the input "news"
            ' in "C:\scn" gives "C:\scn\news.pag".
            Dim new_strpath As String = fi.DirectoryName & "\" & strinput & ".pag"

            fi = New System.IO.FileInfo(new_strpath)
            ' Controle si le fichier existe deja !
            If fi.FullName.ToUpper <> pageinfo.m_physiquename.ToUpper Then

                ' The comparison is case-insensitive, so a rename that changes only letter case
                ' skips this whole block and nothing is renamed; another existing file of the new
                ' name stops the rename.
                If fi.Exists Then
                    MsgBox(m_ResMan.GetString("RES_RENPAG_EXISTS"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
                    Exit Sub
                End If

                ' Recupere l' extension de la page
                Dim ext As String = m_kernel.GetWebExtensionFromPageFile(pageinfo.m_physiquename)

                ' Rename la page
                Try
                    fi = New System.IO.FileInfo(pageinfo.m_physiquename)
                    ' After MoveTo, fi describes the new file; it stays in the same folder, so
                    ' DirectoryName still locates the thumbnails.
                    fi.MoveTo(new_strpath)

                    ' Relocalise les thumbnails
                    Try
                        ' Each thumbnail move has its own Try, so a failed .gif move does not
                        ' block the .png one, and neither aborts the rename.
                        Dim do_filename As String = fi.DirectoryName & "\~tn_" & logicalname & ".gif"
                        Dim sp_filename As String = fi.DirectoryName & "\~tn_" & strinput & ".gif"
                        If System.IO.File.Exists(do_filename) Then
                            System.IO.File.Move(do_filename, sp_filename)
                            tmp = sp_filename
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        Dim do_filename As String = fi.DirectoryName & "\~tn_" & logicalname & ".png"
                        Dim sp_filename As String = fi.DirectoryName & "\~tn_" & strinput & ".png"
                        If System.IO.File.Exists(do_filename) Then
                            System.IO.File.Move(do_filename, sp_filename)
                            ' tmp keeps the last thumbnail moved; when both exist, the .png path
                            ' wins. It stays empty when neither existed.
                            tmp = sp_filename
                        End If
                    Catch ex As Exception
                    End Try

                Catch ex As Exception
                    MsgBox(m_ResMan.GetString("RES_RENPAG_RENERR"), MsgBoxStyle.Exclamation, m_ResMan.GetString("RES_ERROR"))
                    Exit Sub
                End Try

                ' Supprime les fichiers Web 
                Dim do_file As String = LMWebCreatorCommon.PathUtilities.FileToRelatifPath(m_kernel.ScnPath, pageinfo.m_physiquename)
                ' Controle du web
                do_file = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(Me.m_kernel.WebPath, do_file)
                do_file = LMWebCreatorCommon.PathUtilities.ValidateNameForFTP(Me.m_kernel.WebPath, do_file)
                ' The old web path is derived exactly as in the delete handler, so "news.pag" maps
                ' to, for example, "news.html" under the web folder.
                do_file = do_file.Replace(".pag", ext)

                Dim sp_file As String = LMWebCreatorCommon.PathUtilities.FileToRelatifPath(m_kernel.ScnPath, new_strpath)
                ' Controle du web
                sp_file = LMWebCreatorCommon.PathUtilities.FileToAbsolutePath(Me.m_kernel.WebPath, sp_file)
                sp_file = LMWebCreatorCommon.PathUtilities.ValidateNameForFTP(Me.m_kernel.WebPath, sp_file)

                sp_file = sp_file.Replace(".pag", ext)

                ' Only the output generated under the old name is deleted here; nothing is
                ' produced for the new name at this point.
                Me.CleanWebFileAndDependencis(do_file)

                ' Si c' est la page active 
                If pageinfo.m_physiquename = formdoc.m_kernel.GetCurrentPageFilename Then
                    ' When the renamed page is open in the editor, both the page object and the
                    ' kernel's current filename are pointed at the new path, so a later save
                    ' writes to the renamed file.
                    Dim l_page As LMHypPageWRP11.CLMPage
                    formdoc.m_kernel.GetObjectFromName(formdoc.m_kernel.GetPageObjectName, l_page)
                    l_page.Filename = new_strpath
                    formdoc.m_kernel.SetCurrentPageFilename(new_strpath)
                End If

                Dim bWasStartPage As Boolean = False

                ' This test must run before pageinfo.m_physiquename is overwritten, because it
                ' compares against the old path.
                If pageinfo.m_physiquename = formdoc.Context.Project.FirstPageFilename Then
                    bWasStartPage = True
                End If

                ' Renome l' item du listview et les pageinfos
                pageinfo.m_name = strinput & ".pag"
                ' The PageInfo in the item's Tag is updated in place, so later handlers see the
                ' new path and the new thumbnail.
                pageinfo.m_physiquename = new_strpath
                pageinfo.m_thumbnail = tmp

                ' The text uses the same name and logical name layout as items added by create and
                ' copy.
                itemselected.Text = pageinfo.m_name & vbCrLf & pageinfo.m_logicalname

                If bWasStartPage Then
                    ' The project file is saved only when the start page moved, so the project
                    ' keeps pointing at an existing file.
                    formdoc.Context.Project.FirstPageFilename = new_strpath
                    formdoc.Context.SaveProject()
                End If
                ' The caption is refreshed because the current page file may have been renamed.
                formdoc.UpdateCaptionTitle()


            End If
        End If
    End Sub
    ''' <summary>
    ''' The keyboard shortcuts reuse the button handlers; Delete still checks whether the Delete
    ''' button is enabled, so the key follows the same start-page rule.
    ''' </summary>
    Private Sub ListViewPages_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ListViewPages.KeyDown
        ' Controle si l' on appuie sur la tche effacer
        If e.KeyCode = Keys.Delete Then
            Me.butDeletePage_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.F2 Then
            Me.butRenamePage_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Turning preview on builds any missing thumbnails and shows large icons; turning it off
    ''' switches to the plain list without discarding the images.
    ''' </summary>
    Private Sub CheckPreview_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckPreview.CheckedChanged
        If Me.CheckPreview.Checked Then
            Me.LoadListImages()
            Me.ListViewPages.View = View.LargeIcon
            Me.ListViewPages.Focus()
        Else
            Me.ListViewPages.View = View.List
            Me.ListViewPages.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each selection change re-evaluates which buttons are usable.
    ''' </summary>
    Private Sub ListViewPages_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListViewPages.SelectedIndexChanged

        ' Controle si les etats sont OK
        Me.CheckControlContext()

    End Sub
    ''' <summary>
    ''' Every way of closing the form goes through ButClose_Click, so the window state is saved
    ''' whatever the route.
    ''' </summary>
    Private Sub FormPage2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call ButClose_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Saving the window state comes before setting DialogResult, which is what ends the modal
    ''' dialog.
    ''' </summary>
    Private Sub ButClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButClose.Click
        Me.SaveWindowState()
        Me.DialogResult = DialogResult.OK
    End Sub
    ''' <summary>
    ''' Writes the state under the kernel's registry base plus "Environnement\FormPages" in HKCU,
    ''' creating the key if needed; it does nothing without a kernel or while LoadWindowState is
    ''' running.
    ''' </summary>
    Public Sub SaveWindowState()
        If Not Me.m_kernel Is Nothing AndAlso (Not Me.m_loadingReg) Then
            Dim strRegKey As String = ""

            Me.m_kernel.GetRegKeyBase(strRegKey)

            strRegKey = strRegKey & "Environnement\FormPages"

            ' The key is opened writable; when it is missing it is created, and if creation fails
            ' nothing is saved.
            Dim objRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strRegKey, True)

            If objRegKey Is Nothing Then
                objRegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strRegKey)
                If objRegKey Is Nothing Then
                    Exit Sub
                End If
            End If

            ' StartPosition is always stored as Manual, so the next LoadWindowState places the
            ' form at the saved X and Y.
            objRegKey.SetValue("StartPosition", CInt(FormStartPosition.Manual))

            objRegKey.SetValue("WindowState", CInt(Me.WindowState))

            ' Size and position are stored only in the Normal state, so maximized or minimized
            ' bounds never overwrite the last normal bounds.
            If Me.WindowState = FormWindowState.Normal Then
                objRegKey.SetValue("Width", Me.Width)
                objRegKey.SetValue("Height", Me.Height)
                objRegKey.SetValue("X", Me.Location.X)
                objRegKey.SetValue("Y", Me.Location.Y)
            End If

            ' CInt of a Boolean gives -1 for True and 0 for False; on load, any nonzero value
            ' converts back to True.
            objRegKey.SetValue("CheckPreview", CInt(Me.CheckPreview.Checked))
            objRegKey.Close()

        End If

    End Sub

    ''' <summary>
    ''' Restores StartPosition, size, location, window state and the preview box from the same
    ''' registry key that SaveWindowState writes.
    ''' </summary>
    Public Sub LoadWindowState()
        If Not Me.m_kernel Is Nothing Then
            ' The flag is raised before any property is set and lowered on both exits, so
            ' SaveWindowState is blocked only during the restore.
            Me.m_loadingReg = True

            Dim strRegKey As String = ""

            Me.m_kernel.GetRegKeyBase(strRegKey)

            strRegKey = strRegKey & "Environnement\FormPages"

            Dim objRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strRegKey, True)

            If objRegKey Is Nothing Then
                ' With no stored key the form centres on its parent; the key is then created
                ' empty, so every GetValue below returns its default.
                Me.StartPosition = FormStartPosition.CenterParent
                objRegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strRegKey)
                If objRegKey Is Nothing Then
                    Me.m_loadingReg = False
                    Exit Sub
                End If
            End If

            ' Missing values fall back to the defaults given here: centred on the parent, the
            ' current size and location, Normal state, and preview on.
            Me.StartPosition = CType(objRegKey.GetValue("StartPosition", FormStartPosition.CenterParent), FormStartPosition)


            Me.Width = CType(objRegKey.GetValue("Width", Me.Width), Integer)
            Me.Height = CType(objRegKey.GetValue("Height", Me.Height), Integer)
            Me.Location = New Drawing.Point(CType(objRegKey.GetValue("X", Me.Location.X), Integer), CType(objRegKey.GetValue("Y", Me.Location.Y), Integer))
            Me.WindowState = CType(objRegKey.GetValue("WindowState", FormWindowState.Normal), FormWindowState)

            Me.CheckPreview.Checked = CType(objRegKey.GetValue("CheckPreview", True), Boolean)
            objRegKey.Close()

            Me.m_loadingReg = False

            ' Runs after the restored size and location have been applied.
            LMWebCreatorKernelRes11.VBHelpers.ForceOnScreen(Me)

        End If

    End Sub

End Class
