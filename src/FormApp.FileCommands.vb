Imports Elegant.Ui
Imports LMHypKernelWrp11

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form

    Public Enum MARGIN_TYPE
        LEFT
        RIGHT
        TOP
        BOTTOM
    End Enum

    Public Enum PADDING_TYPE
        LEFT
        RIGHT
        TOP
        BOTTOM
    End Enum

    Public Enum ALIGNTYPE
        ALIGN_NONE = 0
        ALIGN_LEFT = 1
        ALIGN_CENTER = 2
        ALIGN_RIGHT = 3
    End Enum

    ''' <summary>The open-file component's state: the kernel it reads project files with.</summary>
    Friend Class OpenFile
        Friend Shared m_kernel As CLMKernel
    End Class

    ''' <summary>
    ''' The active MDI child when it is a document window; Nothing while no project is open or the
    ''' empty-state screen is the active child.
    ''' </summary>
    Public ReadOnly Property FormDocument As FormDocument
        Get
            Dim f As FormDocument = TryCast(Me.ActiveMdiChild, FormDocument)
            If f Is Nothing OrElse f.IsDisposed Then
                Return Nothing
            End If
            Return f
        End Get
    End Property

    ''' <summary>
    ''' Shows the empty-state screen while no document is open (unless the backstage view covers the
    ''' window) and empties the object tree; hides it again once a document is active. Only one
    ''' project is open at a time, and OpenDocumentInner fills the tree and the ribbon for it.
    ''' </summary>
    Friend Sub FormApp_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
        If m_closing OrElse PageEmptyState Is Nothing Then
            Exit Sub
        End If
        If FormDocument IsNot Nothing Then
            PageEmptyState.Hide()
        Else
            If m_FormBarListElements IsNot Nothing Then
                m_FormBarListElements.UcObjectTree1.SetKernel(Nothing)
            End If
            If Not BackstageView1.Visible AndAlso Not PageEmptyState.Visible Then
                PageEmptyState.WindowState = FormWindowState.Maximized
                PageEmptyState.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a page from the page library to the open project, loads it and saves page and project.
    ''' </summary>
    Friend Sub CreateNewPage(ctx As LMWebCreatorCommon.Context.DocumentContext)
        Dim kernel As CLMKernel = FormDocument.m_kernel
        ' As in the pages panel, an unsaved page or a cancelled library dialog stops here.
        If kernel.IsSave() = 0 Then
            Exit Sub
        End If
        kernel.UnSelectAll()
        m_UcElement.CleanObjectsNotManageTabelems()
        Dim newpagefn As String = Nothing
        Dim webext As String = Nothing
        If Not (New LMWebCreatorKernelRes11.Util()).GetNewPageFromLibrairie(Me, kernel, newpagefn, webext) Then
            Exit Sub
        End If
        FormDocument.m_document.LoadFile(newpagefn)
        Dim pg As LMHypPageWRP11.CLMPage = Nothing
        kernel.GetObjectFromName(kernel.GetPageObjectName, pg)
        pg.SetWebExtension(webext)
        ctx.SavePageAndProject()
        FormDocument.UpdateListPages()
        UpdateRibPages()
        m_FormBarListElements.UcObjectTree1.SetKernel(kernel)
    End Sub

    Friend Sub ribFileNewPage_Click(sender As Object, e As EventArgs) Handles ribFileNewPage2.Click, ribObjPage.Click, ButtonNewPage.Click
        If FormDocument IsNot Nothing Then
            ribFormApp.BackstageViewVisible = False
            CreateNewPage(FormDocument.Context)
        End If
    End Sub

    ''' <summary>
    ''' Closing a document window runs its own closing logic, which asks whether to save. A window
    ''' whose close is refused stays open, so FormDocument is still set afterwards.
    ''' </summary>
    Friend Sub ribFileClose_Click(sender As Object, e As EventArgs) Handles ribFileClose2.Click
        For Each child As Form In MdiChildren
            If TypeOf child Is FormDocument Then
                child.Close()
            End If
        Next
        FormApp_MdiChildActivate(Nothing, Nothing)
        If FormDocument Is Nothing Then
            If m_FormBarListElements IsNot Nothing Then
                m_FormBarListElements.UcObjectTree1.ClearAll()
            End If
            If m_UcElement IsNot Nothing Then
                m_UcElement.CleanObjectsNotManageTabelems()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reached through ApplicationCommands.Save (CreateAppCommands), which ribFileSave2 and Ctrl+S
    ''' execute.
    ''' </summary>
    Friend Sub ribFileSave_Click(sender As Object, e As EventArgs)
        If FormDocument IsNot Nothing Then
            FormDocument.Context.SavePageAndProject()
        End If
    End Sub

    ''' <summary>
    ''' The whole project folder is copied, so the copy gets a folder of its own named after the new
    ''' project file: C:\Sites\Copy.lwc gives C:\Sites\Copy\Copy.lwc. The copy is then opened.
    ''' </summary>
    Friend Sub ribFileSaveAs_Click(sender As Object, e As EventArgs) Handles ribFileSaveAs2.Click
        If FormDocument Is Nothing Then
            Exit Sub
        End If
        Dim curproject As String = FormDocument.Context.Project.Filename
        Dim ext As String = IO.Path.GetExtension(curproject)
        Using dlg As New SaveFileDialog()
            dlg.Filter = "*" & ext & "|*" & ext
            dlg.InitialDirectory = IO.Path.GetDirectoryName(IO.Path.GetDirectoryName(curproject))
            If dlg.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            Dim newproject As String = IO.Path.Combine(IO.Path.GetDirectoryName(dlg.FileName), IO.Path.GetFileNameWithoutExtension(dlg.FileName), IO.Path.GetFileName(dlg.FileName))
            If IO.Directory.Exists(IO.Path.GetDirectoryName(newproject)) Then
                MsgBox(AppCtx.ResManString.GetString("RES_PROJECT_EXISTS"), MsgBoxStyle.Exclamation, AppCtx.ResManString.GetString("RES_WARNING"))
                Exit Sub
            End If
            FormDocument.Context.SavePageAndProject()
            If SaveProjectAs(curproject, newproject) Then
                OpenDocument(newproject, VBHelpers.OpenDocumentOption.None)
                If FormDocument IsNot Nothing Then
                    ribFormApp.BackstageViewVisible = False
                End If
            End If
        End Using
    End Sub

    Friend Sub ribFilePrint_Click(sender As Object, e As EventArgs) Handles ribFilePrint2.Click
        If FormDocument IsNot Nothing AndAlso PrintDialog1.ShowDialog(Me) = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Friend Sub ribFileExit_Click(sender As Object, e As EventArgs) Handles ribFileExit2.Click
        Me.Close()
    End Sub

    Friend Sub ribSelectRefresh_Click(sender As Object, e As EventArgs) Handles ribSelectRefresh.Click
        ribHomeRefresh_Click(sender, e)
    End Sub

    Friend Sub ShowHelp()
        System.Diagnostics.Process.Start(LMObjectsFactoryCommon.links.Documentation)
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts from the object tree. A shortcut runs only while its ribbon button is
    ''' enabled, so keyboard and ribbon follow the same rules set in UpdateMenu.
    ''' </summary>
    Friend Sub GLOBAL_PreviewKeyDown(e As PreviewKeyDownEventArgs)
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.X
                    If ribHomeCut.Enabled Then ribHomeCut_Click(Nothing, Nothing)
                Case Keys.C
                    If ribHomeCopy.Enabled Then ribHomeCopy_Click(Nothing, Nothing)
                Case Keys.V
                    If ribHomePaste.Enabled Then ribHomePaste_Click(Nothing, Nothing)
                Case Keys.A
                    If ribHomeSelectAll.Enabled Then ribHomeSelectAll_Click(Nothing, Nothing)
                Case Keys.Z
                    If ribHomeUndo.Enabled Then ribHomeUndo_Click(Nothing, Nothing)
            End Select
        ElseIf e.KeyCode = Keys.Delete AndAlso ribHomeDelete.Enabled Then
            ribHomeDelete_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds one button per stored browser in browserGrp and in the quick access toolbar, and
    ''' the edit and remove menus. Browsers whose executable is gone, and Internet Explorer, are
    ''' left out. The quick access toolbar keeps its first three controls.
    ''' </summary>
    Public Sub RefreshBrowserMenu()
        While browserGrp.Controls.Count > 3
            RemoveHandler CType(browserGrp.Controls(0), Elegant.Ui.Button).Click, AddressOf browserGrpBtn_Click
            browserGrp.Controls.RemoveAt(0)
        End While
        While ribFormApp.QuickAccessToolbarControls.Count > 3
            ribFormApp.QuickAccessToolbarControls.RemoveAt(3)
        End While

        Dim popBrowserRemove As New Elegant.Ui.PopupMenu
        Dim popBrowserEdit As New Elegant.Ui.PopupMenu
        For idx As Integer = 0 To m_preference.GetBrowserCount() - 1
            Dim nameBrowser As String = vbNullString
            Dim pathBrowser As String = vbNullString
            m_preference.GetBrowser(idx, nameBrowser, pathBrowser)
            If Not System.IO.File.Exists(pathBrowser) Then
                Continue For
            End If
            Dim fi As New System.IO.FileInfo(pathBrowser)
            ' Indices follow ImageListBrowsers: 1 Firefox, 2 Chrome, 3 Opera, 4 Safari, 5 and 7
            ' Edge, 6 any other browser.
            Dim imgIndex As Integer
            Select Case fi.Name.ToUpper
                Case "IEXPLORE.EXE"
                    Continue For
                Case "FIREFOX.EXE"
                    imgIndex = 1
                Case "CHROME.EXE"
                    imgIndex = 2
                Case "OPERA.EXE"
                    imgIndex = 3
                Case "SAFARI.EXE"
                    imgIndex = 4
                Case "MICROSOFTEDGE.EXE"
                    imgIndex = 5
                Case "MSEDGE.EXE"
                    imgIndex = 7
                Case Else
                    imgIndex = If(fi.FullName.ToUpper.Contains("OPERA"), 3, 6)
            End Select
            Dim img As Image = ImageListBrowsers.Images(imgIndex)

            Dim btnBrowser As New Elegant.Ui.Button() With {.Text = nameBrowser, .Tag = pathBrowser, .DefaultLargeImage = img, .DefaultSmallImage = img}
            AddHandler btnBrowser.Click, AddressOf browserGrpBtn_Click
            browserGrp.Controls.Add(btnBrowser)
            Dim btnRemove As New Elegant.Ui.Button() With {.Text = nameBrowser, .Tag = pathBrowser, .DefaultSmallImage = img}
            AddHandler btnRemove.Click, AddressOf BrowserDelete_Click
            popBrowserRemove.Items.Add(btnRemove)
            Dim btnEdit As New Elegant.Ui.Button() With {.Text = nameBrowser, .Tag = pathBrowser, .DefaultSmallImage = img}
            AddHandler btnEdit.Click, AddressOf BrowserEdit_Click
            popBrowserEdit.Items.Add(btnEdit)
            ' Every quick access browser button shares the Browser1 command; ribBrowser_Click
            ' tells them apart by Tag.
            ribFormApp.QuickAccessToolbarControls.Add(New Elegant.Ui.Button() With {.Text = nameBrowser, .Tag = pathBrowser, .DefaultSmallImage = img, .Command = ApplicationCommands.Browser1})
        Next

        ribWebRemoveBrowser.Popup = popBrowserRemove
        ribWebEditBrowser.Popup = popBrowserEdit

        ' The add, edit and remove buttons stay after the browser buttons.
        ribWebAddBrowser.SendToBack()
        ribWebEditBrowser.SendToBack()
        ribWebRemoveBrowser.SendToBack()
    End Sub

    Private Sub browserGrpBtn_Click(sender As Object, e As EventArgs)
        ViewCurrentPageInBrowser(CType(sender, Elegant.Ui.Button).Tag)
    End Sub

    Public Sub ribBrowser_Click(sender As Object, e As Elegant.Ui.CommandExecutedEventArgs)
        ViewCurrentPageInBrowser(CType(e.Invoker, Elegant.Ui.Button).Tag)
    End Sub

    ''' <summary>
    ''' Previews only a saved page. Mobile projects open the mobile viewer URL; desktop projects
    ''' rebuild the core script bundle first.
    ''' </summary>
    Private Sub ViewCurrentPageInBrowser(exe As String)
        If FormDocument Is Nothing OrElse FormDocument.m_kernel.IsSave() = 0 Then
            Exit Sub
        End If
        Dim ctx As LMWebCreatorCommon.Context.DocumentContext = FormDocument.Context
        If CoreCtx.IsMobile Then
            ctx.ViewPageInBrowser(exe, ctx.GetMobileViewerURL())
        Else
            LMWebCreatorCommon.JSBundleManager.BuildCoreJS(ctx)
            ctx.ViewInBrowser(exe)
        End If
    End Sub

    ''' <summary>
    ''' Fills the home page list (full page file names) and the index file list of the project tab,
    ''' selecting the project's values, and presses the button of the
    ''' project's position in the browser. Stored positions 1, 5, 7 and unknown values show Left;
    ''' 0, 2 and 4 show Center; 3, 6 and 8 show Right.
    ''' </summary>
    Public Sub UpdateProjectRibbon()
        If FormDocument Is Nothing Then
            Exit Sub
        End If
        Dim project = FormDocument.Context.Project
        m_updatingMenu = True
        ribProjectHomepage.Items.Clear()
        For Each f As ClassPages.FolderInfo In FormDocument.m_folder_pages.m_folders_files
            For Each PI As ClassPages.PageInfo In f.m_pages
                ribProjectHomepage.Items.Add(PI.m_physiquename)
                If PI.m_physiquename.ToUpper = project.FirstPageFilename.ToUpper Then
                    ribProjectHomepage.SelectedIndex = ribProjectHomepage.Items.Count - 1
                End If
            Next
        Next

        ribProjectIndex.Items.Clear()
        ribProjectIndex.Items.AddRange(New Object() {"index.htm", "index.html", "index.php", "index.asp", "default.htm", "default.html", "default.php", "default.asp"})
        ribProjectIndex.SelectedIndex = ribProjectIndex.Items.IndexOf(project.startPage)
        If ribProjectIndex.SelectedIndex = -1 Then
            ribProjectIndex.SelectedIndex = 1
        End If

        Select Case project.projectAlignment
            Case 0, 2, 4
                ribProjectCenter.Pressed = True
            Case 3, 6, 8
                ribProjectRight.Pressed = True
            Case Else
                ribProjectLeft.Pressed = True
        End Select
        ribProjectAdminEnabled.Checked = (project.UseAdmin <> 0)
        ribProjectAdminUser.Text = project.AdminUser
        ribProjectAdminPassword.Text = project.AdminPassword
        m_updatingMenu = False
    End Sub

End Class
