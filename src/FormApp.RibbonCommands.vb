Imports Elegant.Ui
Imports LMUtilRes11
Imports LMWebCreatorCommon

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form

#Region "Format tab"
    ''' <summary>
    ''' Each format-tab handler does nothing while no document form is open. Otherwise it either
    ''' reuses one of the document form's own menu handlers, passing Nothing for sender and
    ''' arguments, or calls the document kernel directly with a KernManageCenterAlign value.
    ''' </summary>
    Private Sub ribSelectAlignTop_Click(sender As Object, e As EventArgs) Handles ribSelectAlignTop.Click
        If FormDocument IsNot Nothing Then FormDocument.MenuItemAlignTop_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectAlignMiddle_Click(sender As Object, e As EventArgs) Handles ribSelectAlignMiddle.Click
        ' Middle and center alignment go straight to the kernel's AlignClick, while top, bottom,
        ' left and right go through document menu handlers.
        If FormDocument IsNot Nothing Then FormDocument.Context.Kernel.AlignClick(KernManageCenterAlign.Middle)
    End Sub

    Private Sub ribSelectAlignBottom_Click(sender As Object, e As EventArgs) Handles ribSelectAlignBottom.Click
        If FormDocument IsNot Nothing Then FormDocument.MenuItemAlignBottom_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectAlignLeft_Click(sender As Object, e As EventArgs) Handles ribSelectAlignLeft.Click
        If FormDocument IsNot Nothing Then FormDocument.MenuItemAlignLeft_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectAlignCenter_Click(sender As Object, e As EventArgs) Handles ribSelectAlignCenter.Click
        If FormDocument IsNot Nothing Then FormDocument.Context.Kernel.AlignClick(KernManageCenterAlign.Center)
    End Sub

    Private Sub ribSelectAlignRight_Click(sender As Object, e As EventArgs) Handles ribSelectAlignRight.Click
        If FormDocument IsNot Nothing Then FormDocument.MenuItemAlignRight_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectSameWidth_Click(sender As Object, e As EventArgs) Handles ribSelectSameWidth.Click
        ' Width, height and both share one kernel call, MakeSameSizeClick, and only the
        ' KernManageCenterAlign value picks which dimension is matched.
        If FormDocument IsNot Nothing Then FormDocument.Context.Kernel.MakeSameSizeClick(KernManageCenterAlign.makesame_Width)
    End Sub

    Private Sub ribSelectSameHeight_Click(sender As Object, e As EventArgs) Handles ribSelectSameHeight.Click
        If FormDocument IsNot Nothing Then FormDocument.Context.Kernel.MakeSameSizeClick(KernManageCenterAlign.makesame_Height)
    End Sub

    Private Sub ribSelectSameSizeBoth_Click(sender As Object, e As EventArgs) Handles ribSelectSameSizeBoth.Click
        If FormDocument IsNot Nothing Then FormDocument.Context.Kernel.MakeSameSizeClick(KernManageCenterAlign.makesame_Both)
    End Sub

    Private Sub ribSelectCenterHorz_Click(sender As Object, e As EventArgs) Handles ribSelectCenterHorz.Click
        ' CenterClick takes the same centerHad_HorzBorderPage value that SpacingClick below takes
        ' for horizontal spacing. The vertical pair likewise shares centerVer_VerBorderPage.
        If FormDocument IsNot Nothing Then FormDocument.Context.Kernel.CenterClick(KernManageCenterAlign.centerHad_HorzBorderPage)
    End Sub

    Private Sub ribSelectCenterVert_Click(sender As Object, e As EventArgs) Handles ribSelectCenterVert.Click
        If FormDocument IsNot Nothing Then FormDocument.Context.Kernel.CenterClick(KernManageCenterAlign.centerVer_VerBorderPage)
    End Sub

    Private Sub ribSelectSpaceHorz_Click(sender As Object, e As EventArgs) Handles ribSelectSpaceHorz.Click
        If FormDocument IsNot Nothing Then
            ' The gap is the kernel's own defaultSpcing, read at click time, so the ribbon
            ' supplies no spacing value of its own.
            FormDocument.Context.Kernel.SpacingClick(KernManageCenterAlign.centerHad_HorzBorderPage, FormDocument.Context.Kernel.defaultSpcing)
        End If
    End Sub

    Private Sub ribSelectSpaceVert_Click(sender As Object, e As EventArgs) Handles ribSelectSpaceVert.Click
        If FormDocument IsNot Nothing Then
            FormDocument.Context.Kernel.SpacingClick(KernManageCenterAlign.centerVer_VerBorderPage, FormDocument.Context.Kernel.defaultSpcing)
        End If
    End Sub

    ''' <summary>
    ''' The four enlarge directions map one to one onto the document form's enlarge menu handlers.
    ''' </summary>
    Private Sub ribSelectEnlargeTop_Click(sender As Object, e As EventArgs) Handles ribSelectEnlargeTop.Click
        If FormDocument IsNot Nothing Then FormDocument.MenuItemEnlargeTop_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectEnlargeBottom_Click(sender As Object, e As EventArgs) Handles ribSelectEnlargeBottom.Click
        If FormDocument IsNot Nothing Then FormDocument.MenuItemEnlargeBottom_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectEnlargeLeft_Click(sender As Object, e As EventArgs) Handles ribSelectEnlargeLeft.Click
        If FormDocument IsNot Nothing Then FormDocument.MenuItemEnlargeLeft_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectEnlargeRight_Click(sender As Object, e As EventArgs) Handles ribSelectEnlargeRight.Click
        If FormDocument IsNot Nothing Then FormDocument.MenuItemEnlargeRight_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectBringToFront_Click(sender As Object, e As EventArgs) Handles ribSelectBringToFront.Click
        If FormDocument IsNot Nothing Then FormDocument.MenuItemBringtoFront_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectFollowLink_Click(sender As Object, e As EventArgs) Handles ribSelectFollowLink.Click
        If FormDocument IsNot Nothing Then FormDocument.CmdFollowLink_Click(Nothing, Nothing)
    End Sub
