' Builds and drives the ribbon's Tools tab: a set of browser buttons, rebuilt from the stored
' browser preferences, and handlers that open site tools for the current document through
' AppCtx.Call. The constructor takes the owning RibFormApp, and Initialize then stores the main
' FormApp and builds the browser menu, so handlers that use m_formApp need Initialize to have run
' first. RefreshBrowserMenu rebuilds the browser buttons in the ribbon group, in the remove and
' edit popups and on the quick-access toolbar. The add, edit and delete handlers rewrite the
' stored browser list, save it and trigger a refresh. UpdateEnabled and OnParentFormActivated keep
' button states and the navbar toggle in step with the open project and saved settings.
Imports System.IO
Imports LMWebCreatorCommon.Context
Imports Microsoft.Win32

Partial Public Class RibToolsTab : Inherits Elegant.Ui.RibbonTabPage

    Public Sub New(ByVal ribFormApp As RibFormApp)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_ribFormApp = ribFormApp

    End Sub

    ''' <summary>
    ''' Supplied by the constructor and never replaced; used for the quick-access toolbar and, from
    ''' the delete and edit handlers, to trigger the menu refresh.
    ''' </summary>
    Private ReadOnly m_ribFormApp As RibFormApp

    ''' <summary>
    ''' Stays Nothing until Initialize runs; the navbar toggle handler checks for that, but the
    ''' rebuild, upload and reset handlers use it without a check.
    ''' </summary>
    Private m_formApp As FormApp

    ''' <summary>
    ''' Exposes the caption of the reset-toolbars button so other code can reuse the same text.
    ''' </summary>
    Public ReadOnly Property ResetToolbarsText() As String
        Get
            Return ribHomeResetToolbars.Text
        End Get
    End Property

    Public Sub Initialize(ByVal formApp As FormApp)
        '1°) Sauvegarde de la FormApp principale
        m_formApp = formApp
        ' The menu is built only once the main form is known, so the browser buttons appear after
        ' Initialize rather than in the constructor.
        RefreshBrowserMenu()
    End Sub


    ''' <summary>
    ''' Permet de réinitialiser le menu de la barre outil d'accès rapide
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshBrowserMenu()

        ' Removes the dynamic browser buttons, taking index 0 each time and keeping the last three
        ' controls, and unhooks each click handler so a button is not left wired after removal.
        ' This relies on the add, edit and remove buttons sitting after the browser buttons, which
        ' the SendToBack calls at the end of this method set up.
        While browserGrp.Controls.Count > 3
            RemoveHandler CType(CType(browserGrp.Controls(0), Elegant.Ui.Control), Elegant.Ui.Button).Click, AddressOf browserGrpBtn_Click
            browserGrp.Controls.RemoveAt(0)
        End While
        ' Keeps the first three quick-access controls and removes every control from index 3 on,
        ' which is where this method appends its browser shortcuts.
        While m_ribFormApp.QuickAccessToolbarControls.Count > 3
            Dim btn As Elegant.Ui.Control = CType(browserGrp.Controls(0), Elegant.Ui.Control)
            m_ribFormApp.QuickAccessToolbarControls.RemoveAt(3)
        End While

        ' Fresh popups are built on every refresh and replace the old ones at the end, so stale
        ' remove or edit entries never carry over.
        Dim popBrowserRemove As Elegant.Ui.PopupMenu = New Elegant.Ui.PopupMenu
        Dim popBrowserEdit As Elegant.Ui.PopupMenu = New Elegant.Ui.PopupMenu
        Dim idx As Integer
        ' Each stored entry returns its name and path through ByRef arguments; entries whose
        ' executable file no longer exists get no buttons at all.
        For idx = 0 To AppCtx.Preference.GetBrowserCount() - 1
            Dim nameBrowser As String = vbNullString
            Dim pathBrowser As String = vbNullString
            AppCtx.Preference.GetBrowser(idx, nameBrowser, pathBrowser)
            ' Nous testons si le fichier existe
            If System.IO.File.Exists(pathBrowser) Then


                ' Determine the icon of this browser
                Dim fi As System.IO.FileInfo = New System.IO.FileInfo(pathBrowser)

                Dim defaultImg16 As System.Drawing.Bitmap
                ' Picks an icon from ImageListBrowsers by the upper-cased executable file name.
                ' For example, C:\Apps\chrome.exe gives "CHROME.EXE" and image 2. Image 0 is never
                ' chosen here.
                Select Case fi.Name.ToUpper

                    Case "IEXPLORE.EXE"
                        ' An entry whose executable is IEXPLORE.EXE is skipped entirely, so it
                        ' gets no group, popup or quick-access button.
                        Continue For

                    Case "OPERA.EXE"
                        defaultImg16 = CType(ImageListBrowsers.Images(3), System.Drawing.Bitmap)

                    Case "FIREFOX.EXE"
                        defaultImg16 = CType(ImageListBrowsers.Images(1), System.Drawing.Bitmap)

                    Case "CHROME.EXE"
                        defaultImg16 = CType(ImageListBrowsers.Images(2), System.Drawing.Bitmap)

                    Case "SAFARI.EXE"
                        defaultImg16 = CType(ImageListBrowsers.Images(4), System.Drawing.Bitmap)

                    Case "MICROSOFTEDGE.EXE"
                        defaultImg16 = CType(ImageListBrowsers.Images(5), System.Drawing.Bitmap)

                    Case "MSEDGE.EXE"
                        defaultImg16 = CType(ImageListBrowsers.Images(7), System.Drawing.Bitmap)

                    Case Else
                        ' For an unmatched name, any full path containing "OPERA" still gets the
                        ' Opera image, for example D:\OPERA\launcher.exe gives image 3; anything
                        ' else falls back to image 6.
                        If fi.FullName.ToUpper.Contains("OPERA") Then
                            defaultImg16 = CType(ImageListBrowsers.Images(3), System.Drawing.Bitmap)
                        Else
                            defaultImg16 = CType(ImageListBrowsers.Images(6), System.Drawing.Bitmap)
                        End If
                End Select
                ' The large image is the same 16-pixel bitmap reference, not a resized copy.
                Dim defaultImg24 As System.Drawing.Bitmap = CType(defaultImg16, System.Drawing.Bitmap)

                Dim defaultImg_uiPhone_24 As System.Drawing.Image
                Dim defaultImg_uiPhone_16 As System.Drawing.Image

                ' GetThumbnailImage needs an abort callback in its signature; CallbackBidon fills
                ' it and always returns False. The 24 and 16 pixel copies are the images used on
                ' the popup and group buttons.
                defaultImg_uiPhone_24 = defaultImg16.GetThumbnailImage(24, 24, AddressOf Me.CallbackBidon, System.IntPtr.Zero)
                defaultImg_uiPhone_16 = defaultImg16.GetThumbnailImage(16, 16, AddressOf Me.CallbackBidon, System.IntPtr.Zero)
                '' Add a button to use this browser
                Dim btnSubItemUi As New Elegant.Ui.Button() With {.Text = nameBrowser _
                                            , .Tag = pathBrowser _
                                            , .DefaultLargeImage = defaultImg24 _
                                            , .DefaultSmallImage = defaultImg_uiPhone_16}

                ' The executable path is kept in Tag; browserGrpBtn_Click reads it back to know
                ' which browser to start.
                AddHandler btnSubItemUi.Click, AddressOf browserGrpBtn_Click
                browserGrp.Controls.Add(btnSubItemUi)

                Dim _btnRemove As New Elegant.Ui.Button
                With _btnRemove
                    .Text = nameBrowser
                    .Tag = pathBrowser
                    .DefaultSmallImage = defaultImg_uiPhone_24
                    ' Same display level string is used for the remove, edit and quick-access
                    ' items so they show a small image with text.
                    .InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
                End With
                ' The remove and edit items carry the path in Tag as well; BrowserDelete_Click and
                ' BrowserEdit_Click match stored entries by this path, not by name.
                AddHandler _btnRemove.Click, AddressOf BrowserDelete_Click
                popBrowserRemove.Items.Add(_btnRemove)

                Dim _btnEdit As New Elegant.Ui.Button
                With _btnEdit
                    .Text = nameBrowser
                    .Tag = pathBrowser
                    .DefaultSmallImage = defaultImg_uiPhone_24
                    .InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
                End With
                AddHandler _btnEdit.Click, AddressOf BrowserEdit_Click
                popBrowserEdit.Items.Add(_btnEdit)

                Dim _btnQuickAccess As New Elegant.Ui.Button
                With _btnQuickAccess
                    .Text = nameBrowser
                    .Tag = pathBrowser
                    .DefaultSmallImage = defaultImg_uiPhone_24
                    .InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
                End With
                ' Every quick-access shortcut shares the Browser1 command, so the button that
                ' raised it is told apart only through its Tag, as ribBrowser_Click does via
                ' e.Invoker.
                _btnQuickAccess.Command = ApplicationCommands.Browser1
                m_ribFormApp.QuickAccessToolbarControls.Add(_btnQuickAccess)

            End If
        Next

        ' The popups are swapped in only after the loop, so each one holds exactly the entries
        ' built in this pass.
        ribWebRemoveBrowser.Popup = popBrowserRemove
        ribWebEditBrowser.Popup = popBrowserEdit

        'MAJ: permet de garantir que le bouton d'ajout reste le premier de la liste
        ribWebAddBrowser.SendToBack()
        ' The three fixed buttons are sent back in this order each refresh so that newly added
        ' browser buttons stay at the front indices, which the removal loop above and
        ' UpdateEnabled expect.
        ribWebEditBrowser.SendToBack()
        ribWebRemoveBrowser.SendToBack()

    End Sub


    ''' <summary>
    ''' Handler for the ribbon group buttons: the sender is the button itself, and its Tag holds the
    ''' browser path.
    ''' </summary>
    Public Sub browserGrpBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim uiBtn As Elegant.Ui.Button = CType(sender, Elegant.Ui.Button)
        ViewCurrentPageInBrowser(uiBtn.Tag)
    End Sub

    ''' <summary>
    ''' Handler for the shared quick-access command: the sender is not the button, so the clicked
    ''' button is taken from e.Invoker.
    ''' </summary>
    Public Sub ribBrowser_Click(ByVal sender As Object, ByVal e As Elegant.Ui.CommandExecutedEventArgs)
        Dim uiBtn As Elegant.Ui.Button = CType(e.Invoker, Elegant.Ui.Button)
        ViewCurrentPageInBrowser(uiBtn.Tag)
    End Sub


    ''' <summary>
    ''' Does nothing unless the current document's IsSave is non-zero. In mobile mode it opens the
    ''' mobile viewer URL in the given browser; otherwise it rebuilds the core JavaScript bundle
    ''' before viewing, so the page opens with current scripts.
    ''' </summary>
    Private Sub ViewCurrentPageInBrowser(ByVal exe As String)
        AppCtx.Call(Sub(ctx As DocumentContext)
                        If ctx.Kernel.Inner.IsSave <> 0 Then
                            If CoreCtx.IsMobile Then
                                ctx.ViewPageInBrowser(exe, ctx.GetMobileViewerURL())
                            Else
                                LMWebCreatorCommon.JSBundleManager.BuildCoreJS(ctx)

                                ctx.ViewInBrowser(exe)
                            End If
                        End If
                    End Sub)
    End Sub

    ''' <summary>
    ''' Abort callback for GetThumbnailImage; returning False never asks the thumbnail step to stop.
    ''' </summary>
    Private Function CallbackBidon() As Boolean
        Return False
    End Function

    Friend Sub OnParentFormActivated()

        ' Restores the navbar toggle from the "NavBarVisible" setting, defaulting to "True". If
        ' the stored text does not parse, TryParse writes False back into Pressed, so the toggle
        ' ends up unpressed.
        Dim strNavbarVisible As String = AppCtx.Preference.GetSetting("NavBarVisible", "True")
        Boolean.TryParse(strNavbarVisible, ribToolsToggleNavbar.Pressed)
    End Sub

    Friend Sub UpdateEnabled(ByVal gotProject As Boolean)

        ' Upper bound is the stored browser count minus one, but fewer buttons may exist because
        ' missing or skipped browsers get none; the index check stops the loop at the real control
        ' count.
        Dim cBrowsersCnt As Integer = AppCtx.Preference.GetBrowserCount() - 1
        For nIdx As Integer = 0 To cBrowsersCnt
            If nIdx < browserGrp.Controls.Count Then
                browserGrp.Controls(nIdx).Enabled = gotProject
            End If
        Next
        ' These are set after the loop so that any fixed button the loop reached gets its own
        ' state back. Add is always enabled; edit and remove need at least one stored browser,
        ' even with no project open.
        ribWebAddBrowser.Enabled = True
        ribWebEditBrowser.Enabled = AppCtx.Preference.GetBrowserCount() > 0
        ribWebRemoveBrowser.Enabled = AppCtx.Preference.GetBrowserCount() > 0

        ' All project tools below follow gotProject alone.
        ribWebMinify.Enabled = gotProject
        ribWebOptimize.Enabled = gotProject
        ribWebRebuild.Enabled = gotProject
        ribWebUpload.Enabled = gotProject

        ribWebMetatags.Enabled = gotProject
        ribWebHeaders.Enabled = gotProject
        ribWebGoogleAnalytics.Enabled = gotProject
        ribWebSitemap.Enabled = gotProject

        ribHomePageWeight.Enabled = gotProject

        ribHomeCustomCode.Enabled = gotProject
    End Sub

    ''' <summary>
    ''' On OK the new name and path are appended, the list is saved and the menu rebuilt; on any
    ''' other result nothing is stored. The dialog is disposed in both cases.
    ''' </summary>
    Private Sub ribWebAddBrowser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribWebAddBrowser.Click
        Dim frmBrowser As New FormBrowser(AppCtx.BidonKernel)
        frmBrowser.ShowDialog()
        If frmBrowser.DialogResult = DialogResult.OK Then
            AppCtx.Preference.AddBrowser(frmBrowser.txtBrowserName.Text, frmBrowser.txtFilename.Text)
            AppCtx.Preference.SaveBrowsers()
            RefreshBrowserMenu()
        End If
        frmBrowser.Dispose()
    End Sub


    ''' <summary>
    ''' Each tool handler below runs inside AppCtx.Call, which supplies the current DocumentContext
    ''' to the lambda.
    ''' </summary>
    Private Sub ribWebOptimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribWebOptimize.Click
        AppCtx.Call(Sub(ctx As DocumentContext)
                        Using frmOptim As New FormSiteOptimizationNew(ctx.Kernel.Inner)
                            frmOptim.ShowDialog()
                        End Using
                    End Sub)
    End Sub

    ''' <summary>
    ''' Regenerates the site only when IsSave is non-zero, converting from the project file's folder
    ''' into the kernel's WebPath. Any result other than Cancel refreshes the form's page list and
    ''' the ribbon's page listing.
    ''' </summary>
    Private Sub ribWebRebuild_Click(sender As Object, e As EventArgs) Handles ribWebRebuild.Click
        AppCtx.Call(Sub(ctx As DocumentContext)
                        If ctx.Kernel.Inner.IsSave <> 0 Then
                            Dim project_filename As String = ctx.Project.Filename
                            Dim gotLicence As Boolean = CoreCtx.LicenseIsValid
                            Dim fileInfo As New FileInfo(project_filename)
                            Dim di_Origine As DirectoryInfo = New DirectoryInfo(fileInfo.DirectoryName)

                            Dim frmGenerate As New FormConvertProject(ctx.Kernel.Inner.WebPath _
                                                                     , di_Origine)
                            frmGenerate.Text = CoreCtx.ResManString.GetString("RES_WEB_REGENERATING")
                            Dim retUpload As DialogResult = frmGenerate.ShowDialog()
                            frmGenerate.Dispose()
                            If retUpload <> DialogResult.Cancel Then
                                ctx.Form.UpdateListPages()
                                '04.09.2023 => inclure la mise à jour du listing des pages principales utilisées par le formulaire CtrlWebSettings
                                m_formApp.ribFormApp.UpdateRibPages()
                            End If
                        End If
                    End Sub)
    End Sub

    ''' <summary>
    ''' Starts the upload only when IsSave is non-zero, passing the main form, kernel, project and
    ''' an upload-allowed flag of True.
    ''' </summary>
    Private Sub ribWebUpload_Click(sender As Object, e As EventArgs) Handles ribWebUpload.Click
        AppCtx.Call(Sub(ctx As DocumentContext)
                        If ctx.Kernel.Inner.IsSave <> 0 Then
                            'FTP et connexion réseaux
                            Dim uploader As New LMFTP.LMUploader
                            Dim uploadAllowed As Boolean = True
                            uploader.UploadSite(m_formApp, ctx.Kernel.Inner, ctx.Project, uploadAllowed)
                        End If
                    End Sub)
    End Sub

    ''' <summary>
    ''' The meta tags, analytics and heading dialogs all get the project and the kernel's current
    ''' page object, and are disposed when closed.
    ''' </summary>
    Private Sub ribWebMetatags_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribWebMetatags.Click
        AppCtx.Call(Sub(ctx As DocumentContext)
                        Using frm As New FormMetatags(ctx.Project, ctx.Kernel.GetPageObject())
                            frm.ShowDialog()
                        End Using
                    End Sub)

    End Sub

    Private Sub ribWebGoogleAnalytics_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribWebGoogleAnalytics.Click
        AppCtx.Call(Sub(ctx As DocumentContext)
                        Using frm As New FormGoogleAnalytics(ctx.Project, ctx.Kernel.GetPageObject())
                            frm.ShowDialog()
                        End Using
                    End Sub)
    End Sub

    Public Sub ribWebHeaders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribWebHeaders.Click
        AppCtx.Call(Sub(ctx As DocumentContext)
                        Using frm As New FormTagHn(ctx.Project, ctx.Kernel.GetPageObject())
                            frm.ShowDialog()
                        End Using
                    End Sub)
    End Sub

    ''' <summary>
    ''' The sitemap dialog gets the kernel and its WebPath.
    ''' </summary>
    Private Sub ribWebSitemap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribWebSitemap.Click
        AppCtx.Call(Sub(ctx As DocumentContext)
                        Using frm As New FormSiteMap(ctx.Kernel.Inner, ctx.Kernel.Inner.WebPath)
                            frm.ShowDialog()
                        End Using
                    End Sub)

    End Sub


    ''' <summary>
    ''' Opens the download-time dialog for the current kernel.
    ''' </summary>
    Private Sub ribHomePageWeight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribHomePageWeight.Click
        AppCtx.Call(Sub(ctx As DocumentContext)
                        Using frmDownloadTime As New FormDownloadTime(ctx.Kernel.Inner)
                            frmDownloadTime.ShowDialog()
                        End Using
                    End Sub)
    End Sub


    ''' <summary>
    ''' Rebuilds the docked panels from scratch: clears the object tree, removes every docking
    ''' content, then recreates the elements, blocks (desktop only) and pages panels. It regenerates
    ''' the site as the rebuild button does, reloads lists and docks the panels together on the
    ''' right. The order matters, because contents must be added to the manager before they can be
    ''' docked into one window.
    ''' </summary>
    Public Sub ribHomeResetToolbars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribHomeResetToolbars.Click
        '2°) Fermeture barre élements
        m_formApp.m_FormBarListElements.UcObjectTree1.ClearAll()
        ' Removing at index 0 until empty clears all contents; the new ones are added after this
        ' loop.
        While m_formApp.m_manager.Contents.Count > 0
            m_formApp.m_manager.Contents.RemoveAt(0)
        End While
        '3°) Ajout nouveau content
        m_formApp.m_FormBarListElements = New FormListElements(AppCtx.BidonKernel)
        m_formApp.m_UcElement.Init()
        ' Adds the new elements form as a content with caption RES_BARELEMENTS and image 0 of the
        ' main form's image list.
        m_formApp.m_clistelements = m_formApp.m_manager.Contents.Add(m_formApp.m_FormBarListElements, CoreCtx.ResManString.GetString("RES_BARELEMENTS"), m_formApp.ImageList1, 0)
        m_formApp.m_clistelements.DisplaySize = New System.Drawing.Size(550, 500)
        '
        'm_clistelements
        '
        m_formApp.m_clistelements.CaptionBar = False
        m_formApp.m_clistelements.CloseButton = True
        m_formApp.m_clistelements.Control.BackColor = System.Drawing.SystemColors.Control
        m_formApp.m_clistelements.Control.ForeColor = System.Drawing.SystemColors.ControlText
        ' CloseButton is set twice; the later False is what remains.
        m_formApp.m_clistelements.CloseButton = False
        m_formApp.m_clistelements.HideButton = False
        m_formApp.m_clistelements.AutoHideSize = New System.Drawing.Size(0, 0)

        m_formApp.m_FormBarListElements.cboView.Visible = Not CoreCtx.IsMobile
        m_formApp.SetUCtrlTabElementInFormBarListElements()
        ' The blocks panel is created only outside mobile mode, so every later use of
        ' m_FormBarBlocs and m_cblocs is guarded the same way.
        If Not CoreCtx.IsMobile Then
            '4°) Ajout nouveau content
            m_formApp.m_FormBarBlocs = New FormBlocs
            m_formApp.m_cblocs = m_formApp.m_manager.Contents.Add(m_formApp.m_FormBarBlocs, CoreCtx.ResManString.GetString("RES_BLOCS"), m_formApp.ImageList1, 1)
            m_formApp.m_cblocs.DisplaySize = New System.Drawing.Size(550, 500)
            m_formApp.m_cblocs.AutoHideSize = New System.Drawing.Size(550, 500)
            '
            'm_cblocs
            '
            m_formApp.m_cblocs.CaptionBar = False
            m_formApp.m_cblocs.CloseButton = True
            m_formApp.m_cblocs.Control.BackColor = System.Drawing.SystemColors.Control
            m_formApp.m_cblocs.Control.ForeColor = System.Drawing.SystemColors.ControlText
            m_formApp.m_cblocs.CloseButton = False
            m_formApp.m_cblocs.HideButton = False
        End If
        m_formApp.ribFormApp.m_FormBarPages = New FormToolPages
        m_formApp.m_ctpages = m_formApp.m_manager.Contents.Add(m_formApp.ribFormApp.m_FormBarPages, CoreCtx.ResManString.GetString("RES_BARPAGES"), m_formApp.ImageList1, 1)
        m_formApp.m_ctpages.DisplaySize = New System.Drawing.Size(550, 500)
        m_formApp.m_ctpages.AutoHideSize = New System.Drawing.Size(550, 500)
        '
        'm_ctpages
        '
        m_formApp.m_ctpages.CaptionBar = False
        m_formApp.m_ctpages.CloseButton = True
        m_formApp.m_ctpages.Control.BackColor = System.Drawing.SystemColors.Control
        m_formApp.m_ctpages.Control.ForeColor = System.Drawing.SystemColors.ControlText
        m_formApp.m_ctpages.CloseButton = False
        m_formApp.m_ctpages.HideButton = False
        ' Same regeneration as ribWebRebuild_Click: runs only when IsSave is non-zero, and
        ' refreshes the page lists unless the dialog was cancelled.
        AppCtx.Call(Sub(ctx As DocumentContext)
                        If ctx.Kernel.Inner.IsSave <> 0 Then
                            Dim project_filename As String = ctx.Project.Filename
                            Dim gotLicence As Boolean = CoreCtx.LicenseIsValid
                            Dim fileInfo As New FileInfo(project_filename)
                            Dim di_Origine As DirectoryInfo = New DirectoryInfo(fileInfo.DirectoryName)

                            Dim frmGenerate As New FormConvertProject(ctx.Kernel.Inner.WebPath _
                                                                     , di_Origine)
                            frmGenerate.Text = CoreCtx.ResManString.GetString("RES_WEB_REGENERATING")
                            Dim retUpload As DialogResult = frmGenerate.ShowDialog()
                            frmGenerate.Dispose()
                            If retUpload <> DialogResult.Cancel Then
                                ctx.Form.UpdateListPages()
                                '04.09.2023 => inclure la mise à jour du listing des pages principales utilisées par le formulaire CtrlWebSettings
                                m_formApp.ribFormApp.UpdateRibPages()
                            End If
                        End If
                    End Sub)

        ' Loads the new pages panel's list after regeneration so it shows the current pages.
        m_formApp.ribFormApp.m_FormBarPages.LoadPagesList()
        If Not CoreCtx.IsMobile Then
            m_formApp.m_FormBarBlocs.Init()
        End If
        ' Mobile mode widens the elements panel to 750 and switches the elements form to its own
        ' setup.
        If CoreCtx.IsMobile Then
            m_formApp.m_clistelements.DisplaySize = New System.Drawing.Size(750, 500)
            m_formApp.m_clistelements.AutoHideSize = New System.Drawing.Size(0, 0)
            m_formApp.m_FormBarListElements.SetupForMC()
        End If
        ' The elements content is docked right first and its window content is kept in m_wc, so
        ' pages and, outside mobile mode, blocks join that same window. Redocking of that window
        ' is turned off.
        m_formApp.m_wc = m_formApp.m_manager.AddContentWithState(m_formApp.m_clistelements, Crownwood.Magic.Docking.State.DockRight)
        m_formApp.m_wc.RedockAllowed = False
        m_formApp.m_manager.AddContentToWindowContent(m_formApp.m_ctpages, m_formApp.m_wc)

        If Not CoreCtx.IsMobile Then
            m_formApp.m_manager.AddContentToWindowContent(m_formApp.m_cblocs, m_formApp.m_wc)
        End If

        m_formApp.m_manager.ShowAllContents()

        ' The splitter distance is set after ShowAllContents, once the panels have been shown.
        If CoreCtx.IsMobile Then
            m_formApp.m_FormBarListElements.SplitContainer1.SplitterDistance = 400
        End If
    End Sub


    ''' <summary>
    ''' Opens the web service login dialog around a manager built on the current kernel.
    ''' </summary>
    Private Sub ribToolsWebService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribToolsWebService.Click
        AppCtx.Call(Sub(ctx As DocumentContext)
                        Dim wsMngr As New LMWebCreatorKernelRes11.WebServicesManager(ctx.Kernel.Inner)
                        Using frmWebSrv As New LMWebCreatorKernelRes11.WebServiceLoginForm(wsMngr)
                            frmWebSrv.ShowDialog()
                        End Using
                    End Sub)
    End Sub

    ''' <summary>
    ''' Looks up an install folder in HKLM, first in the normal key and then in the WOW6432Node key,
    ''' reading each key's default value and appending the executable name. When both exist, the
    ''' second read wins.
    ''' </summary>
    Private Sub smanagerRbnBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribToolsSiteManager.Click
        'Avant de lancer l'exécutable, on doit s'assurer de son existence
        'afin de proposer le téléchargement via le site web !
        Dim siteDirectory As String = ""
        Using rk As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\DALSATIX\Install\FTP Site Manager 3\Path", False)
            If rk IsNot Nothing Then
                siteDirectory = rk.GetValue(Nothing, "")
                siteDirectory &= "\FTPSiteManager3.exe"
            End If
        End Using

        Using rk As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\WOW6432Node\DALSATIX\Install\FTP Site Manager 3\Path", False)
            If rk IsNot Nothing Then
                siteDirectory = rk.GetValue(Nothing, "")
                siteDirectory &= "\FTPSiteManager3.exe"
            End If
        End Using

        ' Both the path must be non-empty and the file must exist to launch it; otherwise the
        ' download link is opened instead.
        If siteDirectory <> "" And IO.File.Exists(siteDirectory) Then
            Process.Start(siteDirectory)
        Else
            System.Diagnostics.Process.Start(LMObjectsFactoryCommon.links.Download_FTPSiteManager)
        End If
    End Sub

    Private Sub ribWebMinfy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribWebMinify.Click

        AppCtx.Call(Sub(ctx As DocumentContext)
                        ' Any exception from minifying is caught and its message is shown to
                        ' the user.
                        Try
                            Using frmMinifyRes As New FormMinifyResources(ctx.Kernel.Inner)
                                frmMinifyRes.StartMinify()
                            End Using
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End Sub)

    End Sub

    ''' <summary>
    ''' Shows or hides the navbar panel to match the toggle. The setting is saved only once the main
    ''' form reports m_initialise, so restoring the toggle before then does not write the setting
    ''' back.
    ''' </summary>
    Private Sub ribToolsToggleNavbar_PressedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribToolsToggleNavbar.PressedChanged
        If m_formApp IsNot Nothing Then
            m_formApp.NavbarObjectsPanel.Visible = ribToolsToggleNavbar.Pressed
            If m_formApp.m_initialise Then
                AppCtx.Preference.SaveSetting("NavBarVisible", ribToolsToggleNavbar.Pressed.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' In mobile mode this only hides RibbonGroup27.
    ''' </summary>
    Friend Sub ApplyMobile()
        RibbonGroup27.Visible = False
    End Sub

    ''' <summary>
    ''' Copies every stored browser whose path differs from the clicked item's Tag to the front of
    ''' the arrays, then rewrites the list. A matching entry is not counted, so the next read
    ''' overwrites it. Example with A, B, C and B deleted: A goes to slot 0, B to slot 1 without
    ''' counting, and C overwrites slot 1, giving two entries. Every entry with that path is
    ''' removed.
    ''' </summary>
    Public Sub BrowserDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ouiBtn As Elegant.Ui.Button = sender
        Dim pathBrowser(AppCtx.Preference.GetBrowserCount() - 1) As String
        Dim nameBrowser(AppCtx.Preference.GetBrowserCount() - 1) As String
        Dim indBrowser As Integer = 0
        Dim indFinal As Integer = 0
        For indBrowser = 0 To AppCtx.Preference.GetBrowserCount() - 1
            AppCtx.Preference.GetBrowser(indBrowser, nameBrowser(indFinal), pathBrowser(indFinal))
            If pathBrowser(indFinal) <> CStr(ouiBtn.Tag) Then
                indFinal = indFinal + 1
            End If
        Next

        ' The stored list is cleared and rebuilt from the kept entries, then saved before the menu
        ' refresh goes through the owning RibFormApp.
        AppCtx.Preference.ClearBrowsers()
        For ind As Integer = 0 To indFinal - 1
            AppCtx.Preference.AddBrowser(nameBrowser(ind), pathBrowser(ind))
        Next
        AppCtx.Preference.SaveBrowsers()

        m_ribFormApp.RefreshBrowserMenu()
    End Sub


    ''' <summary>
    ''' Finds the stored entry whose path equals the clicked item's Tag; if several match, the last
    ''' one found is edited. With no match, nothing happens.
    ''' </summary>
    Public Sub BrowserEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ouiBtn As Elegant.Ui.Button = sender
        Dim pathBrowser(AppCtx.Preference.GetBrowserCount() - 1) As String
        Dim nameBrowser(AppCtx.Preference.GetBrowserCount() - 1) As String
        Dim indBrowser As Integer = 0
        Dim indEdit As Integer = -1

        For indBrowser = 0 To AppCtx.Preference.GetBrowserCount() - 1
            AppCtx.Preference.GetBrowser(indBrowser, nameBrowser(indBrowser), pathBrowser(indBrowser))
            If pathBrowser(indBrowser) = CStr(ouiBtn.Tag) Then
                indEdit = indBrowser
            End If
        Next

        If indEdit <> -1 Then
            Dim fBrowser As New FormBrowser(AppCtx.BidonKernel)
            fBrowser.txtBrowserName.Text = nameBrowser(indEdit)
            fBrowser.txtFilename.Text = pathBrowser(indEdit)
            fBrowser.ShowDialog()
            ' On OK only the chosen slot changes; the whole list is cleared and written back in
            ' its original order, saved, and the menu refreshed through RibFormApp.
            If fBrowser.DialogResult = Windows.Forms.DialogResult.OK Then
                nameBrowser(indEdit) = fBrowser.txtBrowserName.Text
                pathBrowser(indEdit) = fBrowser.txtFilename.Text
                AppCtx.Preference.ClearBrowsers()
                For indBrowser = 0 To UBound(nameBrowser)
                    AppCtx.Preference.AddBrowser(nameBrowser(indBrowser), pathBrowser(indBrowser))
                Next
                AppCtx.Preference.SaveBrowsers()

                m_ribFormApp.RefreshBrowserMenu()
            End If
            fBrowser.Dispose()
        End If
    End Sub
End Class
