' Reworks the main window's ribbon and docked tool panels for the mobile or desktop edition, moves
' the element-properties control between two hosts, and opens a project after a template download.
' The Activated handler runs once, guarded by m_initialise: it builds the docked panels, creates
' m_UcElement, restores saved preferences, then calls one of the two placement methods. Those
' methods share m_UcElement, m_FormBarListElements and m_FormBarElement, and both need them to
' exist first. Each placement method writes its choice back through m_preference, so the next
' launch restores the same layout. OnDeactivate reaches the kernel only after that first
' activation.
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports System.Security.Permissions

Imports Elegant.Ui
Imports Crownwood.Magic.Controls
Imports Crownwood.Magic.Common
Imports Crownwood.Magic.Collections
Imports Crownwood.Magic.Docking
Imports Crownwood.Magic.Menus
Imports Elegant.Ui.Designer
Imports Elegant.Ui.Interop
Imports LMWebCreatorCommon
Imports LMWebCreatorCommon.Forms
Imports LMImg11
Imports LMHypKernelWrp11
Imports LMHypPageWRP11
Imports LMHypHypButtonWrp11
Imports LMHypHypTextWrp11
Imports LMHYPLABELWRP11
Imports LMSplitterLineWRP11
Imports LMHYPMENUWRP11
Imports LMHypAppWRP11
Imports LMCacheManageWrp
Imports LMWebGoodiesFTPWrp
Imports LMWebCreatorKernelRes11.VBHelpers
Imports LMWebCreatorKernelRes11

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form
    Implements IFormWithLoading

    ''' <summary>
    ''' Makes sure the per-executable settings folder for MENU.INI exists. Any exception, for
    ''' example a refused folder creation, is written to the init log with an "LoadMenuLayout UA:"
    ''' prefix and is not raised again.
    ''' </summary>
    Public Sub LoadMenuLayout()
        Try

            ' Settings live in a folder per executable name under the roaming application data,
            ' e.g. an executable App.exe uses ...\DALSATIX\App.exe\MENU.INI.
            Dim fiapp As FileInfo = New FileInfo(Application.ExecutablePath)
            Dim pp As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DALSATIX"
            ' Path.Combine adds the separator between the settings folder and the executable's
            ' file name, e.g. "App.exe".
            pp = System.IO.Path.Combine(pp, fiapp.Name)


            ' CreateDirectory also creates any missing parent folders, so this works on a first
            ' run when neither the parent folder nor this one exists yet.
            If (Directory.Exists(pp) = False) Then
                Directory.CreateDirectory(pp)
            End If
            ' Joined with a literal backslash rather than Path.Combine, since pp is already a
            ' folder path without a trailing separator.
            pp = pp & "\MENU.INI"

            Dim inifilesize As Integer = 25000
            Dim emptystring As String = Space(inifilesize)

        Catch ex As Exception
            AppCtx.WriteInitLogMessage("LoadMenuLayout UA: " & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' When the window loses activation, sends character code 27 (the ASCII escape code) to the
    ''' document's kernel. This happens only after the first Activated pass has set m_initialise and
    ''' only when a document and its kernel exist.
    ''' </summary>
    Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)

        If Not (Me.FormDocument Is Nothing) Then
            If (m_initialise = True) Then
                If Not (Me.FormDocument.m_kernel Is Nothing) Then
                    Me.FormDocument.m_kernel.KeyPress(27)
                End If
            End If
        End If

        ' The base call still runs in every case, so the Deactivate event is raised even when no
        ' key is forwarded.
        MyBase.OnDeactivate(e)
    End Sub


    ''' <summary>
    ''' Translates the ribbon first, then reshapes it for one of two editions chosen by
    ''' CoreCtx.IsMobile. The mobile edition hides desktop-only commands, rebuilds the object
    ''' navigation bar into six categories and moves groups between tabs. The desktop edition hides
    ''' the mobile-only objects and may fold the web tab into the tools tab.
    ''' </summary>
    Public Sub LocalizeApp()
        LocalizeRibbon()
        If CoreCtx.IsMobile Then
            Me.ribObjHeader.Visible = True
            Me.ribObjFooter.Visible = True
            Me.ribFilePrint2.Visible = False

            Me.BackstageViewSeparator1.Visible = False
            Me.ribBulletGroup.Visible = False
            Me.ribTextStripEncoding.Visible = False
            Me.Separator5.Visible = False

            Me.ribBrowserAlignGrp.Visible = False
            Me.RibbonGroup16.Visible = False


            Me.ButPassword.Visible = False
            Me.RibGroupes.Visible = False
            Me.formatTab.Visible = False

            Me.ribToolsFlashConverter.Visible = False 'suppression requise pour ne pas avoir la barre de menu
            Me.ribGridPanel.Visible = False 'suppression requise pour ne pas avoir la barre de menu
            ' The converter is taken out of its group as well as being hidden, so a later layout
            ' pass on the group cannot show it again.
            Me.RibbonGroup20.Controls.Remove(Me.ribToolsFlashConverter)
            Me.RibbonGroup27.Visible = False

            Me.ribObjMenu.Visible = False
            Me.ribObjBox.Visible = False
            Me.ribObjAccordion.Visible = False
            Me.ribObjTabCtl.Visible = False
            Me.ribObjPopup.Visible = False
            Me.ribObjMessage.Visible = False
            Me.ribObjGoogleTranslate.Visible = False

            Me.NavigationBarGroupSocial.Visible = False
            Me.NavigationBarGroupDeprecated.Visible = False

            Me.insertionTab.Visible = False
            ' Removing tab pages takes them out of the ribbon entirely; hiding insertionTab on the
            ' previous line only affects its visibility.
            Me.ribFormApp.TabPages.Remove(Me.insertionTab)
            Me.ribFormApp.TabPages.Remove(Me.selectTab)
            Me.ribFormApp.TabPages.Remove(Me.formatTab)
            Me.ribSelectionNestingModeActive.Visible = False

            Dim fiapp As FileInfo = New FileInfo(Application.ExecutablePath)
            ' mobile.ico must sit in the executable's folder. The Icon constructor throws if it
            ' does not, and this method does not catch the exception, so the rest of the layout
            ' work would not run.
            Dim monicone As Icon = New Icon(fiapp.Directory.FullName & "\mobile.ico")

            Me.aboutRbnBtn.DefaultLargeImage = monicone.ToBitmap()
            ' The application button shows the same caption as the project tab.
            Me.ribFormApp.ApplicationButtonText = Me.projectTab.Text


            If CoreCtx.IsMobile Then
                Me.aboutRbnBtn.Text = "DALSATIX Mobile Creator"
            End If

            ' The designer's groups are cleared so that only the six category groups built below
            ' remain. Each group follows the same steps: create it, take its title from the string
            ' resources, attach a new items container, show image and text, then add the existing
            ' object items.
            Me.ribNavBarObjets.Groups.Clear()
            ' The second device-detection button takes the first button's text and replaces it, so
            ' exactly one of the two is visible in this edition.
            Me.ButDeviceDetection2.Text = Me.ButDeviceDetection.Text
            Me.ButDeviceDetection2.Visible = True
            Me.ButDeviceDetection.Visible = False
            Me.Separator11.Visible = False

            'MAJ 09102015-------------------------------------------------------------------------------------------------------------------
            Dim grp1 As Elegant.Ui.NavigationBarGroup
            grp1 = New Elegant.Ui.NavigationBarGroup
            grp1.Title = AppCtx.ResManString.GetString("RES_CATPAGE")
            Dim cnt1 As Elegant.Ui.NavigationBarGroupItemsContainer
            cnt1 = New Elegant.Ui.NavigationBarGroupItemsContainer
            grp1.ContentControl = cnt1
            cnt1.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.ImageAndText
            ' The same item objects created by the designer are placed into the groups, so their
            ' existing click handlers keep working.
            cnt1.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjPage, Me.ribObjHeader, Me.ribObjFooter, Me.ribObjPanel, Me.ribObjImage, Me.ribObjDiaporama})
            Me.ribNavBarObjets.Groups.Add(grp1)
            '----------------------------------------------------------------------------------------------------------------------------

            'MAJ 09102015-------------------------------------------------------------------------------------------------------------------
            grp1 = New Elegant.Ui.NavigationBarGroup
            grp1.Title = AppCtx.ResManString.GetString("RES_CATBASE")
            cnt1 = New Elegant.Ui.NavigationBarGroupItemsContainer
            grp1.ContentControl = cnt1
            cnt1.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.ImageAndText
            cnt1.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjButton, Me.ribObjText, Me.ribObjLabel, Me.ribObjLine, Me.ribObjIFrame})
            Me.ribNavBarObjets.Groups.Add(grp1)
            '----------------------------------------------------------------------------------------------------------------------------

            'MAJ 09102015-------------------------------------------------------------------------------------------------------------------
            grp1 = New Elegant.Ui.NavigationBarGroup
            grp1.Title = AppCtx.ResManString.GetString("RES_CATNAV")
            cnt1 = New Elegant.Ui.NavigationBarGroupItemsContainer
            grp1.ContentControl = cnt1
            cnt1.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.ImageAndText
            cnt1.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjNavBar, Me.ribObjListView})
            Me.ribNavBarObjets.Groups.Add(grp1)
            '----------------------------------------------------------------------------------------------------------------------------

            'MAJ 09102015-------------------------------------------------------------------------------------------------------------------
            grp1 = New Elegant.Ui.NavigationBarGroup
            grp1.Title = AppCtx.ResManString.GetString("RES_CATMULTIMEDIA")
            cnt1 = New Elegant.Ui.NavigationBarGroupItemsContainer
            grp1.ContentControl = cnt1
            cnt1.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.ImageAndText
            cnt1.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjYoutube, Me.ribObjGallery, Me.ribObjVideo, Me.ribObjSound})
            Me.ribNavBarObjets.Groups.Add(grp1)
            '----------------------------------------------------------------------------------------------------------------------------

            'MAJ 09102015-------------------------------------------------------------------------------------------------------------------
            grp1 = New Elegant.Ui.NavigationBarGroup
            grp1.Title = AppCtx.ResManString.GetString("RES_CATSOCIAL")
            cnt1 = New Elegant.Ui.NavigationBarGroupItemsContainer
            grp1.ContentControl = cnt1
            cnt1.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.ImageAndText
            cnt1.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjBlog, Me.ribObjFacebook, Me.ribObjTwitter})
            Me.ribNavBarObjets.Groups.Add(grp1)
            '----------------------------------------------------------------------------------------------------------------------------

            'MAJ 09102015-------------------------------------------------------------------------------------------------------------------
            grp1 = New Elegant.Ui.NavigationBarGroup
            grp1.Title = AppCtx.ResManString.GetString("RES_CATINTERACTIVITY")
            cnt1 = New Elegant.Ui.NavigationBarGroupItemsContainer
            grp1.ContentControl = cnt1
            cnt1.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.ImageAndText
            cnt1.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjGoogleMap, Me.ribObjPaypal, Me.ribObjWeb, Me.ribObjForm, Me.ribObjCloudElement})
            Me.ribNavBarObjets.Groups.Add(grp1)
            '----------------------------------------------------------------------------------------------------------------------------

            ''MAJ 27092015-------------------------------------------------------------------------------------------------------------------
            Me.selectTab.Controls.Remove(Me.RibbonGroup7)
            Me.accueilTab.Controls.Add(Me.RibbonGroup7)
            ''----------------------------------------------------------------------------------------------------------------------------

            'MAJ 27092015-------------------------------------------------------------------------------------------------------------------
            Me.RibbonGroup32.SendToBack()
            ''----------------------------------------------------------------------------------------------------------------------------

            Me.webTab.Controls.Remove(Me.RibbonGroup24) 'MINIFY
            Me.webTab.Controls.Remove(Me.RibbonGroup4)
            Me.toolTab.Controls.Add(Me.RibbonGroup24) 'MINIFY
            Me.toolTab.Controls.Add(Me.RibbonGroup4)

            ' In this edition the tools tab offers minify but not optimize or rebuild.
            ' RibbonGroup2 is hidden and RibbonGroup1 is shown and pushed back, and it receives
            ' the minify button.
            Me.ribWebOptimize.Visible = False
            Me.ribWebMinify.Visible = True

            Me.RibbonGroup2.Visible = False
            Me.ribWebUpload.SendToBack()
            Me.ribWebRebuild.Visible = False

            Me.RibbonGroup1.Visible = True
            Me.RibbonGroup1.SendToBack()

            Me.RibbonGroup1.Controls.Add(Me.ribWebMinify)

        Else

            ' The desktop edition keeps the original device-detection button and hides the copy
            ' used on mobile.
            Me.ButDeviceDetection2.Visible = False

            Me.ribObjHeader.Visible = False
            Me.ribObjFooter.Visible = False
            Me.ribObjNavBar.Visible = False
            Me.ribObjListView.Visible = False

            ' The four mobile-only objects are disabled as well as hidden.
            Me.ribObjHeader.Enabled = False
            Me.ribObjFooter.Enabled = False
            Me.ribObjNavBar.Enabled = False
            Me.ribObjListView.Enabled = False

            Me.ribFormApp.TabPages.Remove(Me.insertionTab)
            Me.ribFormApp.TabPages.Remove(Me.selectTab)


            Me.RibbonGroup20.Controls.Remove(Me.ribToolsFlashConverter)

            Me.webTab.Controls.Remove(Me.RibbonGroup24)
            ' The feature switch is read with a default of 0. When it is 0, the web tab is dropped
            ' and its four groups move to the tools tab; with a value of 1 the web tab stays,
            ' keeping browserGrp, RibbonGroup4 and RibbonGroup5.
            If (KernelCtx.BidonKernel.GetAppSwitch("features", "includeDruideTools", 0) = 0) Then
                Me.ribFormApp.TabPages.Remove(Me.webTab)
                Me.webTab.Controls.Remove(Me.browserGrp)
                Me.webTab.Controls.Remove(Me.RibbonGroup24)
                Me.webTab.Controls.Remove(Me.RibbonGroup4)
                Me.webTab.Controls.Remove(Me.RibbonGroup5)

                Me.toolTab.Controls.Add(Me.browserGrp)
                Me.toolTab.Controls.Add(Me.RibbonGroup24)
                Me.toolTab.Controls.Add(Me.RibbonGroup4)
                Me.toolTab.Controls.Add(Me.RibbonGroup5)
            End If

            ' The grid panel moves from the tools tab to the page tab.
            Me.toolTab.Controls.Remove(Me.ribGridPanel)
            Me.pageTab.Controls.Add(Me.ribGridPanel)

            'RIBBON SIMPLIFIE 3 bouts---------------------------------------
            Me.RibbonGroup24.Controls.Remove(Me.ribHomeCustomCode)
            Me.RibbonGroup25.Controls.Remove(Me.GalleryElements)
            '------------------------------------------------------------------------------------------------

            ''MAJ 20112015-------------------------------------------------------------------------------------------------------------------
            Me.RibbonGroup2.Controls.Clear()
            Me.RibbonGroup2.Controls.Add(Me.GalleryElements)
            Me.RibbonGroup2.Controls.Add(Me.ribHomeCustomCode)
            Me.RibbonGroup2.Controls.Add(New Elegant.Ui.Separator())
            ''-----------------------------------------------------------------------------------------------------------------------------

            Me.RibbonGroup2.Controls.Add(Me.ButDeviceDetection)
            Me.RibbonGroup2.Controls.Add(Me.ButPassword)
            Me.RibbonGroup2.Controls.Add(Me.Separator11)
            Me.RibbonGroup2.Controls.Add(Me.ribHomeRefresh)
            Me.RibbonGroup2.Controls.Add(Me.ribHomeReload)


            Me.selectTab.Controls.Remove(Me.RibbonGroup7)
            Me.accueilTab.Controls.Add(Me.RibbonGroup7)

            Me.selectTab.Controls.Remove(Me.RibbonGroup8)
            Me.accueilTab.Controls.Add(Me.RibbonGroup8)

            Me.selectTab.Controls.Remove(Me.RibGroupes)
            Me.accueilTab.Controls.Add(Me.RibGroupes)

            'MAJ 22122015-------------------------------------------------------------------------------------------------------------------
            Me.toolTab.Controls.Remove(Me.RibbonGroup24)
            ''MAJ 21092015-------------------------------------------------------------------------------------------------------------------
            Me.RibbonGroup5.Controls.Clear() 'MINIFY
            Me.RibbonGroup24.Controls.Remove(Me.ribHomePageWeight)
            Me.RibbonGroup5.Controls.Add(Me.ribHomePageWeight)

            Me.RibbonGroup5.Controls.Add(Me.ribWebMinify)

            Me.RibbonGroup5.Controls.Add(Me.ribWebOptimize)
            Me.RibbonGroup5.Controls.Add(Me.ribWebRebuild)
            '-----------------------------------------------------------------------------------------------------------------------------
            Me.RibbonGroup5.Controls.Add(Me.ribWebUpload)
            ''-----------------------------------------------------------------------------------------------------------------------------

        End If

    End Sub


    ''' <summary>
    ''' Hosts the element-properties control in the popup element form and collapses the properties
    ''' side of the elements list. The choice is saved so that the next launch starts the same way.
    ''' SetUCtrlTabElementInFormBarListElements undoes each of these steps.
    ''' </summary>
    Public Sub SetUCtrlTabElementInPopup()
        Try
            ' Detaching from the current parent is wrapped in an empty handler, so a failure here,
            ' for example when m_UcElement has not been created yet, is ignored and the move
            ' continues.
            m_UcElement.Parent = Nothing
        Catch ex As Exception
        End Try

        ' m_inverted decides which split panel holds the properties. When it is set, Panel1 is
        ' collapsed; otherwise Panel2 is collapsed.
        If Me.m_FormBarListElements.m_inverted Then
            Me.m_FormBarListElements.SplitContainer1.Panel1Collapsed = True
        Else
            Me.m_FormBarListElements.SplitContainer1.Panel2Collapsed = True
        End If

        Me.m_FormBarListElements.PanelShowPopup.Visible = True
        ' This only sets the popup form's content; it does not show the form.
        Me.m_FormBarElement.PanelControlElement.Controls.Add(Me.m_UcElement)
        Me.m_UcElement.Dock = DockStyle.Fill
        m_ShowTabElemInPopup = True
        ' The flag is stored as the text "True" or "False", which Boolean.TryParse reads back in
        ' FormApp_Activated.
        m_preference.SaveSetting("ShowTabElemInPopup", m_ShowTabElemInPopup.ToString())
    End Sub

    ''' <summary>
    ''' Moves the element-properties control back into the elements list's properties panel. It
    ''' hides the popup form first, re-expands the split panel chosen by m_inverted, hides the popup
    ''' indicator panel and saves the choice.
    ''' </summary>
    Public Sub SetUCtrlTabElementInFormBarListElements()

        If Me.m_FormBarElement.Visible Then
            Me.m_FormBarElement.Hide()
        End If

        Try
            ' Removal from the popup panel is allowed to fail silently, for example when the
            ' control was never placed there.
            Me.m_FormBarElement.PanelControlElement.Controls.Remove(Me.m_UcElement)
        Catch ex As Exception
        End Try

        Me.m_FormBarListElements.panProperties.Controls.Add(Me.m_UcElement)
        ' BringToFront puts the Fill-docked control at the front of the z-order. WinForms docks
        ' front-most controls last, so it fills whatever space the other controls in panProperties
        ' leave free.
        Me.m_UcElement.BringToFront()

        If Me.m_FormBarListElements.m_inverted Then
            Me.m_FormBarListElements.SplitContainer1.Panel1Collapsed = False
        Else
            Me.m_FormBarListElements.SplitContainer1.Panel2Collapsed = False
        End If

        Me.m_FormBarListElements.PanelShowPopup.Visible = False

        Me.m_UcElement.Dock = DockStyle.Fill
        m_ShowTabElemInPopup = False
        m_preference.SaveSetting("ShowTabElemInPopup", m_ShowTabElemInPopup.ToString())
    End Sub

    ''' <summary>
    ''' Runs on every activation and refocuses the play panel whenever the docking manager exists.
    ''' The one-time setup below runs only while m_initialise is False, and the flag is set before
    ''' any other step so that a re-entrant activation skips it.
    ''' </summary>
    Private Sub FormApp_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        Dim loadNewProject As Boolean = True

        If Me.m_manager Is Nothing = False Then
            If Not (Me.FormDocument Is Nothing) Then
                Me.FormDocument.panelPlay.Focus()
            End If

            If (m_initialise = False) Then

                m_initialise = True

                ' The real left position is saved before the window is moved to -10000 to keep it
                ' off-screen during setup.
                gformAppLeft = Me.Left

                Me.Visible = False
                Me.Left = -10000 'Force à ne pas voir la fene#tre de la vue Designer

                ' The elements list is created with the kernel and adjusted for the mobile edition
                ' before it is registered with the docking manager under a localized caption and
                ' toolbar image 0.
                Me.m_FormBarListElements = New FormListElements(KernelCtx.BidonKernel)

                If CoreCtx.IsMobile Then
                    Me.m_FormBarListElements.SetupForMC()
                End If

                Me.m_clistelements = Me.m_manager.Contents.Add(Me.m_FormBarListElements, AppCtx.ResManString.GetString("RES_BARELEMENTS"), Me.ImageListToolbar, 0)

                If CoreCtx.IsMobile Then
                    ' The mobile edition gives the elements list a wider pane: 750 by 500 instead
                    ' of 450 by 500.
                    Me.m_clistelements.DisplaySize = New Size(750, 500)
                Else
                    Me.m_clistelements.DisplaySize = New Size(450, 500)
                End If

                Me.m_clistelements.CaptionBar = False
                Me.m_clistelements.CloseButton = True
                Me.m_clistelements.Control.BackColor = System.Drawing.SystemColors.Control
                Me.m_clistelements.Control.ForeColor = System.Drawing.SystemColors.ControlText

                Me.m_FormBarElement = New FormBarElement()
                ' m_UcElement and m_FormBarElement must exist before the placement call below,
                ' because both placement methods use them.
                Me.m_UcElement = New UCElement()

                Me.m_UcElement.Init(KernelCtx.BidonKernel)

                Me.m_UcElement.Left = 0
                Me.m_UcElement.Top = 0


                ' VB passes these properties ByRef by copy-in/copy-out, so each parsed value is
                ' written back to the control. A stored value that is not "True" or "False" makes
                ' TryParse return False, and the property receives False, not the default shown
                ' here.
                Boolean.TryParse(m_preference.GetSetting("AutoHideRibbon", "False"), Me.ribFormApp.Minimized)
                Boolean.TryParse(m_preference.GetSetting("NavBarVisible", "True"), Me.ribToolsToggleNavbar.Pressed)
                Boolean.TryParse(m_preference.GetSetting("ShowTabElemInPopup", "False"), m_ShowTabElemInPopup)

                Boolean.TryParse(m_preference.GetSetting("AutoSave", "False"), Me.ribAutoSave.Checked)


                ' The saved preference picks where the properties control lives; the chosen method
                ' saves the value again.
                If (m_ShowTabElemInPopup) Then
                    SetUCtrlTabElementInPopup()
                Else
                    SetUCtrlTabElementInFormBarListElements()
                End If

                If Me.ribAutoSave.Checked Then
                    timerAutosave.Start()
                End If

                ' The blocs panel exists only in the desktop edition, so m_FormBarBlocs and
                ' m_cblocs stay Nothing in the mobile edition.
                If Not CoreCtx.IsMobile Then
                    Me.m_FormBarBlocs = New FormBlocs()
                    Me.m_cblocs = Me.m_manager.Contents.Add(Me.m_FormBarBlocs, AppCtx.ResManString.GetString("RES_BLOCS"), Me.ImageList1, 1)
                    Me.m_cblocs.DisplaySize = New Size(550, 500)
                    Me.m_cblocs.AutoHideSize = New Size(550, 500)
                    Me.m_cblocs.CaptionBar = False
                    Me.m_cblocs.CloseButton = True
                    Me.m_cblocs.Control.BackColor = System.Drawing.SystemColors.Control
                    Me.m_cblocs.Control.ForeColor = System.Drawing.SystemColors.ControlText
                    Me.m_cblocs.CloseButton = False
                    Me.m_cblocs.HideButton = False
                End If

                ' The pages panel is built in both editions and later shares the right-docked
                ' window with the elements list.
                Me.m_FormBarPages = New FormToolPages(KernelCtx.BidonKernel)

                Me.m_ctpages = Me.m_manager.Contents.Add(Me.m_FormBarPages, AppCtx.ResManString.GetString("RES_BARPAGES"), Me.ImageList1, 1)
                Me.m_ctpages.DisplaySize = New Size(550, 500)
                Me.m_ctpages.AutoHideSize = New Size(550, 500)
                Me.m_ctpages.CaptionBar = False
                Me.m_ctpages.CloseButton = True
                Me.m_ctpages.Control.BackColor = System.Drawing.SystemColors.Control
                Me.m_ctpages.Control.ForeColor = System.Drawing.SystemColors.ControlText
                Me.m_ctpages.CloseButton = False
                Me.m_ctpages.HideButton = False

                ' Layout is suspended on the panels while they are docked and the saved docking
                ' layout is loaded, then resumed. The empty Catch means any exception ends the
                ' block without notice, skipping the steps after it, including the resume calls
                ' and the RedockAllowed setting.
                Try

                    If Not Me.m_FormBarPages Is Nothing Then
                        Me.m_FormBarPages.SuspendLayout()
                    End If

                    If Not (CoreCtx.IsMobile) Then
                        If Not Me.m_FormBarBlocs Is Nothing Then
                            Me.m_FormBarBlocs.SuspendLayout()
                        End If
                    End If

                    If Not Me.m_FormBarElement Is Nothing Then
                        Me.m_FormBarElement.SuspendLayout()
                    End If

                    If Not Me.m_FormBarListElements Is Nothing Then
                        Me.m_FormBarListElements.SuspendLayout()
                    End If

                    If Not Me.m_clistelements Is Nothing Then
                        ' m_wc is the window created when the elements list is docked on the
                        ' right. The pages panel, and on desktop the blocs panel, are added into
                        ' that same window content.
                        Me.m_wc = Me.m_manager.AddContentWithState(Me.m_clistelements, State.DockRight)
                    End If

                    Me.m_manager.AddContentToWindowContent(Me.m_ctpages, Me.m_wc)

                    If Not CoreCtx.IsMobile Then
                        Me.m_manager.AddContentToWindowContent(Me.m_cblocs, Me.m_wc)
                    Else
                        If Not Me.m_FormBarPages Is Nothing Then
                            Me.m_FormBarPages.Visible = False
                        End If

                        If Not (CoreCtx.IsMobile) Then
                            If Not Me.m_FormBarBlocs Is Nothing Then
                                Me.m_FormBarBlocs.Visible = False
                            End If
                        End If

                        ' The view selector of the elements list is hidden in the mobile edition.
                        Me.m_FormBarListElements.cboView.Visible = False
                    End If

                    If Not Me.m_FormBarPages Is Nothing Then
                        Me.m_FormBarPages.ResumeLayout()
                    End If

                    If Not (CoreCtx.IsMobile) Then
                        If Not Me.m_FormBarBlocs Is Nothing Then
                            Me.m_FormBarBlocs.ResumeLayout()
                        End If
                    End If

                    If Not Me.m_FormBarElement Is Nothing Then
                        Me.m_FormBarElement.ResumeLayout()
                    End If

                    If Not Me.m_FormBarListElements Is Nothing Then
                        Me.m_FormBarListElements.ResumeLayout()
                    End If


                    ' The saved docking layout MAGIC.XML uses the same per-executable folder as
                    ' MENU.INI in LoadMenuLayout.
                    Dim fiapp As FileInfo = New FileInfo(Application.ExecutablePath)
                    Dim pp As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DALSATIX"
                    pp = System.IO.Path.Combine(pp, fiapp.Name)

                    If (Directory.Exists(pp) = False) Then
                        Directory.CreateDirectory(pp)
                    End If
                    pp = pp & "\MAGIC.XML"

                    ' Despite its name, loadNewProject only decides whether the toolbar reset near
                    ' the end runs. A saved layout is restored here and suppresses that reset;
                    ' with no saved layout, the default toolbars are applied.
                    If File.Exists(pp) = True Then
                        loadNewProject = False
                        Me.m_manager.LoadConfigFromFile(pp)
                    End If

                    ' Redocking is turned off for the right-hand window after its layout is in
                    ' place.
                    Me.m_wc.RedockAllowed = False


                Catch
                End Try

                Me.m_clistelements.BringToFront()

                Dim x As Int64
                Dim y As Int64
                Dim w As Int64
                Dim h As Int64
                Dim forcemode As Int64
                Dim PrimaryListSplitterDistance As Double

                ' The saved bounds are read by reference, but this handler uses only the splitter
                ' fraction. For example, a list height of 600 and a fraction of 0.4 give a
                ' splitter distance of 240; a value the split container rejects is ignored.
                Me.m_preference.GetApplicationBound(x, y, w, h, forcemode, PrimaryListSplitterDistance)

                Try
                    Me.m_FormBarListElements.SplitContainer1.SplitterDistance = Me.m_FormBarListElements.SplitContainer1.Height * PrimaryListSplitterDistance
                Catch ex As Exception
                End Try

                'AFFICHAGE DEMO
                If (CoreCtx.LicenseIsValid = False) Then
                    ' The demo banner is added only when the license is not valid and Panel6 has
                    ' no controls yet, so it is never added twice. Panel6 takes the banner's
                    ' height.
                    If (Me.Panel6.Controls.Count = 0) Then
                        Dim bandeaudemo As New UCDemoBar()
                        Me.Panel6.Controls.Add(bandeaudemo)
                        Me.Panel6.Size = New System.Drawing.Size(Me.Panel6.Size.Width, bandeaudemo.Size.Height)
                        bandeaudemo.Dock = System.Windows.Forms.DockStyle.Fill
                        Me.Panel6.Visible = True

                        ' WinForms docks controls at the back of the z-order first, so sending the
                        ' ribbon to the back gives it its docked edge before the banner panel.
                        Me.ribFormApp.SendToBack()

                    End If
                End If

                If loadNewProject = True Then
                    ' The Click handler is called directly with Nothing for sender and arguments,
                    ' so it must not depend on either.
                    ribHomeResetToolbars_Click(Nothing, Nothing)
                End If

                Try
                    If (CoreCtx.IsMobile = True) Then
                        ' In the mobile edition a fixed splitter distance of 400 replaces the
                        ' saved fraction applied above.
                        Me.m_FormBarListElements.SplitContainer1.SplitterDistance = 400
                    End If
                Catch ex As Exception

                End Try

            End If
        End If
    End Sub


    ''' <summary>
    ''' Opens the project from a downloaded template. The template folder name is the text between
    ''' two "--WC--" markers in the stored installer name, for example "setup--WC--Shop--WC--.exe"
    ''' gives "Shop". The greedy pattern runs to the last marker, so "a--WC--x--WC--y--WC--" gives
    ''' "x--WC--y".
    ''' </summary>
    Public Sub TemplateDownloadCompleted()
        Dim s As String = m_preference.InstallerName
        Dim pattern As String
        Dim folder As String
        Dim chemin As String = Nothing

        pattern = "--WC--(.*)--WC--"
        folder = System.Text.RegularExpressions.Regex.Match([s], pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
        ' The kernel fills chemin by reference with the projects folder. The file opened is then
        ' that folder, the template folder and "projet.lwc", e.g. "C:\P" and "Shop" give
        ' "C:\P\Shop\projet.lwc".
        KernelCtx.BidonKernel.GetOpenFileInitialDirectory("Path_Projects", chemin)
        Me.panelLoading.Visible = False
        ' The stored installer name is deleted before the document opens, so a later call cannot
        ' find the same template name again.
        m_preference.DeleteInstallerName()

        OpenDocument(chemin & "\" & folder & "\" & "projet.lwc", VBHelpers.OpenDocumentOption.None)
    End Sub

End Class