#End Region

#Region "Galleries"
    ''' <summary>
    ''' Images are drawn at a fixed 32 x 32, centred across the item and 3 pixels below its top. An
    ''' item without an image still gets its caption.
    ''' </summary>
    Private Sub GalleryElements_DrawItem(sender As Object, e As Elegant.Ui.GalleryDrawItemEventArgs) Handles GalleryElements.DrawItem
        Dim item_gallery As GalleryItem = e.Item
        If item_gallery.Image IsNot Nothing Then
            ' For example, a 70-pixel-wide item at X 100 draws at 100 + CInt(38 / 2) = 119. CInt
            ' rounds half to even, so a 71-pixel width gives 19.5 and then an offset of 20.
            e.Graphics.DrawImage(item_gallery.Image, e.Bounds.X + CInt((e.Bounds.Width - 32) / 2), e.Bounds.Y + 3, 32, 32)
        End If
        ' The caption is the item's TooltipText, drawn in black under the image by
        ' DrawGalleryItemText.
        DrawGalleryItemText(sender, e, item_gallery.TooltipText, Color.Black)
    End Sub

    ''' <summary>
    ''' Library items have no image of their own: images and videos show their library thumbnail.
    ''' </summary>
    Private Sub GalleryLibraries_DrawItem(sender As Object, e As Elegant.Ui.GalleryDrawItemEventArgs) Handles _
        GalleryImages.DrawItem, GalleryVideos.DrawItem, GallerySounds.DrawItem, GalleryFlashs.DrawItem
        ' One handler serves the image, video, sound and flash galleries, and the item's Data
        ' object decides which thumbnail file is used.
        Dim item_gallery As GalleryItem = e.Item
        ' Starts empty, so an item whose Data is neither LibImage nor LibAnim, or is Nothing,
        ' draws its text only.
        Dim thumbnail As String = ""
        If TypeOf item_gallery.Data Is ClassLibraries.LibImage Then
            thumbnail = CType(item_gallery.Data, ClassLibraries.LibImage).Thumbnail
        ElseIf TypeOf item_gallery.Data Is ClassLibraries.LibAnim Then
            thumbnail = CType(item_gallery.Data, ClassLibraries.LibAnim).Thumbnail
        End If
        ' The empty check comes first, so File.Exists is never asked about an empty path. A
        ' thumbnail whose file is missing is skipped without any message.
        If thumbnail <> "" AndAlso System.IO.File.Exists(thumbnail) Then
            ' The thumbnail file is loaded again on every repaint of the item. It is drawn
            ' best-fit into the same 32 x 32 box the other galleries use, and Clear is called on
            ' it right after drawing.
            Dim bmp As New CBmp(thumbnail)
            bmp.DrawBestFit(e.Graphics, e.Bounds.X + CInt((e.Bounds.Width - 32) / 2), e.Bounds.Y + 3, 32, 32)
            bmp.Clear()
        End If
        DrawGalleryItemText(sender, e, item_gallery.TooltipText, Color.Black)
    End Sub

    Private Sub GalleryPalette_DrawItem(sender As Object, e As Elegant.Ui.GalleryDrawItemEventArgs) Handles GalleryPalette.DrawItem
        Dim item_gallery As GalleryItem = e.Item
        ' A disabled gallery draws every item with m_disabledPalette. An enabled one falls back to
        ' it only for items without an image, and if that is also Nothing no image is drawn.
        Dim img As Image = If(GalleryPalette.Enabled AndAlso item_gallery.Image IsNot Nothing, item_gallery.Image, m_disabledPalette)
        If img IsNot Nothing Then
            e.Graphics.DrawImage(img, e.Bounds.X + CInt((e.Bounds.Width - 32) / 2), e.Bounds.Y + 3, 32, 32)
        End If
        ' The text turns gray when the gallery is disabled, matching the image choice above.
        DrawGalleryItemText(sender, e, item_gallery.TooltipText, If(GalleryPalette.Enabled, Color.Black, Color.Gray))
    End Sub

    ''' <summary>
    ''' The text goes under the 32 x 32 image, 38 pixels below the item top, 5 pixels in on each side.
    ''' </summary>
    Private Sub DrawGalleryItemText(sender As Object, e As Elegant.Ui.GalleryDrawItemEventArgs, text As String, textColor As Color)
        ' sender is used late-bound for ItemHeight and Font, so this works for whichever gallery
        ' raised the event. The height is ItemHeight minus 41 (the 38 offset plus 3), e.g. an
        ' ItemHeight of 80 leaves 39 pixels for text.
        Dim rect As New Rectangle(e.RelativeBounds.X + 5, e.RelativeBounds.Y + 38, e.RelativeBounds.Width - 10, sender.ItemHeight - 41)
        ' WordBreak wraps long captions inside the rectangle, centred horizontally. The
        ' transparent background lets the gallery's own item background show through.
        TextRenderer.DrawText(e.Graphics, text, CType(sender.Font, Font), rect, textColor, Color.Transparent, TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak)
    End Sub
