Partial Class FormApp
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.NavigationBarGroupDeprecated = New Elegant.Ui.NavigationBarGroup()
        Me.NavigationBarGroupItemsContainerDeprecated = New Elegant.Ui.NavigationBarGroupItemsContainer()
        Me.ribObjFormDeprecated = New Elegant.Ui.NavigationBarItem()
        Me.ribObjFormFieldDeprecated = New Elegant.Ui.NavigationBarItem()
        Me.ribObjGalleryDeprecated = New Elegant.Ui.NavigationBarItem()
        Me.ribObjBlogDeprecated = New Elegant.Ui.NavigationBarItem()
        Me.ribObjMenuDeprecated = New Elegant.Ui.NavigationBarItem()
        Me.ribObjDiaporama = New Elegant.Ui.NavigationBarItem()
        Me.ribObjFacebook = New Elegant.Ui.NavigationBarItem()
        Me.ribObjTwitter = New Elegant.Ui.NavigationBarItem()
        Me.ribObjYoutube = New Elegant.Ui.NavigationBarItem()
        Me.ribObjCloudElement = New Elegant.Ui.NavigationBarItem()
        Me.ribObjButtonOld = New Elegant.Ui.NavigationBarItem()
        Me.ribSelectionNestingModeActive = New Elegant.Ui.ToggleButton()
        Me.ribObjCalendarDeprecated = New Elegant.Ui.NavigationBarItem()
        Me.ribWebMinify = New Elegant.Ui.Button()
        Me.RibbonGroup23 = New Elegant.Ui.RibbonGroup()
        Me.ribTextAlignLeft = New Elegant.Ui.ToggleButton()
        Me.ribTextAlignCenter = New Elegant.Ui.ToggleButton()
        Me.ribTextAlignRight = New Elegant.Ui.ToggleButton()
        Me.ribTextAlignJustify = New Elegant.Ui.ToggleButton()
        Me.ribBulletGroup = New Elegant.Ui.RibbonGroup()
        Me.ribTextBullet = New Elegant.Ui.ToggleButton()
        Me.ribTextNumbered = New Elegant.Ui.ToggleButton()
        Me.RibbonGroup33 = New Elegant.Ui.RibbonGroup()
        Me.ribTextIndentLeft = New Elegant.Ui.Button()
        Me.ribTextIndentRight = New Elegant.Ui.Button()
        Me.RibbonGroupDimensionsAuto = New Elegant.Ui.RibbonGroup()
        Me.ribDimensionsFullWidth = New Elegant.Ui.ToggleButton()
        Me.ribDimensionsAutoHeight = New Elegant.Ui.ToggleButton()
        Me.panelLoading = New System.Windows.Forms.Panel()
        Me.LoadingLabel = New System.Windows.Forms.Label()
        Me.LoadingProgress = New System.Windows.Forms.ProgressBar()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.RibbonGroupContentAlignment = New Elegant.Ui.RibbonGroup()
        Me.ribContentAlignmentNone = New Elegant.Ui.ToggleButton()
        Me.ribContentAlignmentCenter = New Elegant.Ui.ToggleButton()
        Me.ribContentAlignmentLeft = New Elegant.Ui.ToggleButton()
        Me.ribContentAlignmentRight = New Elegant.Ui.ToggleButton()
        Me.Panel7 = New Elegant.Ui.Panel()
        Me.Label17 = New Elegant.Ui.Label()
        Me.ribHeight = New Elegant.Ui.NumericUpDown()
        Me.ribWidth = New Elegant.Ui.NumericUpDown()
        Me.Label13 = New Elegant.Ui.Label()
        Me.ButDeviceDetection2 = New Elegant.Ui.Button()
        Me.Separator11 = New Elegant.Ui.Separator()
        Me.ribParentAlignmentLabel = New Elegant.Ui.Label()
        Me.RibbonGroup1 = New Elegant.Ui.RibbonGroup()
        Me.ribMCRegenerate = New Elegant.Ui.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label14 = New Elegant.Ui.Label()
        Me.ribRelativeAlignmentCenter = New Elegant.Ui.ToggleButton()
        Me.Panel8 = New Elegant.Ui.Panel()
        Me.timerAutosave = New System.Windows.Forms.Timer(Me.components)
        Me.ribFormApp = New Elegant.Ui.Ribbon()
        Me.pageTab = New Elegant.Ui.RibbonTabPage()
        Me.formFrameSkinner = New Elegant.Ui.FormFrameSkinner()
        Me.webTab = New Elegant.Ui.RibbonTabPage()
        Me.selectTab = New Elegant.Ui.RibbonTabPage()
        Me.toolTab = New Elegant.Ui.RibbonTabPage()
        Me.accueilTab = New Elegant.Ui.RibbonTabPage()
        Me.helpTab = New Elegant.Ui.RibbonTabPage()
        Me.ribNavBarObjets = New Elegant.Ui.GroupedNavigationBar()
        Me.NavigationBarGroupCommon = New Elegant.Ui.NavigationBarGroup()
        Me.NavigationBarGroupItemsContainerCommon = New Elegant.Ui.NavigationBarGroupItemsContainer()
        Me.NavigationBarGroupLayout = New Elegant.Ui.NavigationBarGroup()
        Me.NavigationBarGroupItemsContainerLayout = New Elegant.Ui.NavigationBarGroupItemsContainer()
        Me.NavigationBarGroupSocial = New Elegant.Ui.NavigationBarGroup()
        Me.NavigationBarGroupItemsContainerSocial = New Elegant.Ui.NavigationBarGroupItemsContainer()
        Me.NavigationBarGroupMultimedia = New Elegant.Ui.NavigationBarGroup()
        Me.NavigationBarGroupItemsContainerMultimedia = New Elegant.Ui.NavigationBarGroupItemsContainer()
        Me.NavigationBarGroupData = New Elegant.Ui.NavigationBarGroup()
        Me.NavigationBarGroupItemsContainerData = New Elegant.Ui.NavigationBarGroupItemsContainer()
        Me.ribObjText = New Elegant.Ui.NavigationBarItem()
        Me.ribObjImage = New Elegant.Ui.NavigationBarItem()
        Me.ribObjButton = New Elegant.Ui.NavigationBarItem()
        Me.ribObjMenu = New Elegant.Ui.NavigationBarItem()
        Me.ribObjPanel = New Elegant.Ui.NavigationBarItem()
        Me.ribObjBox = New Elegant.Ui.NavigationBarItem()
        Me.ribObjLine = New Elegant.Ui.NavigationBarItem()
        Me.ribObjIFrame = New Elegant.Ui.NavigationBarItem()
        Me.ribObjAccordion = New Elegant.Ui.NavigationBarItem()
        Me.ribObjTabCtl = New Elegant.Ui.NavigationBarItem()
        Me.ribObjBlog = New Elegant.Ui.NavigationBarItem()
        Me.ribObjMessage = New Elegant.Ui.NavigationBarItem()
        Me.ribObjGallery = New Elegant.Ui.NavigationBarItem()
        Me.ribObjVideo = New Elegant.Ui.NavigationBarItem()
        Me.ribObjSound = New Elegant.Ui.NavigationBarItem()
        Me.ribObjGoogleMap = New Elegant.Ui.NavigationBarItem()
        Me.ribObjWeb = New Elegant.Ui.NavigationBarItem()
        Me.ribObjGoogleTranslate = New Elegant.Ui.NavigationBarItem()
        Me.ribObjForm = New Elegant.Ui.NavigationBarItem()
        Me.RibbonGroup2 = New Elegant.Ui.RibbonGroup()
        Me.browserGrp = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup5 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup4 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup15 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup14 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup13 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup12 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup11 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup9 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup8 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup7 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup21 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup20 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup27 = New Elegant.Ui.RibbonGroup()
        Me.ribGridPanel = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup29 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup28 = New Elegant.Ui.RibbonGroup()
        Me.ribSelectRefresh = New Elegant.Ui.Button()
        Me.ribSelectDelete = New Elegant.Ui.Button()
        Me.ribSelectFollowLink = New Elegant.Ui.Button()
        Me.ribHomeReload = New Elegant.Ui.Button()
        Me.ribHomePageWeight = New Elegant.Ui.Button()
        Me.ribWebAddBrowser = New Elegant.Ui.Button()
        Me.ribWebOptimize = New Elegant.Ui.Button()
        Me.ribWebRebuild = New Elegant.Ui.Button()
        Me.ribWebUpload = New Elegant.Ui.Button()
        Me.ribWebHeaders = New Elegant.Ui.Button()
        Me.ribWebSitemap = New Elegant.Ui.Button()
        Me.ribWebGoogleAnalytics = New Elegant.Ui.Button()
        Me.Separator2 = New Elegant.Ui.Separator()
        Me.ribSelectSameWidth = New Elegant.Ui.Button()
        Me.ribSelectSameHeight = New Elegant.Ui.Button()
        Me.ribSelectSameSizeBoth = New Elegant.Ui.Button()
        Me.ribSelectCenterHorz = New Elegant.Ui.Button()
        Me.ribSelectCenterVert = New Elegant.Ui.Button()
        Me.ribSelectSpaceHorz = New Elegant.Ui.Button()
        Me.ribSelectSpaceVert = New Elegant.Ui.Button()
        Me.ribSelectEnlargeTop = New Elegant.Ui.Button()
        Me.ribSelectEnlargeBottom = New Elegant.Ui.Button()
        Me.Separator1 = New Elegant.Ui.Separator()
        Me.ribSelectEnlargeLeft = New Elegant.Ui.Button()
        Me.ribSelectEnlargeRight = New Elegant.Ui.Button()
        Me.ribSelectBringToFront = New Elegant.Ui.Button()
        Me.ribSelectSendToBack = New Elegant.Ui.Button()
        Me.ribSelectAddToParent = New Elegant.Ui.SplitButton()
        Me.fontRbnGroup = New Elegant.Ui.RibbonGroup()
        Me.ribProjectBackupCreator = New Elegant.Ui.Button()
        Me.ribTextFontCombo = New Elegant.Ui.ComboBox()
        Me.ribTextFontSizeCombo = New Elegant.Ui.ComboBox()
        Me.RibbonGroup32 = New Elegant.Ui.RibbonGroup()
        Me.ribTextNextLink = New Elegant.Ui.Button()
        Me.tipsRbnBtn = New Elegant.Ui.Button()
        Me.helpcenterRbnBtn = New Elegant.Ui.Button()
        Me.ribToolsSiteManager = New Elegant.Ui.Button()
        Me.ribToolsFlashConverter = New Elegant.Ui.Button()
        Me.ribToolsWebService = New Elegant.Ui.Button()
        Me.ribHomeResetToolbars = New Elegant.Ui.Button()
        Me.aboutRbnBtn = New Elegant.Ui.Button()
        Me.ribHomeRefresh = New Elegant.Ui.Button()
        Me.RibGroupes = New Elegant.Ui.RibbonGroup()
        Me.ribSelectAddToGroup = New Elegant.Ui.SplitButton()
        Me.ribSelectRemoveFromGroup = New Elegant.Ui.Button()
        Me.BackstageView1 = New Elegant.Ui.BackstageView()
        Me.ribFileOpen = New Elegant.Ui.BackstageViewPage()
        Me.ribTabControlOpen = New Elegant.Ui.TabControl()
        Me.ribFileClose2 = New Elegant.Ui.BackstageViewButton()
        Me.ribFileSaveAs2 = New Elegant.Ui.BackstageViewButton()
        Me.ribFileExit2 = New Elegant.Ui.BackstageViewButton()
        Me.BackstageViewSeparator2 = New Elegant.Ui.BackstageViewSeparator()
        Me.ribTabPageBrowse = New Elegant.Ui.TabPage()
        Me.ribTabPageRecent = New Elegant.Ui.TabPage()
        Me.ribSelectAlignTop = New Elegant.Ui.Button()
        Me.ribSelectAlignMiddle = New Elegant.Ui.Button()
        Me.ribSelectAlignBottom = New Elegant.Ui.Button()
        Me.ribSelectAlignLeft = New Elegant.Ui.Button()
        Me.ribSelectAlignCenter = New Elegant.Ui.Button()
        Me.ribSelectAlignRight = New Elegant.Ui.Button()
        Me.ribTextItalic = New Elegant.Ui.ToggleButton()
        Me.ribTextUnderline = New Elegant.Ui.ToggleButton()
        Me.ribTextBold = New Elegant.Ui.ToggleButton()
        Me.ribHomeGridVisible = New Elegant.Ui.ToggleButton()
        Me.ribHomeGridActive = New Elegant.Ui.ToggleButton()
        Me.ribHomeCustomCode = New Elegant.Ui.Button()
        Me.ribWebRemoveBrowser = New Elegant.Ui.DropDown()
        Me.ribWebEditBrowser = New Elegant.Ui.DropDown()
        Me.PopupMenu5 = New Elegant.Ui.PopupMenu(Me.components)
        Me.ImageListBrowsers = New System.Windows.Forms.ImageList(Me.components)
        Me.BackstageViewSeparator3 = New Elegant.Ui.BackstageViewSeparator()
        Me.ribTabPageProject = New Elegant.Ui.TabPage()
        Me.ribFileNewProject = New Elegant.Ui.Button()
        Me.BackstageViewSeparator1 = New Elegant.Ui.BackstageViewSeparator()
        Me.ribFilePrint2 = New Elegant.Ui.BackstageViewButton()
        Me.ListViewRecent = New System.Windows.Forms.ListView()
        Me.NavigationBarGroupItemsContainer7 = New Elegant.Ui.NavigationBarGroupItemsContainer()
        Me.ImageListRecent = New System.Windows.Forms.ImageList(Me.components)
        Me.ribButOpenOK = New Elegant.Ui.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.UcExplorerBrowser1 = New LMWebCreatorKernelRes11.UCExplorerBrowser()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ImageListBrowse = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuExtenderProvider1 = New Elegant.Ui.ContextMenuExtenderProvider()
        Me.ribFileNewProject2 = New Elegant.Ui.BackstageViewButton()
        Me.ribFileNewPage2 = New Elegant.Ui.BackstageViewButton()
        Me.ribWebMetatags = New Elegant.Ui.Button()
        Me.ribObjLabel = New Elegant.Ui.NavigationBarItem()
        Me.ribObjPopup = New Elegant.Ui.NavigationBarItem()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.RibbonGroup24 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup35 = New Elegant.Ui.RibbonGroup()
        Me.ButtonNewPage = New Elegant.Ui.Button()
        Me.RibbonGroup37 = New Elegant.Ui.RibbonGroup()
        Me.GalleryElements = New Elegant.Ui.Gallery()
        Me.GalleryImages = New Elegant.Ui.Gallery()
        Me.Button28 = New Elegant.Ui.Button()
        Me.Button27 = New Elegant.Ui.Button()
        Me.Button26 = New Elegant.Ui.Button()
        Me.PopupMenu10 = New Elegant.Ui.PopupMenu(Me.components)
        Me.DropDown6 = New Elegant.Ui.DropDown()
        Me.Button25 = New Elegant.Ui.Button()
        Me.GalleryVideos = New Elegant.Ui.Gallery()
        Me.GallerySounds = New Elegant.Ui.Gallery()
        Me.GalleryFlashs = New Elegant.Ui.Gallery()
        Me.RibbonGroup31 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroupCookies = New Elegant.Ui.RibbonGroup()
        Me.GalleryPalette = New Elegant.Ui.Gallery()
        Me.ButModifyPaletteColors = New Elegant.Ui.Button()
        Me.ButCookiesBanner = New Elegant.Ui.Button()
        Me.ButManagePalette = New Elegant.Ui.Button()
        Me.GallerySelectPage = New Elegant.Ui.Gallery()
        Me.ButtonManagePage = New Elegant.Ui.Button()
        Me.insertionTab = New Elegant.Ui.RibbonTabPage()
        Me.RibbonGroup25 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup34 = New Elegant.Ui.RibbonGroup()
        Me.ribWebBrowserList = New Elegant.Ui.DropDown()
        Me.Separator12 = New Elegant.Ui.Separator()
        Me.ButPassword = New Elegant.Ui.Button()
        Me.ButDeviceDetection = New Elegant.Ui.Button()
        Me.ButPageProperties = New Elegant.Ui.Button()
        Me.ribHomeLink = New Elegant.Ui.Button()
        Me.ribToolsToggleNavbar = New Elegant.Ui.ToggleButton()
        Me.StatusBar = New UCAppStatusBar()
        Me.PopupMenu1 = New Elegant.Ui.PopupMenu(Me.components)
        Me.ribSelectAddToNewGroup = New Elegant.Ui.Button()
        Me.PopupMenu6 = New Elegant.Ui.PopupMenu(Me.components)
        Me.ribSelectAddToNewPanel = New Elegant.Ui.Button()
        Me.ribTextColorCombo = New Elegant.Ui.ComboBox()
        Me.ribHomeGridHeight = New Elegant.Ui.TextBox()
        Me.ribHomeGridWidth = New Elegant.Ui.TextBox()
        Me.Label2 = New Elegant.Ui.Label()
        Me.Label1 = New Elegant.Ui.Label()
        Me.RibbonGroup3 = New Elegant.Ui.RibbonGroup()
        Me.ribHomeCut = New Elegant.Ui.Button()
        Me.ribHomePaste = New Elegant.Ui.Button()
        Me.Separator7 = New Elegant.Ui.Separator()
        Me.ribHomeDelete = New Elegant.Ui.Button()
        Me.ribHomeSelectAll = New Elegant.Ui.Button()
        Me.ribHomeUndo = New Elegant.Ui.Button()
        Me.Separator5 = New Elegant.Ui.Separator()
        Me.ribTextStripEncoding = New Elegant.Ui.Button()
        Me.formatTab = New Elegant.Ui.RibbonTabPage()
        Me.Separator8 = New Elegant.Ui.Separator()
        Me.ribSelectionCut = New Elegant.Ui.Button()
        Me.ribSelectionCopy = New Elegant.Ui.Button()
        Me.ribSelectLink = New Elegant.Ui.Button()
        Me.Separator9 = New Elegant.Ui.Separator()
        Me.projectTab = New Elegant.Ui.RibbonTabPage()
        Me.RibbonGroup18 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup17 = New Elegant.Ui.RibbonGroup()
        Me.RibbonGroup16 = New Elegant.Ui.RibbonGroup()
        Me.ribProjectIndexLABEL = New Elegant.Ui.Label()
        Me.ribProjectIndex = New Elegant.Ui.ComboBox()
        Me.ribProjectHomepage = New Elegant.Ui.ComboBox()
        Me.ribProjectHomepageLABEL = New Elegant.Ui.Label()
        Me.Separator10 = New Elegant.Ui.Separator()
        Me.ribProjectAdminEnabled = New Elegant.Ui.CheckBox()
        Me.ribProjectAdminUserLABEL = New Elegant.Ui.Label()
        Me.ribProjectAdminPassword = New Elegant.Ui.MaskedTextBox()
        Me.Label7 = New Elegant.Ui.Label()
        Me.ribProjectAdminUser = New Elegant.Ui.TextBox()
        Me.ribProjectAdminPasswordLABEL = New Elegant.Ui.Label()
        Me.ribBrowserAlignGrp = New Elegant.Ui.RibbonGroup()
        Me.ribProjectLeft = New Elegant.Ui.ToggleButton()
        Me.ribProjectCenter = New Elegant.Ui.ToggleButton()
        Me.ribProjectRight = New Elegant.Ui.ToggleButton()
        Me.ribProjectFTP = New Elegant.Ui.Button()
        Me.ribHomeCopy = New Elegant.Ui.Button()
        Me.ribHomeGridColor = New Elegant.Ui.ComboBox()
        Me.ribObjPaypal = New Elegant.Ui.NavigationBarItem()
        Me.BackstageViewSeparator4 = New Elegant.Ui.BackstageViewSeparator()
        Me.ribAutoSave = New Elegant.Ui.CheckBox()
        Me.ribFileSave2 = New Elegant.Ui.BackstageViewButton()
        Me.ApplicationMenu1 = New Elegant.Ui.ApplicationMenu()
        Me.DropDown1 = New Elegant.Ui.DropDown()
        Me.ApplicationMenuRightPanePopupMenu1 = New Elegant.Ui.ApplicationMenuRightPanePopupMenu()
        Me.Button3 = New Elegant.Ui.Button()
        Me.Button4 = New Elegant.Ui.Button()
        Me.Button5 = New Elegant.Ui.Button()
        Me.Button1 = New Elegant.Ui.Button()
        Me.Separator13 = New Elegant.Ui.Separator()
        Me.Button6 = New Elegant.Ui.Button()
        Me.Button7 = New Elegant.Ui.Button()
        Me.Separator14 = New Elegant.Ui.Separator()
        Me.Button8 = New Elegant.Ui.Button()
        Me.ribButRefresh = New Elegant.Ui.Button()
        Me.updatesRbnBtn = New Elegant.Ui.Button()
        Me.ribObjPage = New Elegant.Ui.NavigationBarItem()
        Me.Panel3 = New Elegant.Ui.Panel()
        Me.ribObjNavBar = New Elegant.Ui.NavigationBarItem()
        Me.ribObjListView = New Elegant.Ui.NavigationBarItem()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ribObjHeader = New Elegant.Ui.NavigationBarItem()
        Me.ribObjFooter = New Elegant.Ui.NavigationBarItem()
        Me.RibbonGroupRelativeAlignment = New Elegant.Ui.RibbonGroup()
        Me.ribRelativeAlignmentLeft = New Elegant.Ui.ToggleButton()
        Me.ribRelativeAlignmentRight = New Elegant.Ui.ToggleButton()
        Me.RibbonGroupMargin = New Elegant.Ui.RibbonGroup()
        Me.Panel4 = New Elegant.Ui.Panel()
        Me.ribMarginLeft = New Elegant.Ui.NumericUpDown()
        Me.ribMarginRight = New Elegant.Ui.NumericUpDown()
        Me.ribMarginBottom = New Elegant.Ui.NumericUpDown()
        Me.ribMarginTop = New Elegant.Ui.NumericUpDown()
        Me.Label3 = New Elegant.Ui.Label()
        Me.Label6 = New Elegant.Ui.Label()
        Me.Label5 = New Elegant.Ui.Label()
        Me.Label4 = New Elegant.Ui.Label()
        Me.RibbonGroupPadding = New Elegant.Ui.RibbonGroup()
        Me.Panel5 = New Elegant.Ui.Panel()
        Me.Label8 = New Elegant.Ui.Label()
        Me.Label9 = New Elegant.Ui.Label()
        Me.Label10 = New Elegant.Ui.Label()
        Me.Label11 = New Elegant.Ui.Label()
        Me.ribPaddingLeft = New Elegant.Ui.NumericUpDown()
        Me.ribPaddingRight = New Elegant.Ui.NumericUpDown()
        Me.ribPaddingBottom = New Elegant.Ui.NumericUpDown()
        Me.ribPaddingTop = New Elegant.Ui.NumericUpDown()
        Me.RibbonGroupDocking = New Elegant.Ui.RibbonGroup()
        Me.ribRelativeAlignmentBottom = New Elegant.Ui.ToggleButton()
        Me.ribRelativeAlignmentTop = New Elegant.Ui.ToggleButton()
        Me.ribRelativeAlignmentNone = New Elegant.Ui.ToggleButton()
        Me.RibbonGroupParentAlignment = New Elegant.Ui.RibbonGroup()
        Me.ribParentAlignmentNone = New Elegant.Ui.ToggleButton()
        Me.ribParentAlignmentCenter = New Elegant.Ui.ToggleButton()
        Me.ribParentAlignmentLeft = New Elegant.Ui.ToggleButton()
        Me.ribParentAlignmentRight = New Elegant.Ui.ToggleButton()
        Me.ribRelativeAlignmentLineBreak = New Elegant.Ui.ToggleButton()
        Me.RibbonGroupDimensions = New Elegant.Ui.RibbonGroup()
        Me.Label12 = New Elegant.Ui.Label()
        Me.Panel1 = New Elegant.Ui.Panel()
        Me.Panel2 = New Elegant.Ui.Panel()
        Me.ribFormApp.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.BackstageView1.SuspendLayout()
        Me.ribFileOpen.SuspendLayout()
        Me.panelLoading.SuspendLayout()
        Me.SuspendLayout()
        Me.ribAutoSave.Name = "ribAutoSave"
        Me.ribAutoSave.Text = "Auto save"
        Me.ribFileSave2.Name = "ribFileSave2"
        Me.ribFileSave2.Text = "Save"
        Me.ribWebBrowserList.Name = "ribWebBrowserList"
        Me.ribWebBrowserList.Text = "Browsers"
        '
        'ribFormApp
        '
        Me.ribFormApp.BackstageView = Me.BackstageView1
        Me.ribFormApp.Dock = System.Windows.Forms.DockStyle.Top
        Me.ribFormApp.Name = "ribFormApp"
        Me.ribFormApp.QuickAccessToolbarControls.AddRange(New System.Windows.Forms.Control() {Me.ribAutoSave, Me.ribFileSave2, Me.ribWebBrowserList})
        Me.ribFormApp.Size = New System.Drawing.Size(1280, 130)
        Me.ribFormApp.TabPages.AddRange(New Elegant.Ui.RibbonTabPage() {Me.accueilTab, Me.insertionTab, Me.pageTab, Me.projectTab, Me.formatTab, Me.selectTab, Me.webTab, Me.toolTab, Me.helpTab})
        '
        'accueilTab
        '
        Me.accueilTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonGroup3, Me.fontRbnGroup, Me.RibbonGroup23, Me.ribBulletGroup, Me.RibbonGroup33, Me.RibbonGroupDimensionsAuto, Me.RibbonGroupDimensions, Me.RibbonGroupParentAlignment, Me.RibbonGroupContentAlignment, Me.RibbonGroupRelativeAlignment, Me.RibbonGroupDocking, Me.RibbonGroupMargin, Me.RibbonGroupPadding, Me.RibbonGroup32})
        Me.accueilTab.Name = "accueilTab"
        Me.accueilTab.Text = "Home"
        Me.RibbonGroup3.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribHomeCut, Me.ribHomeCopy, Me.ribHomePaste, Me.Separator7, Me.ribHomeUndo, Me.ribHomeDelete, Me.ribHomeSelectAll})
        Me.RibbonGroup3.Name = "RibbonGroup3"
        Me.RibbonGroup3.Text = "Edit"
        Me.ribHomeCut.Name = "ribHomeCut"
        Me.ribHomeCut.Text = "Cut"
        Me.ribHomeCopy.Name = "ribHomeCopy"
        Me.ribHomeCopy.Text = "Copy"
        Me.ribHomePaste.Name = "ribHomePaste"
        Me.ribHomePaste.Text = "Paste"
        Me.Separator7.Name = "Separator7"
        Me.ribHomeUndo.Name = "ribHomeUndo"
        Me.ribHomeUndo.Text = "Undo"
        Me.ribHomeDelete.Name = "ribHomeDelete"
        Me.ribHomeDelete.Text = "Delete"
        Me.ribHomeSelectAll.Name = "ribHomeSelectAll"
        Me.ribHomeSelectAll.Text = "Select all"
        Me.fontRbnGroup.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribTextFontCombo, Me.ribTextFontSizeCombo, Me.ribTextColorCombo, Me.ribTextBold, Me.ribTextItalic, Me.ribTextUnderline})
        Me.fontRbnGroup.Name = "fontRbnGroup"
        Me.fontRbnGroup.Text = "Font"
        Me.ribTextFontCombo.Name = "ribTextFontCombo"
        Me.ribTextFontSizeCombo.Name = "ribTextFontSizeCombo"
        Me.ribTextColorCombo.Name = "ribTextColorCombo"
        Me.ribTextBold.Name = "ribTextBold"
        Me.ribTextBold.Text = "Bold"
        Me.ribTextItalic.Name = "ribTextItalic"
        Me.ribTextItalic.Text = "Italic"
        Me.ribTextUnderline.Name = "ribTextUnderline"
        Me.ribTextUnderline.Text = "Underline"
        Me.RibbonGroup23.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribTextAlignLeft, Me.ribTextAlignCenter, Me.ribTextAlignRight, Me.ribTextAlignJustify})
        Me.RibbonGroup23.Name = "RibbonGroup23"
        Me.RibbonGroup23.Text = "Paragraph"
        Me.ribTextAlignLeft.Name = "ribTextAlignLeft"
        Me.ribTextAlignLeft.Text = "Align left"
        Me.ribTextAlignCenter.Name = "ribTextAlignCenter"
        Me.ribTextAlignCenter.Text = "Align center"
        Me.ribTextAlignRight.Name = "ribTextAlignRight"
        Me.ribTextAlignRight.Text = "Align right"
        Me.ribTextAlignJustify.Name = "ribTextAlignJustify"
        Me.ribTextAlignJustify.Text = "Align justify"
        Me.ribBulletGroup.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribTextBullet, Me.ribTextNumbered})
        Me.ribBulletGroup.Name = "ribBulletGroup"
        Me.ribBulletGroup.Text = "Lists"
        Me.ribTextBullet.Name = "ribTextBullet"
        Me.ribTextBullet.Text = "Bullets"
        Me.ribTextNumbered.Name = "ribTextNumbered"
        Me.ribTextNumbered.Text = "Numbering"
        Me.RibbonGroup33.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribTextIndentLeft, Me.ribTextIndentRight})
        Me.RibbonGroup33.Name = "RibbonGroup33"
        Me.RibbonGroup33.Text = "Indent"
        Me.ribTextIndentLeft.Name = "ribTextIndentLeft"
        Me.ribTextIndentLeft.Text = "Decrease indent"
        Me.ribTextIndentRight.Name = "ribTextIndentRight"
        Me.ribTextIndentRight.Text = "Increase indent"
        Me.RibbonGroupDimensionsAuto.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribDimensionsFullWidth, Me.ribDimensionsAutoHeight})
        Me.RibbonGroupDimensionsAuto.Name = "RibbonGroupDimensionsAuto"
        Me.RibbonGroupDimensionsAuto.Text = "Auto size"
        Me.ribDimensionsFullWidth.Name = "ribDimensionsFullWidth"
        Me.ribDimensionsFullWidth.Text = "Full width"
        Me.ribDimensionsAutoHeight.Name = "ribDimensionsAutoHeight"
        Me.ribDimensionsAutoHeight.Text = "Auto height"
        Me.RibbonGroupDimensions.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel7})
        Me.RibbonGroupDimensions.Name = "RibbonGroupDimensions"
        Me.RibbonGroupDimensions.Text = "Dimensions"
        '
        'Panel7
        '
        Me.Panel7.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label13, Me.ribWidth, Me.Label17, Me.ribHeight})
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(130, 66)
        Me.Label13.Location = New System.Drawing.Point(0, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 22)
        Me.Label13.Text = "Width"
        Me.ribWidth.Location = New System.Drawing.Point(52, 2)
        Me.ribWidth.Name = "ribWidth"
        Me.ribWidth.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.ribWidth.Size = New System.Drawing.Size(76, 22)
        Me.Label17.Location = New System.Drawing.Point(0, 32)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(50, 22)
        Me.Label17.Text = "Height"
        Me.ribHeight.Location = New System.Drawing.Point(52, 30)
        Me.ribHeight.Name = "ribHeight"
        Me.ribHeight.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.ribHeight.Size = New System.Drawing.Size(76, 22)
        Me.RibbonGroupParentAlignment.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribParentAlignmentLabel, Me.ribParentAlignmentNone, Me.ribParentAlignmentCenter, Me.Label12, Me.ribParentAlignmentLeft, Me.ribParentAlignmentRight})
        Me.RibbonGroupParentAlignment.Name = "RibbonGroupParentAlignment"
        Me.RibbonGroupParentAlignment.Text = "Parent alignment"
        Me.ribParentAlignmentLabel.Name = "ribParentAlignmentLabel"
        Me.ribParentAlignmentLabel.Text = "Alignment in parent"
        Me.ribParentAlignmentNone.Name = "ribParentAlignmentNone"
        Me.ribParentAlignmentNone.Text = "None"
        Me.ribParentAlignmentCenter.Name = "ribParentAlignmentCenter"
        Me.ribParentAlignmentCenter.Text = "Center"
        Me.Label12.Name = "Label12"
        Me.ribParentAlignmentLeft.Name = "ribParentAlignmentLeft"
        Me.ribParentAlignmentLeft.Text = "Left"
        Me.ribParentAlignmentRight.Name = "ribParentAlignmentRight"
        Me.ribParentAlignmentRight.Text = "Right"
        Me.RibbonGroupContentAlignment.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribContentAlignmentNone, Me.ribContentAlignmentCenter, Me.Label14, Me.ribContentAlignmentLeft, Me.ribContentAlignmentRight})
        Me.RibbonGroupContentAlignment.Name = "RibbonGroupContentAlignment"
        Me.RibbonGroupContentAlignment.Text = "Content alignment"
        Me.ribContentAlignmentNone.Name = "ribContentAlignmentNone"
        Me.ribContentAlignmentNone.Text = "None"
        Me.ribContentAlignmentCenter.Name = "ribContentAlignmentCenter"
        Me.ribContentAlignmentCenter.Text = "Center"
        Me.Label14.Name = "Label14"
        Me.ribContentAlignmentLeft.Name = "ribContentAlignmentLeft"
        Me.ribContentAlignmentLeft.Text = "Left"
        Me.ribContentAlignmentRight.Name = "ribContentAlignmentRight"
        Me.ribContentAlignmentRight.Text = "Right"
        Me.RibbonGroupRelativeAlignment.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel8, Me.ribRelativeAlignmentLineBreak})
        Me.RibbonGroupRelativeAlignment.Name = "RibbonGroupRelativeAlignment"
        Me.RibbonGroupRelativeAlignment.Text = "Relative alignment"
        '
        'Panel8
        '
        Me.Panel8.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribRelativeAlignmentLeft, Me.ribRelativeAlignmentCenter, Me.ribRelativeAlignmentRight})
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(90, 70)
        Me.ribRelativeAlignmentLeft.Location = New System.Drawing.Point(0, 0)
        Me.ribRelativeAlignmentLeft.Name = "ribRelativeAlignmentLeft"
        Me.ribRelativeAlignmentLeft.Size = New System.Drawing.Size(90, 22)
        Me.ribRelativeAlignmentLeft.Text = "Left"
        Me.ribRelativeAlignmentCenter.Location = New System.Drawing.Point(0, 23)
        Me.ribRelativeAlignmentCenter.Name = "ribRelativeAlignmentCenter"
        Me.ribRelativeAlignmentCenter.Size = New System.Drawing.Size(90, 22)
        Me.ribRelativeAlignmentCenter.Text = "Center"
        Me.ribRelativeAlignmentRight.Location = New System.Drawing.Point(0, 46)
        Me.ribRelativeAlignmentRight.Name = "ribRelativeAlignmentRight"
        Me.ribRelativeAlignmentRight.Size = New System.Drawing.Size(90, 22)
        Me.ribRelativeAlignmentRight.Text = "Right"
        Me.ribRelativeAlignmentLineBreak.Name = "ribRelativeAlignmentLineBreak"
        Me.ribRelativeAlignmentLineBreak.Text = "Line break"
        Me.RibbonGroupDocking.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribRelativeAlignmentTop, Me.ribRelativeAlignmentNone, Me.ribRelativeAlignmentBottom})
        Me.RibbonGroupDocking.Name = "RibbonGroupDocking"
        Me.RibbonGroupDocking.Text = "Docking"
        Me.ribRelativeAlignmentTop.Name = "ribRelativeAlignmentTop"
        Me.ribRelativeAlignmentTop.Text = "Dock top"
        Me.ribRelativeAlignmentNone.Name = "ribRelativeAlignmentNone"
        Me.ribRelativeAlignmentNone.Text = "No docking"
        Me.ribRelativeAlignmentBottom.Name = "ribRelativeAlignmentBottom"
        Me.ribRelativeAlignmentBottom.Text = "Dock bottom"
        Me.RibbonGroupMargin.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel4})
        Me.RibbonGroupMargin.Name = "RibbonGroupMargin"
        Me.RibbonGroupMargin.Text = "Margin"
        '
        'Panel4
        '
        Me.Panel4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.ribMarginLeft, Me.Label4, Me.ribMarginRight, Me.Label5, Me.ribMarginTop, Me.Label6, Me.ribMarginBottom})
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(240, 66)
        Me.Label3.Location = New System.Drawing.Point(0, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 22)
        Me.Label3.Text = "Left"
        Me.ribMarginLeft.Location = New System.Drawing.Point(50, 2)
        Me.ribMarginLeft.Name = "ribMarginLeft"
        Me.ribMarginLeft.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribMarginLeft.Size = New System.Drawing.Size(66, 22)
        Me.Label4.Location = New System.Drawing.Point(120, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 22)
        Me.Label4.Text = "Right"
        Me.ribMarginRight.Location = New System.Drawing.Point(170, 2)
        Me.ribMarginRight.Name = "ribMarginRight"
        Me.ribMarginRight.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribMarginRight.Size = New System.Drawing.Size(66, 22)
        Me.Label5.Location = New System.Drawing.Point(0, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 22)
        Me.Label5.Text = "Top"
        Me.ribMarginTop.Location = New System.Drawing.Point(50, 30)
        Me.ribMarginTop.Name = "ribMarginTop"
        Me.ribMarginTop.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribMarginTop.Size = New System.Drawing.Size(66, 22)
        Me.Label6.Location = New System.Drawing.Point(120, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 22)
        Me.Label6.Text = "Bottom"
        Me.ribMarginBottom.Location = New System.Drawing.Point(170, 30)
        Me.ribMarginBottom.Name = "ribMarginBottom"
        Me.ribMarginBottom.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribMarginBottom.Size = New System.Drawing.Size(66, 22)
        Me.RibbonGroupPadding.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel5})
        Me.RibbonGroupPadding.Name = "RibbonGroupPadding"
        Me.RibbonGroupPadding.Text = "Padding"
        '
        'Panel5
        '
        Me.Panel5.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label8, Me.ribPaddingLeft, Me.Label9, Me.ribPaddingRight, Me.Label10, Me.ribPaddingTop, Me.Label11, Me.ribPaddingBottom})
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(240, 66)
        Me.Label8.Location = New System.Drawing.Point(0, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 22)
        Me.Label8.Text = "Left"
        Me.ribPaddingLeft.Location = New System.Drawing.Point(50, 2)
        Me.ribPaddingLeft.Name = "ribPaddingLeft"
        Me.ribPaddingLeft.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribPaddingLeft.Size = New System.Drawing.Size(66, 22)
        Me.Label9.Location = New System.Drawing.Point(120, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 22)
        Me.Label9.Text = "Right"
        Me.ribPaddingRight.Location = New System.Drawing.Point(170, 2)
        Me.ribPaddingRight.Name = "ribPaddingRight"
        Me.ribPaddingRight.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribPaddingRight.Size = New System.Drawing.Size(66, 22)
        Me.Label10.Location = New System.Drawing.Point(0, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 22)
        Me.Label10.Text = "Top"
        Me.ribPaddingTop.Location = New System.Drawing.Point(50, 30)
        Me.ribPaddingTop.Name = "ribPaddingTop"
        Me.ribPaddingTop.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribPaddingTop.Size = New System.Drawing.Size(66, 22)
        Me.Label11.Location = New System.Drawing.Point(120, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 22)
        Me.Label11.Text = "Bottom"
        Me.ribPaddingBottom.Location = New System.Drawing.Point(170, 30)
        Me.ribPaddingBottom.Name = "ribPaddingBottom"
        Me.ribPaddingBottom.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribPaddingBottom.Size = New System.Drawing.Size(66, 22)
        Me.RibbonGroup32.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribHomeLink, Me.ribTextNextLink, Me.Separator5, Me.ribTextStripEncoding, Me.PictureBox1})
        Me.RibbonGroup32.Name = "RibbonGroup32"
        Me.RibbonGroup32.Text = "Link"
        Me.ribHomeLink.Name = "ribHomeLink"
        Me.ribHomeLink.Text = "Link"
        Me.ribTextNextLink.Name = "ribTextNextLink"
        Me.ribTextNextLink.Text = "Next link"
        Me.Separator5.Name = "Separator5"
        Me.ribTextStripEncoding.Name = "ribTextStripEncoding"
        Me.ribTextStripEncoding.Text = "Reset text"
        Me.PictureBox1.Name = "PictureBox1"
        '
        'insertionTab
        '
        Me.insertionTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonGroup25, Me.RibbonGroup37, Me.RibbonGroup34})
        Me.insertionTab.Name = "insertionTab"
        Me.insertionTab.Text = "Insert"
        Me.RibbonGroup25.Controls.AddRange(New System.Windows.Forms.Control() {Me.GalleryElements})
        Me.RibbonGroup25.Name = "RibbonGroup25"
        Me.RibbonGroup25.Text = "Elements"
        Me.GalleryElements.Name = "GalleryElements"
        Me.RibbonGroup37.Controls.AddRange(New System.Windows.Forms.Control() {Me.GalleryImages, Me.GalleryFlashs, Me.DropDown6})
        Me.RibbonGroup37.Name = "RibbonGroup37"
        Me.RibbonGroup37.Text = "Images"
        Me.GalleryImages.Name = "GalleryImages"
        Me.GalleryFlashs.Name = "GalleryFlashs"
        Me.DropDown6.Name = "DropDown6"
        Me.RibbonGroup34.Controls.AddRange(New System.Windows.Forms.Control() {Me.GalleryVideos, Me.GallerySounds})
        Me.RibbonGroup34.Name = "RibbonGroup34"
        Me.RibbonGroup34.Text = "Media"
        Me.GalleryVideos.Name = "GalleryVideos"
        Me.GallerySounds.Name = "GallerySounds"
        '
        'pageTab
        '
        Me.pageTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonGroup35, Me.RibbonGroup2})
        Me.pageTab.Name = "pageTab"
        Me.pageTab.Text = "Page"
        Me.RibbonGroup35.Controls.AddRange(New System.Windows.Forms.Control() {Me.ButtonNewPage, Me.GallerySelectPage, Me.ButtonManagePage, Me.ButPageProperties, Me.ButDeviceDetection2})
        Me.RibbonGroup35.Name = "RibbonGroup35"
        Me.RibbonGroup35.Text = "Pages"
        Me.ButtonNewPage.Name = "ButtonNewPage"
        Me.ButtonNewPage.Text = "New page"
        Me.GallerySelectPage.Name = "GallerySelectPage"
        Me.ButtonManagePage.Name = "ButtonManagePage"
        Me.ButtonManagePage.Text = "Manage pages"
        Me.ButPageProperties.Name = "ButPageProperties"
        Me.ButPageProperties.Text = "Page properties"
        Me.ButDeviceDetection2.Name = "ButDeviceDetection2"
        Me.ButDeviceDetection2.Text = "Device detection"
        Me.RibbonGroup2.Controls.AddRange(New System.Windows.Forms.Control() {Me.ButDeviceDetection, Me.ButPassword, Me.Separator11, Me.ribHomeRefresh, Me.ribHomeReload})
        Me.RibbonGroup2.Name = "RibbonGroup2"
        Me.RibbonGroup2.Text = "Page"
        Me.ButDeviceDetection.Name = "ButDeviceDetection"
        Me.ButDeviceDetection.Text = "Device detection"
        Me.ButPassword.Name = "ButPassword"
        Me.ButPassword.Text = "Password"
        Me.Separator11.Name = "Separator11"
        Me.ribHomeRefresh.Name = "ribHomeRefresh"
        Me.ribHomeRefresh.Text = "Refresh objects"
        Me.ribHomeReload.Name = "ribHomeReload"
        Me.ribHomeReload.Text = "Reload page"
        '
        'projectTab
        '
        Me.projectTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribBrowserAlignGrp, Me.RibbonGroup16, Me.RibbonGroup18, Me.RibbonGroup17, Me.RibbonGroup21, Me.RibbonGroup31, Me.RibbonGroupCookies})
        Me.projectTab.Name = "projectTab"
        Me.projectTab.Text = "Project"
        Me.ribBrowserAlignGrp.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribProjectLeft, Me.ribProjectCenter, Me.ribProjectRight})
        Me.ribBrowserAlignGrp.Name = "ribBrowserAlignGrp"
        Me.ribBrowserAlignGrp.Text = "Position in browser"
        Me.ribProjectLeft.Name = "ribProjectLeft"
        Me.ribProjectLeft.Text = "Left"
        Me.ribProjectLeft.RadioGroupName = "pagepos"
        Me.ribProjectCenter.Name = "ribProjectCenter"
        Me.ribProjectCenter.Text = "Center"
        Me.ribProjectCenter.RadioGroupName = "pagepos"
        Me.ribProjectRight.Name = "ribProjectRight"
        Me.ribProjectRight.Text = "Right"
        Me.ribProjectRight.RadioGroupName = "pagepos"
        Me.RibbonGroup16.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribProjectHomepageLABEL, Me.ribProjectHomepage, Me.Separator10, Me.ribProjectIndexLABEL, Me.ribProjectIndex})
        Me.RibbonGroup16.Name = "RibbonGroup16"
        Me.RibbonGroup16.Text = "Home page"
        Me.ribProjectHomepageLABEL.Name = "ribProjectHomepageLABEL"
        Me.ribProjectHomepageLABEL.Text = "Home page"
        Me.ribProjectHomepage.Name = "ribProjectHomepage"
        Me.Separator10.Name = "Separator10"
        Me.ribProjectIndexLABEL.Name = "ribProjectIndexLABEL"
        Me.ribProjectIndexLABEL.Text = "Index file"
        Me.ribProjectIndex.Name = "ribProjectIndex"
        Me.RibbonGroup18.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribProjectFTP})
        Me.RibbonGroup18.Name = "RibbonGroup18"
        Me.RibbonGroup18.Text = "Publishing"
        Me.ribProjectFTP.Name = "ribProjectFTP"
        Me.ribProjectFTP.Text = "FTP settings"
        Me.RibbonGroup17.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribProjectAdminEnabled, Me.ribProjectAdminUserLABEL, Me.ribProjectAdminUser, Me.ribProjectAdminPasswordLABEL, Me.ribProjectAdminPassword, Me.Label7})
        Me.RibbonGroup17.Name = "RibbonGroup17"
        Me.RibbonGroup17.Text = "Administration"
        Me.ribProjectAdminEnabled.Name = "ribProjectAdminEnabled"
        Me.ribProjectAdminEnabled.Text = "Administration"
        Me.ribProjectAdminUserLABEL.Name = "ribProjectAdminUserLABEL"
        Me.ribProjectAdminUserLABEL.Text = "User"
        Me.ribProjectAdminUser.Name = "ribProjectAdminUser"
        Me.ribProjectAdminPasswordLABEL.Name = "ribProjectAdminPasswordLABEL"
        Me.ribProjectAdminPasswordLABEL.Text = "Password"
        Me.ribProjectAdminPassword.Name = "ribProjectAdminPassword"
        Me.Label7.Name = "Label7"
        Me.RibbonGroup21.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribProjectBackupCreator})
        Me.RibbonGroup21.Name = "RibbonGroup21"
        Me.RibbonGroup21.Text = "Backup"
        Me.ribProjectBackupCreator.Name = "ribProjectBackupCreator"
        Me.ribProjectBackupCreator.Text = "Backup"
        Me.RibbonGroup31.Controls.AddRange(New System.Windows.Forms.Control() {Me.GalleryPalette, Me.ButModifyPaletteColors, Me.ButManagePalette})
        Me.RibbonGroup31.Name = "RibbonGroup31"
        Me.RibbonGroup31.Text = "Palette"
        Me.GalleryPalette.Name = "GalleryPalette"
        Me.ButModifyPaletteColors.Name = "ButModifyPaletteColors"
        Me.ButModifyPaletteColors.Text = "Edit colours"
        Me.ButManagePalette.Name = "ButManagePalette"
        Me.ButManagePalette.Text = "Palettes"
        Me.RibbonGroupCookies.Controls.AddRange(New System.Windows.Forms.Control() {Me.ButCookiesBanner})
        Me.RibbonGroupCookies.Name = "RibbonGroupCookies"
        Me.RibbonGroupCookies.Text = "Cookies"
        Me.ButCookiesBanner.Name = "ButCookiesBanner"
        Me.ButCookiesBanner.Text = "Cookie banner"
        '
        'formatTab
        '
        Me.formatTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonGroup12, Me.RibbonGroup14, Me.RibbonGroup13, Me.RibbonGroup9, Me.RibbonGroup11})
        Me.formatTab.Name = "formatTab"
        Me.formatTab.Text = "Format"
        Me.RibbonGroup12.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribSelectCenterHorz, Me.ribSelectCenterVert})
        Me.RibbonGroup12.Name = "RibbonGroup12"
        Me.RibbonGroup12.Text = "Center"
        Me.ribSelectCenterHorz.Name = "ribSelectCenterHorz"
        Me.ribSelectCenterHorz.Text = "Center horz"
        Me.ribSelectCenterVert.Name = "ribSelectCenterVert"
        Me.ribSelectCenterVert.Text = "Center vert"
        Me.RibbonGroup14.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribSelectAlignTop, Me.ribSelectAlignMiddle, Me.ribSelectAlignBottom, Me.Separator2, Me.ribSelectAlignLeft, Me.ribSelectAlignCenter, Me.ribSelectAlignRight})
        Me.RibbonGroup14.Name = "RibbonGroup14"
        Me.RibbonGroup14.Text = "Align"
        Me.ribSelectAlignTop.Name = "ribSelectAlignTop"
        Me.ribSelectAlignTop.Text = "Align top"
        Me.ribSelectAlignMiddle.Name = "ribSelectAlignMiddle"
        Me.ribSelectAlignMiddle.Text = "Align middle"
        Me.ribSelectAlignBottom.Name = "ribSelectAlignBottom"
        Me.ribSelectAlignBottom.Text = "Align bottom"
        Me.Separator2.Name = "Separator2"
        Me.ribSelectAlignLeft.Name = "ribSelectAlignLeft"
        Me.ribSelectAlignLeft.Text = "Align left"
        Me.ribSelectAlignCenter.Name = "ribSelectAlignCenter"
        Me.ribSelectAlignCenter.Text = "Align center"
        Me.ribSelectAlignRight.Name = "ribSelectAlignRight"
        Me.ribSelectAlignRight.Text = "Align right"
        Me.RibbonGroup13.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribSelectSameWidth, Me.ribSelectSameHeight, Me.ribSelectSameSizeBoth})
        Me.RibbonGroup13.Name = "RibbonGroup13"
        Me.RibbonGroup13.Text = "Same size"
        Me.ribSelectSameWidth.Name = "ribSelectSameWidth"
        Me.ribSelectSameWidth.Text = "Same width"
        Me.ribSelectSameHeight.Name = "ribSelectSameHeight"
        Me.ribSelectSameHeight.Text = "Same height"
        Me.ribSelectSameSizeBoth.Name = "ribSelectSameSizeBoth"
        Me.ribSelectSameSizeBoth.Text = "Same size both"
        Me.RibbonGroup9.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribSelectEnlargeTop, Me.ribSelectEnlargeBottom, Me.Separator1, Me.ribSelectEnlargeLeft, Me.ribSelectEnlargeRight})
        Me.RibbonGroup9.Name = "RibbonGroup9"
        Me.RibbonGroup9.Text = "Enlarge"
        Me.ribSelectEnlargeTop.Name = "ribSelectEnlargeTop"
        Me.ribSelectEnlargeTop.Text = "Enlarge top"
        Me.ribSelectEnlargeBottom.Name = "ribSelectEnlargeBottom"
        Me.ribSelectEnlargeBottom.Text = "Enlarge bottom"
        Me.Separator1.Name = "Separator1"
        Me.ribSelectEnlargeLeft.Name = "ribSelectEnlargeLeft"
        Me.ribSelectEnlargeLeft.Text = "Enlarge left"
        Me.ribSelectEnlargeRight.Name = "ribSelectEnlargeRight"
        Me.ribSelectEnlargeRight.Text = "Enlarge right"
        Me.RibbonGroup11.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribSelectSpaceHorz, Me.ribSelectSpaceVert})
        Me.RibbonGroup11.Name = "RibbonGroup11"
        Me.RibbonGroup11.Text = "Spacing"
        Me.ribSelectSpaceHorz.Name = "ribSelectSpaceHorz"
        Me.ribSelectSpaceHorz.Text = "Space horz"
        Me.ribSelectSpaceVert.Name = "ribSelectSpaceVert"
        Me.ribSelectSpaceVert.Text = "Space vert"
        '
        'selectTab
        '
        Me.selectTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonGroup15, Me.RibbonGroup7, Me.RibbonGroup8, Me.RibGroupes})
        Me.selectTab.Name = "selectTab"
        Me.selectTab.Text = "Selection"
        Me.RibbonGroup15.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribSelectionCut, Me.ribSelectionCopy, Me.ribSelectDelete, Me.Separator8, Me.ribSelectLink, Me.ribSelectFollowLink, Me.Separator9, Me.ribSelectRefresh})
        Me.RibbonGroup15.Name = "RibbonGroup15"
        Me.RibbonGroup15.Text = "Selection"
        Me.ribSelectionCut.Name = "ribSelectionCut"
        Me.ribSelectionCut.Text = "ion cut"
        Me.ribSelectionCopy.Name = "ribSelectionCopy"
        Me.ribSelectionCopy.Text = "ion copy"
        Me.ribSelectDelete.Name = "ribSelectDelete"
        Me.ribSelectDelete.Text = "Delete"
        Me.Separator8.Name = "Separator8"
        Me.ribSelectLink.Name = "ribSelectLink"
        Me.ribSelectLink.Text = "Link"
        Me.ribSelectFollowLink.Name = "ribSelectFollowLink"
        Me.ribSelectFollowLink.Text = "Follow link"
        Me.Separator9.Name = "Separator9"
        Me.ribSelectRefresh.Name = "ribSelectRefresh"
        Me.ribSelectRefresh.Text = "Refresh"
        Me.RibbonGroup7.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribSelectionNestingModeActive, Me.ribSelectAddToParent})
        Me.RibbonGroup7.Name = "RibbonGroup7"
        Me.RibbonGroup7.Text = "Containers"
        Me.ribSelectionNestingModeActive.Name = "ribSelectionNestingModeActive"
        Me.ribSelectionNestingModeActive.Text = "Nesting mode"
        Me.ribSelectAddToParent.Name = "ribSelectAddToParent"
        Me.ribSelectAddToParent.Text = "Move to container"
        Me.RibbonGroup8.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribSelectBringToFront, Me.ribSelectSendToBack})
        Me.RibbonGroup8.Name = "RibbonGroup8"
        Me.RibbonGroup8.Text = "Order"
        Me.ribSelectBringToFront.Name = "ribSelectBringToFront"
        Me.ribSelectBringToFront.Text = "Bring to front"
        Me.ribSelectSendToBack.Name = "ribSelectSendToBack"
        Me.ribSelectSendToBack.Text = "Send to back"
        Me.RibGroupes.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribSelectAddToGroup, Me.ribSelectRemoveFromGroup})
        Me.RibGroupes.Name = "RibGroupes"
        Me.RibGroupes.Text = "Groups"
        Me.ribSelectAddToGroup.Name = "ribSelectAddToGroup"
        Me.ribSelectAddToGroup.Text = "Add to group"
        Me.ribSelectRemoveFromGroup.Name = "ribSelectRemoveFromGroup"
        Me.ribSelectRemoveFromGroup.Text = "Remove from group"
        '
        'webTab
        '
        Me.webTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.browserGrp, Me.RibbonGroup24, Me.RibbonGroup4, Me.RibbonGroup5, Me.RibbonGroup1})
        Me.webTab.Name = "webTab"
        Me.webTab.Text = "Web"
        Me.browserGrp.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribWebAddBrowser, Me.ribWebEditBrowser, Me.ribWebRemoveBrowser})
        Me.browserGrp.Name = "browserGrp"
        Me.browserGrp.Text = "Browsers"
        Me.ribWebAddBrowser.Name = "ribWebAddBrowser"
        Me.ribWebAddBrowser.Text = "Add browser"
        Me.ribWebEditBrowser.Name = "ribWebEditBrowser"
        Me.ribWebEditBrowser.Text = "Edit browser"
        Me.ribWebRemoveBrowser.Name = "ribWebRemoveBrowser"
        Me.ribWebRemoveBrowser.Text = "Remove browser"
        Me.RibbonGroup24.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribHomeCustomCode, Me.ribHomePageWeight, Me.ribWebMinify})
        Me.RibbonGroup24.Name = "RibbonGroup24"
        Me.RibbonGroup24.Text = "Tools"
        Me.ribHomeCustomCode.Name = "ribHomeCustomCode"
        Me.ribHomeCustomCode.Text = "Custom code"
        Me.ribHomePageWeight.Name = "ribHomePageWeight"
        Me.ribHomePageWeight.Text = "Page weight"
        Me.ribWebMinify.Name = "ribWebMinify"
        Me.ribWebMinify.Text = "Minify"
        Me.RibbonGroup4.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribWebMetatags, Me.ribWebHeaders, Me.ribWebGoogleAnalytics, Me.ribWebSitemap})
        Me.RibbonGroup4.Name = "RibbonGroup4"
        Me.RibbonGroup4.Text = "Referencing"
        Me.ribWebMetatags.Name = "ribWebMetatags"
        Me.ribWebMetatags.Text = "Meta tags"
        Me.ribWebHeaders.Name = "ribWebHeaders"
        Me.ribWebHeaders.Text = "Headings"
        Me.ribWebGoogleAnalytics.Name = "ribWebGoogleAnalytics"
        Me.ribWebGoogleAnalytics.Text = "Google Analytics"
        Me.ribWebSitemap.Name = "ribWebSitemap"
        Me.ribWebSitemap.Text = "Sitemap"
        Me.RibbonGroup5.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribWebOptimize, Me.ribWebRebuild, Me.ribWebUpload})
        Me.RibbonGroup5.Name = "RibbonGroup5"
        Me.RibbonGroup5.Text = "Site"
        Me.ribWebOptimize.Name = "ribWebOptimize"
        Me.ribWebOptimize.Text = "Unused files"
        Me.ribWebRebuild.Name = "ribWebRebuild"
        Me.ribWebRebuild.Text = "Rebuild site"
        Me.ribWebUpload.Name = "ribWebUpload"
        Me.ribWebUpload.Text = "Publish"
        Me.RibbonGroup1.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribMCRegenerate})
        Me.RibbonGroup1.Name = "RibbonGroup1"
        Me.RibbonGroup1.Text = "Mobile site"
        Me.ribMCRegenerate.Name = "ribMCRegenerate"
        Me.ribMCRegenerate.Text = "Regenerate"
        '
        'toolTab
        '
        Me.toolTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonGroup20, Me.RibbonGroup27, Me.ribGridPanel})
        Me.toolTab.Name = "toolTab"
        Me.toolTab.Text = "Tools"
        Me.RibbonGroup20.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribToolsSiteManager, Me.ribToolsWebService, Me.ribToolsFlashConverter})
        Me.RibbonGroup20.Name = "RibbonGroup20"
        Me.RibbonGroup20.Text = "Tools"
        Me.ribToolsSiteManager.Name = "ribToolsSiteManager"
        Me.ribToolsSiteManager.Text = "FTP Site Manager"
        Me.ribToolsWebService.Name = "ribToolsWebService"
        Me.ribToolsWebService.Text = "Web services"
        Me.ribToolsFlashConverter.Name = "ribToolsFlashConverter"
        Me.ribToolsFlashConverter.Text = "Flash converter"
        Me.RibbonGroup27.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribToolsToggleNavbar, Me.ribHomeResetToolbars})
        Me.RibbonGroup27.Name = "RibbonGroup27"
        Me.RibbonGroup27.Text = "Display"
        Me.ribToolsToggleNavbar.Name = "ribToolsToggleNavbar"
        Me.ribToolsToggleNavbar.Text = "Object bar"
        Me.ribToolsToggleNavbar.Pressed = True
        Me.ribHomeResetToolbars.Name = "ribHomeResetToolbars"
        Me.ribHomeResetToolbars.Text = "Reset panels"
        Me.ribGridPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.ribHomeGridVisible, Me.ribHomeGridActive, Me.ribHomeGridColor, Me.Panel2})
        Me.ribGridPanel.Name = "ribGridPanel"
        Me.ribGridPanel.Text = "Grid"
        Me.ribHomeGridVisible.Name = "ribHomeGridVisible"
        Me.ribHomeGridVisible.Text = "Show grid"
        Me.ribHomeGridActive.Name = "ribHomeGridActive"
        Me.ribHomeGridActive.Text = "Snap to grid"
        Me.ribHomeGridColor.Name = "ribHomeGridColor"
        '
        'Panel2
        '
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.ribHomeGridWidth, Me.Label2, Me.ribHomeGridHeight})
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(150, 66)
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 22)
        Me.Label1.Text = "Width"
        Me.ribHomeGridWidth.Location = New System.Drawing.Point(52, 2)
        Me.ribHomeGridWidth.Name = "ribHomeGridWidth"
        Me.ribHomeGridWidth.Size = New System.Drawing.Size(60, 22)
        Me.Label2.Location = New System.Drawing.Point(0, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 22)
        Me.Label2.Text = "Height"
        Me.ribHomeGridHeight.Location = New System.Drawing.Point(52, 30)
        Me.ribHomeGridHeight.Name = "ribHomeGridHeight"
        Me.ribHomeGridHeight.Size = New System.Drawing.Size(60, 22)
        '
        'helpTab
        '
        Me.helpTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.RibbonGroup29, Me.RibbonGroup28})
        Me.helpTab.Name = "helpTab"
        Me.helpTab.Text = "Help"
        Me.RibbonGroup29.Controls.AddRange(New System.Windows.Forms.Control() {Me.updatesRbnBtn, Me.tipsRbnBtn, Me.Separator12, Me.helpcenterRbnBtn})
        Me.RibbonGroup29.Name = "RibbonGroup29"
        Me.RibbonGroup29.Text = "Help"
        Me.updatesRbnBtn.Name = "updatesRbnBtn"
        Me.updatesRbnBtn.Text = "Updates"
        Me.tipsRbnBtn.Name = "tipsRbnBtn"
        Me.tipsRbnBtn.Text = "Tips"
        Me.Separator12.Name = "Separator12"
        Me.helpcenterRbnBtn.Name = "helpcenterRbnBtn"
        Me.helpcenterRbnBtn.Text = "Help centre"
        Me.RibbonGroup28.Controls.AddRange(New System.Windows.Forms.Control() {Me.aboutRbnBtn})
        Me.RibbonGroup28.Name = "RibbonGroup28"
        Me.RibbonGroup28.Text = "About"
        Me.aboutRbnBtn.Name = "aboutRbnBtn"
        Me.aboutRbnBtn.Text = "About"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Items.AddRange(New System.Windows.Forms.Control() {Me.ribSelectAddToNewGroup})
        Me.ribSelectAddToGroup.Popup = Me.PopupMenu1
        Me.ribSelectAddToNewGroup.Name = "ribSelectAddToNewGroup"
        Me.ribSelectAddToNewGroup.Text = "New group"
        '
        'PopupMenu6
        '
        Me.PopupMenu6.Items.AddRange(New System.Windows.Forms.Control() {Me.ribSelectAddToNewPanel})
        Me.ribSelectAddToParent.Popup = Me.PopupMenu6
        Me.ribSelectAddToNewPanel.Name = "ribSelectAddToNewPanel"
        Me.ribSelectAddToNewPanel.Text = "New panel"
        '
        'PopupMenu10
        '
        Me.PopupMenu10.Items.AddRange(New System.Windows.Forms.Control() {Me.Button25, Me.Button26, Me.Button27, Me.Button28})
        Me.DropDown6.Popup = Me.PopupMenu10
        Me.Button25.Name = "Button25"
        Me.Button26.Name = "Button26"
        Me.Button27.Name = "Button27"
        Me.Button28.Name = "Button28"
        '
        'PopupMenu5
        '
        Me.ribWebBrowserList.Popup = Me.PopupMenu5
        Me.ribTextFontSizeCombo.Items.AddRange(New Object() {"6", "8", "9", "10", "11", "12", "13", "14", "16", "18", "20", "22", "24", "28", "32", "36", "40", "48", "56", "64", "72"})
        Me.ribTextColorCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ribHomeGridColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ribProjectAdminPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PictureBox1.Image = New System.Drawing.Bitmap(16, 16)
        Me.PictureBox1.Visible = False
        Me.RibbonGroup1.Visible = False
        Me.RibbonGroup7.Visible = False
        Me.RibbonGroupDimensions.Visible = False
        Me.RibbonGroupDimensionsAuto.Visible = False
        Me.RibbonGroupDocking.Visible = False
        Me.RibbonGroupMargin.Visible = False
        Me.RibbonGroupPadding.Visible = False
        Me.RibbonGroupParentAlignment.Visible = False
        Me.RibbonGroupRelativeAlignment.Visible = False
        Me.GallerySelectPage.CommandName = "PageList"
        Me.ribHomeUndo.CommandName = "Undo"
        Me.ribFileSave2.CommandName = "Save"
        Me.ribAutoSave.CommandName = "AutoSave"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ribNavBarObjets)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(180, 640)
        '
        'ribNavBarObjets
        '
        Me.ribNavBarObjets.CaptionVisible = False
        Me.ribNavBarObjets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ribNavBarObjets.Groups.AddRange(New Elegant.Ui.NavigationBarGroup() {Me.NavigationBarGroupCommon, Me.NavigationBarGroupLayout, Me.NavigationBarGroupMultimedia, Me.NavigationBarGroupData, Me.NavigationBarGroupSocial, Me.NavigationBarGroupDeprecated})
        Me.ribNavBarObjets.Name = "ribNavBarObjets"
        '
        'NavigationBarGroupCommon
        '
        Me.NavigationBarGroupCommon.ContentControl = Me.NavigationBarGroupItemsContainerCommon
        Me.NavigationBarGroupCommon.Name = "NavigationBarGroupCommon"
        Me.NavigationBarGroupCommon.Title = "Common"
        '
        'NavigationBarGroupItemsContainerCommon
        '
        Me.NavigationBarGroupItemsContainerCommon.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjPage, Me.ribObjText, Me.ribObjImage, Me.ribObjButton, Me.ribObjMenu, Me.ribObjLabel, Me.ribObjNavBar})
        Me.NavigationBarGroupItemsContainerCommon.Name = "NavigationBarGroupItemsContainerCommon"
        Me.ribObjPage.Name = "ribObjPage"
        Me.ribObjPage.Text = "Page"
        Me.ribObjText.Name = "ribObjText"
        Me.ribObjText.Text = "Text"
        Me.ribObjImage.Name = "ribObjImage"
        Me.ribObjImage.Text = "Image"
        Me.ribObjButton.Name = "ribObjButton"
        Me.ribObjButton.Text = "Button"
        Me.ribObjMenu.Name = "ribObjMenu"
        Me.ribObjMenu.Text = "Menu"
        Me.ribObjLabel.Name = "ribObjLabel"
        Me.ribObjLabel.Text = "Label"
        Me.ribObjNavBar.Name = "ribObjNavBar"
        Me.ribObjNavBar.Text = "Navigation bar"
        '
        'NavigationBarGroupLayout
        '
        Me.NavigationBarGroupLayout.ContentControl = Me.NavigationBarGroupItemsContainerLayout
        Me.NavigationBarGroupLayout.Name = "NavigationBarGroupLayout"
        Me.NavigationBarGroupLayout.Title = "Layout"
        '
        'NavigationBarGroupItemsContainerLayout
        '
        Me.NavigationBarGroupItemsContainerLayout.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjPanel, Me.ribObjBox, Me.ribObjLine, Me.ribObjIFrame, Me.ribObjAccordion, Me.ribObjTabCtl, Me.ribObjPopup, Me.ribObjListView, Me.ribObjHeader, Me.ribObjFooter})
        Me.NavigationBarGroupItemsContainerLayout.Name = "NavigationBarGroupItemsContainerLayout"
        Me.ribObjPanel.Name = "ribObjPanel"
        Me.ribObjPanel.Text = "Panel"
        Me.ribObjBox.Name = "ribObjBox"
        Me.ribObjBox.Text = "Box"
        Me.ribObjLine.Name = "ribObjLine"
        Me.ribObjLine.Text = "Line"
        Me.ribObjIFrame.Name = "ribObjIFrame"
        Me.ribObjIFrame.Text = "IFrame"
        Me.ribObjAccordion.Name = "ribObjAccordion"
        Me.ribObjAccordion.Text = "Accordion"
        Me.ribObjTabCtl.Name = "ribObjTabCtl"
        Me.ribObjTabCtl.Text = "Tabs"
        Me.ribObjPopup.Name = "ribObjPopup"
        Me.ribObjPopup.Text = "Popup"
        Me.ribObjListView.Name = "ribObjListView"
        Me.ribObjListView.Text = "List view"
        Me.ribObjHeader.Name = "ribObjHeader"
        Me.ribObjHeader.Text = "Header"
        Me.ribObjFooter.Name = "ribObjFooter"
        Me.ribObjFooter.Text = "Footer"
        '
        'NavigationBarGroupMultimedia
        '
        Me.NavigationBarGroupMultimedia.ContentControl = Me.NavigationBarGroupItemsContainerMultimedia
        Me.NavigationBarGroupMultimedia.Name = "NavigationBarGroupMultimedia"
        Me.NavigationBarGroupMultimedia.Title = "Multimedia"
        '
        'NavigationBarGroupItemsContainerMultimedia
        '
        Me.NavigationBarGroupItemsContainerMultimedia.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjGallery, Me.ribObjDiaporama, Me.ribObjVideo, Me.ribObjSound, Me.ribObjGoogleMap, Me.ribObjYoutube})
        Me.NavigationBarGroupItemsContainerMultimedia.Name = "NavigationBarGroupItemsContainerMultimedia"
        Me.ribObjGallery.Name = "ribObjGallery"
        Me.ribObjGallery.Text = "Gallery"
        Me.ribObjDiaporama.Name = "ribObjDiaporama"
        Me.ribObjDiaporama.Text = "Slideshow"
        Me.ribObjVideo.Name = "ribObjVideo"
        Me.ribObjVideo.Text = "Video"
        Me.ribObjSound.Name = "ribObjSound"
        Me.ribObjSound.Text = "Sound"
        Me.ribObjGoogleMap.Name = "ribObjGoogleMap"
        Me.ribObjGoogleMap.Text = "Google Map"
        Me.ribObjYoutube.Name = "ribObjYoutube"
        Me.ribObjYoutube.Text = "Youtube"
        '
        'NavigationBarGroupData
        '
        Me.NavigationBarGroupData.ContentControl = Me.NavigationBarGroupItemsContainerData
        Me.NavigationBarGroupData.Name = "NavigationBarGroupData"
        Me.NavigationBarGroupData.Title = "Data"
        '
        'NavigationBarGroupItemsContainerData
        '
        Me.NavigationBarGroupItemsContainerData.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjPaypal, Me.ribObjWeb, Me.ribObjGoogleTranslate, Me.ribObjForm, Me.ribObjCloudElement})
        Me.NavigationBarGroupItemsContainerData.Name = "NavigationBarGroupItemsContainerData"
        Me.ribObjPaypal.Name = "ribObjPaypal"
        Me.ribObjPaypal.Text = "PayPal"
        Me.ribObjWeb.Name = "ribObjWeb"
        Me.ribObjWeb.Text = "Web object"
        Me.ribObjGoogleTranslate.Name = "ribObjGoogleTranslate"
        Me.ribObjGoogleTranslate.Text = "Google Translate"
        Me.ribObjForm.Name = "ribObjForm"
        Me.ribObjForm.Text = "Form"
        Me.ribObjCloudElement.Name = "ribObjCloudElement"
        Me.ribObjCloudElement.Text = "Cloud element"
        '
        'NavigationBarGroupSocial
        '
        Me.NavigationBarGroupSocial.ContentControl = Me.NavigationBarGroupItemsContainerSocial
        Me.NavigationBarGroupSocial.Name = "NavigationBarGroupSocial"
        Me.NavigationBarGroupSocial.Title = "Social"
        '
        'NavigationBarGroupItemsContainerSocial
        '
        Me.NavigationBarGroupItemsContainerSocial.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjBlog, Me.ribObjMessage, Me.ribObjFacebook, Me.ribObjTwitter})
        Me.NavigationBarGroupItemsContainerSocial.Name = "NavigationBarGroupItemsContainerSocial"
        Me.ribObjBlog.Name = "ribObjBlog"
        Me.ribObjBlog.Text = "Blog"
        Me.ribObjMessage.Name = "ribObjMessage"
        Me.ribObjMessage.Text = "Message"
        Me.ribObjFacebook.Name = "ribObjFacebook"
        Me.ribObjFacebook.Text = "Facebook"
        Me.ribObjTwitter.Name = "ribObjTwitter"
        Me.ribObjTwitter.Text = "Twitter"
        '
        'NavigationBarGroupDeprecated
        '
        Me.NavigationBarGroupDeprecated.ContentControl = Me.NavigationBarGroupItemsContainerDeprecated
        Me.NavigationBarGroupDeprecated.Name = "NavigationBarGroupDeprecated"
        Me.NavigationBarGroupDeprecated.Title = "Deprecated"
        '
        'NavigationBarGroupItemsContainerDeprecated
        '
        Me.NavigationBarGroupItemsContainerDeprecated.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjButtonOld, Me.ribObjBlogDeprecated, Me.ribObjCalendarDeprecated, Me.ribObjFormDeprecated, Me.ribObjFormFieldDeprecated, Me.ribObjGalleryDeprecated, Me.ribObjMenuDeprecated})
        Me.NavigationBarGroupItemsContainerDeprecated.Name = "NavigationBarGroupItemsContainerDeprecated"
        Me.ribObjButtonOld.Name = "ribObjButtonOld"
        Me.ribObjButtonOld.Text = "Button (old)"
        Me.ribObjBlogDeprecated.Name = "ribObjBlogDeprecated"
        Me.ribObjBlogDeprecated.Text = "Blog (old)"
        Me.ribObjCalendarDeprecated.Name = "ribObjCalendarDeprecated"
        Me.ribObjCalendarDeprecated.Text = "Calendar"
        Me.ribObjFormDeprecated.Name = "ribObjFormDeprecated"
        Me.ribObjFormDeprecated.Text = "Form (old)"
        Me.ribObjFormFieldDeprecated.Name = "ribObjFormFieldDeprecated"
        Me.ribObjFormFieldDeprecated.Text = "Form field"
        Me.ribObjGalleryDeprecated.Name = "ribObjGalleryDeprecated"
        Me.ribObjGalleryDeprecated.Text = "Gallery (old)"
        Me.ribObjMenuDeprecated.Name = "ribObjMenuDeprecated"
        Me.ribObjMenuDeprecated.Text = "Menu system"
        '
        'BackstageView1
        '
        Me.BackstageView1.CurrentPage = Me.ribFileOpen
        Me.BackstageView1.Items.AddRange(New System.Windows.Forms.Control() {Me.ribFileOpen, Me.ribFileNewProject2, Me.ribFileClose2, Me.BackstageViewSeparator4, Me.ribFileNewPage2, Me.BackstageViewSeparator3, Me.ribFileSaveAs2, Me.BackstageViewSeparator1, Me.ribFilePrint2, Me.BackstageViewSeparator2, Me.ribFileExit2})
        Me.BackstageView1.Name = "BackstageView1"
        Me.BackstageView1.NavigationBarMaximumWidth = 200
        Me.BackstageViewSeparator4.Name = "BackstageViewSeparator4"
        Me.BackstageViewSeparator3.Name = "BackstageViewSeparator3"
        Me.BackstageViewSeparator1.Name = "BackstageViewSeparator1"
        Me.BackstageViewSeparator2.Name = "BackstageViewSeparator2"
        '
        'ribFileOpen
        '
        Me.ribFileOpen.Controls.Add(Me.ribTabControlOpen)
        Me.ribFileOpen.Controls.Add(Me.Panel1)
        Me.ribFileOpen.Name = "ribFileOpen"
        Me.ribFileOpen.Text = "Open"
        Me.ribFileNewProject2.Name = "ribFileNewProject2"
        Me.ribFileNewProject2.Text = "New project"
        Me.ribFileClose2.Name = "ribFileClose2"
        Me.ribFileClose2.Text = "Close"
        Me.ribFileNewPage2.Name = "ribFileNewPage2"
        Me.ribFileNewPage2.Text = "New page"
        Me.ribFileSaveAs2.Name = "ribFileSaveAs2"
        Me.ribFileSaveAs2.Text = "Save as"
        Me.ribFilePrint2.Name = "ribFilePrint2"
        Me.ribFilePrint2.Text = "Print"
        Me.ribFileExit2.Name = "ribFileExit2"
        Me.ribFileExit2.Text = "Exit"
        '
        'ribTabControlOpen
        '
        Me.ribTabControlOpen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ribTabControlOpen.Name = "ribTabControlOpen"
        Me.ribTabControlOpen.TabPages.AddRange(New Elegant.Ui.TabPage() {Me.ribTabPageRecent, Me.ribTabPageBrowse, Me.ribTabPageProject})
        Me.ribTabPageRecent.Controls.Add(Me.ListViewRecent)
        Me.ribTabPageRecent.Name = "ribTabPageRecent"
        Me.ribTabPageRecent.Text = "Recent"
        Me.ribTabPageBrowse.Controls.Add(Me.SplitContainer1)
        Me.ribTabPageBrowse.Name = "ribTabPageBrowse"
        Me.ribTabPageBrowse.Text = "Browse"
        Me.ribTabPageProject.Controls.Add(Me.ribFileNewProject)
        Me.ribTabPageProject.Name = "ribTabPageProject"
        Me.ribTabPageProject.Text = "New"
        '
        'ListViewRecent
        '
        Me.ListViewRecent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewRecent.HideSelection = False
        Me.ListViewRecent.LargeImageList = Me.ImageListRecent
        Me.ListViewRecent.MultiSelect = False
        Me.ListViewRecent.Name = "ListViewRecent"
        Me.ImageListRecent.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListRecent.ImageSize = New System.Drawing.Size(128, 128)
        '
        'ListView1
        '
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.HideSelection = False
        Me.ListView1.LargeImageList = Me.ImageListBrowse
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ImageListBrowse.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListBrowse.ImageSize = New System.Drawing.Size(128, 128)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.UcExplorerBrowser1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ListView1)
        Me.SplitContainer1.SplitterDistance = 300
        Me.UcExplorerBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcExplorerBrowser1.Name = "UcExplorerBrowser1"
        '
        'ribFileNewProject
        '
        Me.ribFileNewProject.Location = New System.Drawing.Point(20, 20)
        Me.ribFileNewProject.Size = New System.Drawing.Size(160, 40)
        Me.ribFileNewProject.Name = "ribFileNewProject"
        Me.ribFileNewProject.Text = "New project"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ribButRefresh)
        Me.Panel1.Controls.Add(Me.ribButOpenOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(120, 400)
        Me.ribButOpenOK.Location = New System.Drawing.Point(10, 10)
        Me.ribButOpenOK.Size = New System.Drawing.Size(100, 30)
        Me.ribButOpenOK.Name = "ribButOpenOK"
        Me.ribButOpenOK.Text = "Open"
        Me.ribButRefresh.Location = New System.Drawing.Point(10, 50)
        Me.ribButRefresh.Size = New System.Drawing.Size(100, 30)
        Me.ribButRefresh.Name = "ribButRefresh"
        Me.ribButRefresh.Text = "Refresh"
        '
        'ImageList1
        '
        Me.ImageList1.Images.AddRange(New System.Drawing.Image() {New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16)})
        '
        'ImageListToolbar
        '
        Me.ImageListToolbar.Images.AddRange(New System.Drawing.Image() {New System.Drawing.Bitmap(16, 16)})
        '
        'ImageListBrowsers
        '
        Me.ImageListBrowsers.Images.AddRange(New System.Drawing.Image() {New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16)})
        '
        'StatusBar
        '
        Me.StatusBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBar.BackColor = System.Drawing.SystemColors.Control
        Me.StatusBar.Name = "StatusBar"
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1280, 30)
        Me.Panel6.Visible = False
        '
        'panelLoading
        '
        Me.panelLoading.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panelLoading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelLoading.Controls.Add(Me.LoadingLabel)
        Me.panelLoading.Controls.Add(Me.LoadingProgress)
        Me.panelLoading.Location = New System.Drawing.Point(490, 360)
        Me.panelLoading.Name = "panelLoading"
        Me.panelLoading.Size = New System.Drawing.Size(300, 80)
        Me.panelLoading.Visible = False
        Me.LoadingLabel.Location = New System.Drawing.Point(10, 10)
        Me.LoadingLabel.Name = "LoadingLabel"
        Me.LoadingLabel.Size = New System.Drawing.Size(280, 20)
        Me.LoadingLabel.Text = "Loading..."
        Me.LoadingProgress.Location = New System.Drawing.Point(10, 40)
        Me.LoadingProgress.Name = "LoadingProgress"
        Me.LoadingProgress.Size = New System.Drawing.Size(280, 22)
        '
        'timerAutosave
        '
        Me.timerAutosave.Interval = 300000
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'formFrameSkinner
        '
        Me.formFrameSkinner.Form = Me
        '
        'FormApp
        '
        Me.AllowDrop = True
        Me.ClientSize = New System.Drawing.Size(1280, 800)
        Me.Controls.Add(Me.panelLoading)
        Me.Controls.Add(Me.BackstageView1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.ribFormApp)
        Me.IsMdiContainer = True
        Me.Name = "FormApp"
        Me.Text = "XXXXX"
        Me.panelLoading.ResumeLayout(False)
        Me.ribFileOpen.ResumeLayout(False)
        Me.BackstageView1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ribFormApp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