#End Region

#Region "Project tab"
    ''' <summary>
    ''' Changes made while m_updatingMenu is set are ignored, so filling the list from the project
    ''' does not write back to it. A SelectedIndex of -1 (no selection) is ignored as well.
    ''' </summary>
    Private Sub ribProjectHomepage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ribProjectHomepage.SelectedIndexChanged
        If ribProjectHomepage.SelectedIndex <> -1 AndAlso Not m_updatingMenu AndAlso FormDocument IsNot Nothing Then
            Dim ctx As Context.DocumentContext = FormDocument.Context
            ' The chosen entry becomes FirstPageFilename. The project is then saved and the kernel
            ' is handed both page names with the current alignment, so the preview follows.
            ctx.Project.FirstPageFilename = CStr(ribProjectHomepage.SelectedItem)
            ctx.SaveProject()
            ctx.Kernel.Inner.SetDHTMLProjectPosition(ctx.Project.startPage, ctx.Project.FirstPageFilename, "", False, 2, ctx.Project.projectAlignment, 1.0, 1.0)
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the home page list, except that the selection becomes startPage.
    ''' FirstPageFilename is passed on unchanged.
    ''' </summary>
    Private Sub ribProjectIndex_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ribProjectIndex.SelectedIndexChanged
        If ribProjectIndex.SelectedIndex <> -1 AndAlso Not m_updatingMenu AndAlso FormDocument IsNot Nothing Then
            Dim ctx As Context.DocumentContext = FormDocument.Context
            ctx.Project.startPage = CStr(ribProjectIndex.SelectedItem)
            ctx.SaveProject()
            ctx.Kernel.Inner.SetDHTMLProjectPosition(ctx.Project.startPage, ctx.Project.FirstPageFilename, "", False, 2, ctx.Project.projectAlignment, 1.0, 1.0)
        End If
    End Sub

    ''' <summary>
    ''' The handler runs both when the button becomes pressed and when it is released. Only the
    ''' pressed state sets an alignment, so releasing the previous button changes nothing.
    ''' </summary>
    Private Sub ribProjectLeft_PressedChanged(sender As Object, e As EventArgs) Handles ribProjectLeft.PressedChanged
        If ribProjectLeft.Pressed Then SetProjectAlignment(5)
    End Sub

    Private Sub ribProjectCenter_PressedChanged(sender As Object, e As EventArgs) Handles ribProjectCenter.PressedChanged
        If ribProjectCenter.Pressed Then SetProjectAlignment(2)
    End Sub

    Private Sub ribProjectRight_PressedChanged(sender As Object, e As EventArgs) Handles ribProjectRight.PressedChanged
        If ribProjectRight.Pressed Then SetProjectAlignment(6)
    End Sub

    ''' <summary>
    ''' Stores the page position in the browser (5 left, 2 center, 6 right) and shows it.
    ''' </summary>
    Private Sub SetProjectAlignment(alignment As Integer)
        ' Unlike the page lists, a new alignment also rebuilds the core script bundle and
        ' recentres the play panel. Both happen after the project is saved and the kernel is
        ' updated.
        If Not m_updatingMenu AndAlso FormDocument IsNot Nothing Then
            Dim ctx As Context.DocumentContext = FormDocument.Context
            ctx.Project.projectAlignment = alignment
            ctx.SaveProject()
            ctx.Kernel.Inner.SetDHTMLProjectPosition(ctx.Project.startPage, ctx.Project.FirstPageFilename, "", False, 2, alignment, 1.0, 1.0)
            JSBundleManager.BuildCoreJS(ctx)
            ctx.Form.CenterPanelPlay()
        End If
    End Sub

    ''' <summary>
    ''' Stored as the project's UseAdmin and handed to the kernel, as OpenDocumentInner does.
    ''' </summary>
    Private Sub ribProjectAdminEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ribProjectAdminEnabled.CheckedChanged
        ' UseAdmin is stored on the project as 1 or 0, but it reaches the kernel as the Boolean's
        ' text, "True" or "False".
        If Not m_updatingMenu AndAlso FormDocument IsNot Nothing Then
            FormDocument.Context.Project.UseAdmin = If(ribProjectAdminEnabled.Checked, 1, 0)
            FormDocument.m_kernel.SetApplicationData("UseAdmin", ribProjectAdminEnabled.Checked.ToString)
            FormDocument.Context.SaveProject()
        End If
    End Sub

    ''' <summary>
    ''' The administration user and password are kept on the project as AdminUser and AdminPassword.
    ''' </summary>
    Private Sub ribProjectAdminUser_LostFocus(sender As Object, e As EventArgs) Handles ribProjectAdminUser.LostFocus, ribProjectAdminPassword.LostFocus
        ' Both text boxes share this handler, and leaving either one writes both values and saves
        ' the project, even when nothing was typed.
        If FormDocument IsNot Nothing Then
            Dim project = FormDocument.Context.Project
            project.AdminUser = ribProjectAdminUser.Text
            project.AdminPassword = ribProjectAdminPassword.Text
            FormDocument.Context.SaveProject()
        End If
    End Sub
#End Region

#Region "Web tools"
    ''' <summary>
    ''' The metatags, analytics and heading dialogs each receive the project and the kernel's
    ''' current page object, and Using disposes each dialog once it closes.
    ''' </summary>
    Private Sub ribWebMetatags_Click(sender As Object, e As EventArgs) Handles ribWebMetatags.Click
        If FormDocument IsNot Nothing Then
            Using frm As New FormMetatags(FormDocument.Context.Project, FormDocument.Context.Kernel.GetPageObject())
                frm.ShowDialog(Me)
            End Using
        End If
    End Sub

    Private Sub ribWebGoogleAnalytics_Click(sender As Object, e As EventArgs) Handles ribWebGoogleAnalytics.Click
        If FormDocument IsNot Nothing Then
            Using frm As New FormGoogleAnalytics(FormDocument.Context.Project, FormDocument.Context.Kernel.GetPageObject())
                frm.ShowDialog(Me)
            End Using
        End If
    End Sub

    Private Sub ribWebHeaders_Click(sender As Object, e As EventArgs) Handles ribWebHeaders.Click
        If FormDocument IsNot Nothing Then
            Using frm As New FormTagHn(FormDocument.Context.Project, FormDocument.Context.Kernel.GetPageObject())
                frm.ShowDialog(Me)
            End Using
        End If
    End Sub

    Private Sub ribWebSitemap_Click(sender As Object, e As EventArgs) Handles ribWebSitemap.Click
        If FormDocument IsNot Nothing Then
            ' The sitemap dialog works from the kernel and its WebPath rather than from the
            ' project.
            Using frm As New FormSiteMap(FormDocument.m_kernel, FormDocument.m_kernel.WebPath)
                frm.ShowDialog(Me)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Minification runs by calling StartMinify without ShowDialog. Any exception is shown to the
    ''' user as its message and goes no further.
    ''' </summary>
    Private Sub ribWebMinify_Click(sender As Object, e As EventArgs) Handles ribWebMinify.Click
        If FormDocument IsNot Nothing Then
            Try
                Using frm As New FormMinifyResources(FormDocument.m_kernel)
                    frm.StartMinify()
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub ribWebOptimize_Click(sender As Object, e As EventArgs) Handles ribWebOptimize.Click
        If FormDocument IsNot Nothing Then
            Using frm As New FormSiteOptimizationNew(FormDocument.m_kernel)
                frm.ShowDialog(Me)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Regenerates every page of a saved project; the mobile edition's button does the same.
    ''' </summary>
    Private Sub ribWebRebuild_Click(sender As Object, e As EventArgs) Handles ribWebRebuild.Click, ribMCRegenerate.Click
        ' The click does nothing while IsSave returns 0. The folder holding the project file is
        ' handed to the converter.
        If FormDocument IsNot Nothing AndAlso FormDocument.m_kernel.IsSave() <> 0 Then
            Dim dir As New System.IO.DirectoryInfo(System.IO.Path.GetDirectoryName(FormDocument.Context.Project.Filename))
            ' The current page name is kept so that page can be reloaded once the conversion
            ' dialog closes.
            Dim page As String = FormDocument.m_kernel.GetCurrentPageFilename()
            Dim frm As New FormConvertProject(FormDocument, FormDocument.m_kernel, dir)
            frm.Text = AppCtx.ResManString.GetString("RES_WEB_REGENERATING")
            Dim result As DialogResult = frm.ShowDialog(Me)
            ' The conversion loads each page in turn and leaves none loaded.
            FormDocument.m_document.LoadFile(page)
            ' This runs after the reload whatever the dialog result, so even a cancelled
            ' regeneration hands the kernel to the object tree again.
            m_FormBarListElements.UcObjectTree1.SetKernel(FormDocument.m_kernel)
            ' Only a run that was not cancelled refreshes the page lists in the document and in
            ' the ribbon.
            If result <> DialogResult.Cancel Then
                FormDocument.UpdateListPages()
                UpdateRibPages()
            End If
        End If
    End Sub

    Private Sub ribWebUpload_Click(sender As Object, e As EventArgs) Handles ribWebUpload.Click
        ' Upload has the same IsSave condition as regeneration. The uploader gets this form, the
        ' kernel and the project.
        If FormDocument IsNot Nothing AndAlso FormDocument.m_kernel.IsSave() <> 0 Then
            Dim uploader As New LMFTP.LMUploader
            uploader.UploadSite(Me, FormDocument.m_kernel, FormDocument.Context.Project, True)
        End If
    End Sub

    ''' <summary>
    ''' Works without an open document, since browsers are an application preference. Only OK adds
    ''' the browser, after which the list is saved and the browser menu rebuilt.
    ''' </summary>
    Private Sub ribWebAddBrowser_Click(sender As Object, e As EventArgs) Handles ribWebAddBrowser.Click
        Dim frmBrowser As New FormBrowser(KernelCtx.BidonKernel)
        If frmBrowser.ShowDialog(Me) = DialogResult.OK Then
            m_preference.AddBrowser(frmBrowser.txtBrowserName.Text, frmBrowser.txtFilename.Text)
            m_preference.SaveBrowsers()
            RefreshBrowserMenu()
        End If
    End Sub

    ''' <summary>
    ''' For the remove menu items RefreshBrowserMenu builds (Tag: the browser's path): every stored
    ''' browser with that path is removed.
    ''' </summary>
    Public Sub BrowserDelete_Click(sender As Object, e As EventArgs)
        ' Matching browsers are not deleted in place. All entries are read out, the store is
        ' cleared, and the rest are added back in their original order. For example, stored A(p1),
        ' B(p2), C(p1) with Tag p1 leaves only B.
        Dim names As New List(Of String)
        Dim paths As New List(Of String)
        For idx As Integer = 0 To m_preference.GetBrowserCount() - 1
            Dim nameBrowser As String = vbNullString
            Dim pathBrowser As String = vbNullString
            m_preference.GetBrowser(idx, nameBrowser, pathBrowser)
            ' The comparison uses the path alone, so browsers with different names but the same
            ' path are all removed.
            If pathBrowser <> CStr(sender.Tag) Then
                names.Add(nameBrowser)
                paths.Add(pathBrowser)
            End If
        Next
        m_preference.ClearBrowsers()
        For idx As Integer = 0 To names.Count - 1
            m_preference.AddBrowser(names(idx), paths(idx))
        Next
        m_preference.SaveBrowsers()
        RefreshBrowserMenu()
    End Sub

    ''' <summary>
    ''' For the edit menu items RefreshBrowserMenu builds: the last stored browser with the item's
    ''' path is edited in place.
    ''' </summary>
    Public Sub BrowserEdit_Click(sender As Object, e As EventArgs)
        ' With no stored browsers, count is 0 and the arrays get upper bound -1, which VB accepts
        ' as empty arrays. The loop is then skipped and indEdit stays -1.
        Dim count As Integer = m_preference.GetBrowserCount()
        Dim names(count - 1) As String
        Dim paths(count - 1) As String
        Dim indEdit As Integer = -1
        For idx As Integer = 0 To count - 1
            m_preference.GetBrowser(idx, names(idx), paths(idx))
            ' There is no Exit For, so when several browsers share the path the last one wins. For
            ' example, paths p1, p2, p1 with Tag p1 give indEdit 2.
            If paths(idx) = CStr(sender.Tag) Then indEdit = idx
        Next
        ' No stored browser has the item's path, so nothing is edited and the store is left as it
        ' is.
        If indEdit = -1 Then
            Exit Sub
        End If
        Dim frmBrowser As New FormBrowser(KernelCtx.BidonKernel)
        frmBrowser.txtBrowserName.Text = names(indEdit)
        frmBrowser.txtFilename.Text = paths(indEdit)
        ' On OK the whole list is written back in order with only the edited entry replaced, so
        ' the other browsers keep their positions. Cancel leaves the store untouched.
        If frmBrowser.ShowDialog(Me) = DialogResult.OK Then
            names(indEdit) = frmBrowser.txtBrowserName.Text
            paths(indEdit) = frmBrowser.txtFilename.Text
            m_preference.ClearBrowsers()
            For idx As Integer = 0 To count - 1
                m_preference.AddBrowser(names(idx), paths(idx))
            Next
            m_preference.SaveBrowsers()
            RefreshBrowserMenu()
        End If
    End Sub
#End Region

#Region "Tools and help tabs"
    Private Sub ribToolsWebService_Click(sender As Object, e As EventArgs) Handles ribToolsWebService.Click
        If FormDocument IsNot Nothing Then
            ' A new web services manager is built around the document kernel on each click, and
            ' only the login form is disposed by Using.
            Dim wsMngr As New LMWebCreatorKernelRes11.WebServicesManager(FormDocument.m_kernel)
            Using frmWebSrv As New LMWebCreatorKernelRes11.WebServiceLoginForm(wsMngr)
                frmWebSrv.ShowDialog(Me)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Starts FTP Site Manager from its install folder (the 64-bit registry view wins), or opens
    ''' its download page.
    ''' </summary>
    Private Sub ribToolsSiteManager_Click(sender As Object, e As EventArgs) Handles ribToolsSiteManager.Click
        ' Both keys are tried in order, and a later match overwrites an earlier one, so when both
        ' exist the path under WOW6432Node is used. A key with no default value yields "" and
        ' therefore the path "\FTPSiteManager3.exe", which still goes through the existence check
        ' below.
        Dim siteManager As String = ""
        For Each keyName As String In {"Software\DALSATIX\Install\FTP Site Manager 3\Path", "SOFTWARE\WOW6432Node\DALSATIX\Install\FTP Site Manager 3\Path"}
            Using rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(keyName, False)
                If rk IsNot Nothing Then
                    siteManager = rk.GetValue(Nothing, "") & "\FTPSiteManager3.exe"
                End If
            End Using
        Next
        ' If no key was found or the executable is not on disk, the download link is started
        ' instead.
        If siteManager <> "" AndAlso System.IO.File.Exists(siteManager) Then
            System.Diagnostics.Process.Start(siteManager)
        Else
            System.Diagnostics.Process.Start(LMObjectsFactoryCommon.links.Download_FTPSiteManager)
        End If
    End Sub

    Private Sub aboutRbnBtn_Click(sender As Object, e As EventArgs) Handles aboutRbnBtn.Click
        Dim abtBox As New FormAbout()
        abtBox.m_Version = AppCtx.AssemblyVersion.ToString
        abtBox.ShowDialog(Me)
    End Sub

    Private Sub updatesRbnBtn_Click(sender As Object, e As EventArgs) Handles updatesRbnBtn.Click
        ' The update form is not shown here; only OpenBrowserUpdate is called on it.
        Dim frm As New FormUpdateService(KernelCtx.BidonKernel, m_preference)
        frm.OpenBrowserUpdate()
    End Sub

    Private Sub helpcenterRbnBtn_Click(sender As Object, e As EventArgs) Handles helpcenterRbnBtn.Click
        ShowHelp()
    End Sub

    Private Sub tipsRbnBtn_Click(sender As Object, e As EventArgs) Handles tipsRbnBtn.Click
        System.Diagnostics.Process.Start(LMObjectsFactoryCommon.links.Hosting)
    End Sub
#End Region

#Region "Start-up checks, auto-save and printing"
    ''' <summary>
    ''' Raised on a pool thread once the announcement service answered. Its "link" is kept, so
    ''' the next starts show it again until "don't show again" is checked, and shown.
    ''' </summary>
    Private Sub formAnnouncement_ShowAnnouncement() Handles formAnnouncement.ShowAnnouncement
        ' Without a "link" key in the announcement nothing is saved or shown.
        If formAnnouncement.m_announcement IsNot Nothing AndAlso formAnnouncement.m_announcement.Keys.Contains("link") Then
            Dim link As String = formAnnouncement.m_announcement("link").ToString
            m_preference.SaveSetting(FormAnnouncement.STRING_ANNOUNCEMENT_URL_LINK_REGISTRY, link)
            ' This calls the ShowOldAnnouncement handler directly, so new and stored announcements
            ' take the same path onto the UI thread.
            formAnnouncement_ShowOldAnnouncement(link)
        End If
    End Sub

    Private Sub formAnnouncement_ShowOldAnnouncement(ByRef linkUrl As String) Handles formAnnouncement.ShowOldAnnouncement
        ' The ByRef parameter is copied to a local because VB does not allow a ByRef parameter
        ' inside a lambda.
        Dim link As String = linkUrl
        ' BeginInvoke posts the navigation and Show to the form's UI thread without waiting, since
        ' the event can arrive on a pool thread. Show(Me) makes this form the owner.
        BeginInvoke(Sub()
                        formAnnouncement.WebBrowser1.Navigate(link)
                        formAnnouncement.Show(Me)
                    End Sub)
    End Sub

    Private Sub formUpdateService_ShowUpdate() Handles formUpdateService.ShowUpdate
        ' Same pattern as the announcement: the update text is written on the UI thread, posted
        ' without waiting.
        BeginInvoke(Sub() formUpdateService.WriteUpdateFromFormApp())
    End Sub

    Private Sub timerAutosave_Tick(sender As Object, e As EventArgs) Handles timerAutosave.Tick
        ' Each tick runs the save button's own handler with the timer as sender. The timer is
        ' started at first activation only when auto-save is checked.
        ribFileSave_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Prints what the document window shows of the current page, fitted into the page margins.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Without a document nothing is drawn and the printed page stays blank.
        If FormDocument Is Nothing Then
            Exit Sub
        End If
        Dim panel As System.Windows.Forms.Control = FormDocument.panelPlay
        ' The play panel is captured at its current on-screen size into a bitmap, which Using
        ' disposes after drawing.
        Using bmp As New Bitmap(panel.Width, panel.Height)
            panel.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            ' One scale for both axes keeps the proportions and comes from the tighter side. For
            ' example, a 1000 x 500 panel in 650 x 900 margins gives min(0.65, 1.8) = 0.65 and
            ' prints 650 x 325 at the top-left of the margins. Smaller panels are scaled up as
            ' well.
            Dim scale As Double = Math.Min(e.MarginBounds.Width / bmp.Width, e.MarginBounds.Height / bmp.Height)
            e.Graphics.DrawImage(bmp, e.MarginBounds.X, e.MarginBounds.Y, CInt(bmp.Width * scale), CInt(bmp.Height * scale))
        End Using
    End Sub
#End Region

End Class
