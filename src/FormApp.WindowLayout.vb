' Builds and lays out the main application window. The constructor sets the thread culture,
' creates thumbnail folders, and calls InitializeComponent. It then creates the app utility and
' the preferences, the docking manager, and restores the saved bounds through SetFormDimensions,
' which moves the window back onto a monitor if needed. Next it fills the ribbon's font,
' text-color and grid-color lists from the installed fonts and the preferences, and chooses skins
' and navigation-bar behaviour from the mobile flag and an app switch. ColorButtonClick sends a
' chosen color to the single selected object, and SaveMenuLayout prepares a per-executable folder
' under application data.
Imports System.Windows.Forms
Imports LMWebCreatorKernelRes11
Imports LMWebCreatorCommon.Forms
Imports VB = Microsoft.VisualBasic
Imports Crownwood.Magic.Docking
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.InteropServices
Imports System.Threading
Imports LMWebCreatorCommon
Imports LMHypKernelWrp11
Imports LMHypAppWRP11
Imports System.Text

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form
    Implements IFormWithLoading


#Region "'************************ BI *************************************"


#End Region

#Region "************************ PRIVATE ***********************************"
    '**************************************************************************
    Friend m_ribObjMouseDown As Boolean = False
    ''' <summary>
    ''' Starts at -1, a value no list index can take, so any first real index compares as different
    ''' from it.
    ''' </summary>
    Private m_oldTextColorSel As Integer = -1

    '**************************************************************************


#End Region

#Region "************************ PROTECTED *********************************"

#End Region

#Region " Windows Form Designer generated code "

    '**************************************************************************
    '
    ' Class Constructor
    '
    '**************************************************************************
    Public Sub New(ByVal taskMgr As LMWebCreatorCommon.KeyedTaskManager)
        ' Assigned before InitializeComponent so the key is in place before any Elegant.Ui control
        ' on the form is constructed.
        Elegant.Ui.RibbonLicenser.LicenseKey = "XXXX-XXXX-XXXX-XXXX-XXXX-XXXX-XXXX-XXXX"
        VBHelpers.WriteInitLogMessage("Determining application language", False)
        Dim lang As String = AppCtx.Lang
        ' The stored language "cht-TW" is rewritten to "zh-TW" before it reaches CultureInfo;
        ' every other value is passed through unchanged.
        If lang = "cht-TW" Then
            lang = "zh-TW"
        End If
        VBHelpers.WriteInitLogMessage("Language is " & lang, False)
        ' Both cultures are set before InitializeComponent and before any resource string is read,
        ' so localized form resources and strings load in the chosen language.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(lang)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(lang)

        Dim regBaseKey As String
        Dim usePhantom As Integer
        Dim appMax, appLeft, appTop, appWidth, appHeight As Long
        Dim appScale As Double
        Dim hasMingLiU, hasIMingLiU, hasSimSun, hasISimSun, hasINSimSun, hasMSGothic, hasIMSGothic, hasMSMincho, hasIMSMincho As Boolean
        Dim family As FontFamily
        Dim fonts As System.Drawing.Text.InstalledFontCollection
        Dim exeInfo As IO.FileInfo

        ' Any failure here is swallowed and startup continues; m_apppath is only assigned inside
        ' this block, and later thumbnail loading builds its paths from it.
        Try
            VBHelpers.WriteInitLogMessage("Using Microsoft .NET Framework version " & Environment.Version.ToString(), False)
            VBHelpers.WriteInitLogMessage("Creating material folders", False)
            exeInfo = New IO.FileInfo(Application.ExecutablePath)
            m_apppath = exeInfo.Directory.FullName & "\"
            ' Each of the four thumbnail folders is checked and created on its own, so a partly
            ' existing Lib tree is completed rather than rebuilt.
            If Not IO.Directory.Exists(exeInfo.DirectoryName & "\Lib\Thumbnails\Anims") Then
                IO.Directory.CreateDirectory(exeInfo.DirectoryName & "\Lib\Thumbnails\Anims")
            End If
            If Not IO.Directory.Exists(exeInfo.DirectoryName & "\Lib\Thumbnails\Buttons") Then
                IO.Directory.CreateDirectory(exeInfo.DirectoryName & "\Lib\Thumbnails\Buttons")
            End If
            If Not IO.Directory.Exists(exeInfo.DirectoryName & "\Lib\Thumbnails\Flashs") Then
                IO.Directory.CreateDirectory(exeInfo.DirectoryName & "\Lib\Thumbnails\Flashs")
            End If
            If Not IO.Directory.Exists(exeInfo.DirectoryName & "\Lib\Thumbnails\Images") Then
                IO.Directory.CreateDirectory(exeInfo.DirectoryName & "\Lib\Thumbnails\Images")
            End If
        Catch ex As System.Exception
        End Try

        VBHelpers.WriteInitLogMessage("Loading resources", False)
        VBHelpers.WriteInitLogMessage("Initializing main window", False)
        InitializeComponent()

        PageEmptyState = New FormPageEmptyState()
        PageEmptyState.MdiParent = Me
        ' A mobile build gets a fixed title; otherwise the "XXXXX" placeholder in the designer
        ' title is replaced by the localized application name, and the beta suffix is appended in
        ' both cases.
        Me.Text = If(CoreCtx.IsMobile, "Mobile Creator", Replace(Me.Text, "XXXXX", AppCtx.ResManApp.GetString("RES_APPNAME")))
        Me.Text = Me.Text & AppCtx.BetaSuffix

        VBHelpers.WriteInitLogMessage("Subclassing main window", False)
        ' Reading Me.Handle forces the window handle to be created, so this must follow
        ' InitializeComponent.
        MainWinSC = New SubClass(Me.Handle)

        VBHelpers.WriteInitLogMessage("Menu configuration ajustments", False)
        ' The registry base key read here is the one m_preference.Load uses below, so the resource
        ' must be present before preferences load.
        regBaseKey = AppCtx.ResManApp.GetString("RES_APPREGBASEKEY")

        VBHelpers.WriteInitLogMessage("Loading AppUtil", False)
        m_apputil = New LMHypAppWRP11.CLMAppUtil()
        VBHelpers.WriteInitLogMessage("QT & OS validation", False)
        ' Validation runs before Init, and both run before preferences are loaded.
        m_apputil.ValidQuicktimeAndOS()
        VBHelpers.WriteInitLogMessage("Initializing AppUtil", False)
        m_apputil.Init(Application.ExecutablePath)

        VBHelpers.WriteInitLogMessage("Loading preferences", False)
        m_preference = New LMHypAppWRP11.CLMPreference()
        m_preference.Load(regBaseKey)
        ' The loaded preferences are published on the shared context so other code reads the same
        ' instance this form uses.
        LMWebCreatorCommon.Context.AppCtx.Preference = m_preference

        VBHelpers.WriteInitLogMessage("*** Initialize LMSnapPhantomJS ***", False)
        ' The switch defaults to 1; any value of 1 or more enables the snapshot singleton, and the
        ' raw value is passed along as well.
        usePhantom = KernelCtx.GetAppSwitch("features", "usephantomjs", 1)
        LMSnapPhantomJS.LMSnapPhantomJS.GetInstance(usePhantom >= 1, usePhantom)
        KernelCtx.SetFileInitialDirectory()

        VBHelpers.WriteInitLogMessage("Initializing docking manager", False)
        m_style = Crownwood.Magic.Common.VisualStyle.IDE
        ' The docking manager is bound to this form with the IDE style; OuterControl set to
        ' StatusBar marks where docked content stops, and the two handlers run for every context
        ' menu and tab control it creates.
        m_manager = New DockingManager(Me, m_style)
        m_manager.OuterControl = StatusBar
        AddHandler m_manager.ContextMenu, AddressOf MagickContextMenuHandler
        AddHandler m_manager.TabControlCreated, AddressOf MagickTabControlCreated

        OpenFile.m_kernel = KernelCtx.BidonKernel

        VBHelpers.WriteInitLogMessage("Determining application bounds", False)
        ' Must run after m_preference.Load; the Long values are narrowed with CInt before
        ' SetFormDimensions validates them against the screens.
        m_preference.GetApplicationBound(appMax, appLeft, appTop, appWidth, appHeight, appScale)
        globalmax = appMax
        SetFormDimensions(CInt(appLeft), CInt(appTop), CInt(appWidth), CInt(appHeight))

        VBHelpers.WriteInitLogMessage("Initializing international fonts", False)
        ' Native-script family names, compared below against the installed families alongside
        ' their Latin counterparts.
        IMingLiU = "新細明體"
        ISimSun = "宋体"
        INSimSun = "新宋体"
        IMSGothic = "ＭＳ ゴシック"
        IMSMincho = "ＭＳ 明朝"

        hasMingLiU = False
        hasIMingLiU = False
        hasSimSun = False
        hasISimSun = False
        hasINSimSun = False
        hasMSGothic = False
        hasIMSGothic = False
        hasMSMincho = False
        hasIMSMincho = False

        fonts = New System.Drawing.Text.InstalledFontCollection()
        ' A single pass over the installed families sets a flag for each of the nine names that is
        ' found; names not in the list are ignored.
        For Each family In fonts.Families
            Select Case family.Name
                Case "MingLiU"
                    hasMingLiU = True
                Case IMingLiU
                    hasIMingLiU = True
                Case "SimSun"
                    hasSimSun = True
                Case ISimSun
                    hasISimSun = True
                Case INSimSun
                    hasINSimSun = True
                Case "MS Gothic"
                    hasMSGothic = True
                Case IMSGothic
                    hasIMSGothic = True
                Case "MS Mincho"
                    hasMSMincho = True
                Case IMSMincho
                    hasIMSMincho = True
            End Select
        Next

        VBHelpers.WriteInitLogMessage("Initializing text object toolbar (fonts)", False)
        ' Arial, Courier New, Georgia and the other unconditional names are added whether or not
        ' the font is installed; only the CJK names depend on the flags.
        ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("Arial"))
        ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("Courier New"))
        ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("Georgia"))
        If hasMingLiU Then
            ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("MingLiU"))
        End If
        If hasMSGothic Then
            ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("MS Gothic"))
        End If
        If hasMSMincho Then
            ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("MS Mincho"))
        End If
        If hasSimSun Then
            ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("SimSun"))
        End If
        ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("Times New Roman"))
        ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("Trebuchet MS"))
        ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("Verdana"))
        ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("Webdings"))
        If hasIMingLiU Then
            ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName(IMingLiU))
        End If
        If hasISimSun Then
            ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName(ISimSun))
        End If
        If hasINSimSun Then
            ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName(INSimSun))
        End If
        If hasIMSGothic Then
            ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName(IMSGothic))
        End If
        If hasIMSMincho Then
            ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName(IMSMincho))
        End If
        ' The separator divides the curated list above from the full installed list below, so
        ' installed fonts from the curated list appear a second time after it.
        ribTextFontCombo.Items.Add(RibAcceuilTab.ConvertToLogicalFontName("---------------------------------------------------------"))

        For Each family In fonts.Families
            ' When the switch special/removegras equals 1, families whose upper-cased name ends in
            ' GRAS or ITALIQUE are left out; with the default of 0 every family is added. The
            ' switch is read again for each family.
            If Not (KernelCtx.BidonKernel.GetAppSwitch("special", "removegras", 0) = 1 And (family.Name.ToUpper().EndsWith("GRAS") Or family.Name.ToUpper().EndsWith("ITALIQUE"))) Then
                ribTextFontCombo.Items.Add(family.Name)
            End If
        Next

        ' Sixteen named colors followed by a "custom" entry that starts as white, so the text
        ' color list has 17 items and the custom one is at index 16.
        ribTextColorCombo.Items.Add(New TextColor(0, 0, 0, AppCtx.ResManString.GetString("COLBLACK")))
        ribTextColorCombo.Items.Add(New TextColor(255, 255, 255, AppCtx.ResManString.GetString("COLWHITE")))
        ribTextColorCombo.Items.Add(New TextColor(255, 0, 0, AppCtx.ResManString.GetString("COLRED")))
        ribTextColorCombo.Items.Add(New TextColor(0, 255, 0, AppCtx.ResManString.GetString("COLGREEN")))
        ribTextColorCombo.Items.Add(New TextColor(0, 0, 255, AppCtx.ResManString.GetString("COLBLUE")))
        ribTextColorCombo.Items.Add(New TextColor(255, 255, 0, AppCtx.ResManString.GetString("COLYELLOW")))
        ribTextColorCombo.Items.Add(New TextColor(255, 0, 255, AppCtx.ResManString.GetString("COLMAGENTA")))
        ribTextColorCombo.Items.Add(New TextColor(0, 255, 255, AppCtx.ResManString.GetString("COLCYAN")))
        ribTextColorCombo.Items.Add(New TextColor(128, 0, 0, AppCtx.ResManString.GetString("COLDARKRED")))
        ribTextColorCombo.Items.Add(New TextColor(0, 128, 0, AppCtx.ResManString.GetString("COLDARKGREEN")))
        ribTextColorCombo.Items.Add(New TextColor(0, 0, 128, AppCtx.ResManString.GetString("COLDARKBLUE")))
        ribTextColorCombo.Items.Add(New TextColor(128, 128, 0, AppCtx.ResManString.GetString("COLKAKI")))
        ribTextColorCombo.Items.Add(New TextColor(128, 0, 128, AppCtx.ResManString.GetString("COLPURPLE")))
        ribTextColorCombo.Items.Add(New TextColor(0, 128, 128, AppCtx.ResManString.GetString("COLDARKCYAN")))
        ribTextColorCombo.Items.Add(New TextColor(192, 192, 192, AppCtx.ResManString.GetString("COLGREY")))
        ribTextColorCombo.Items.Add(New TextColor(128, 128, 128, AppCtx.ResManString.GetString("COLDARKGREY")))
        ribTextColorCombo.Items.Add(New TextColor(255, 255, 255, AppCtx.ResManString.GetString("COLCUSTOM")))

        ' The same sixteen named colors in the same order, but without a custom entry.
        ribHomeGridColor.Items.Add(New TextColor(0, 0, 0, AppCtx.ResManString.GetString("COLBLACK")))
        ribHomeGridColor.Items.Add(New TextColor(255, 255, 255, AppCtx.ResManString.GetString("COLWHITE")))
        ribHomeGridColor.Items.Add(New TextColor(255, 0, 0, AppCtx.ResManString.GetString("COLRED")))
        ribHomeGridColor.Items.Add(New TextColor(0, 255, 0, AppCtx.ResManString.GetString("COLGREEN")))
        ribHomeGridColor.Items.Add(New TextColor(0, 0, 255, AppCtx.ResManString.GetString("COLBLUE")))
        ribHomeGridColor.Items.Add(New TextColor(255, 255, 0, AppCtx.ResManString.GetString("COLYELLOW")))
        ribHomeGridColor.Items.Add(New TextColor(255, 0, 255, AppCtx.ResManString.GetString("COLMAGENTA")))
        ribHomeGridColor.Items.Add(New TextColor(0, 255, 255, AppCtx.ResManString.GetString("COLCYAN")))
        ribHomeGridColor.Items.Add(New TextColor(128, 0, 0, AppCtx.ResManString.GetString("COLDARKRED")))
        ribHomeGridColor.Items.Add(New TextColor(0, 128, 0, AppCtx.ResManString.GetString("COLDARKGREEN")))
        ribHomeGridColor.Items.Add(New TextColor(0, 0, 128, AppCtx.ResManString.GetString("COLDARKBLUE")))
        ribHomeGridColor.Items.Add(New TextColor(128, 128, 0, AppCtx.ResManString.GetString("COLKAKI")))
        ribHomeGridColor.Items.Add(New TextColor(128, 0, 128, AppCtx.ResManString.GetString("COLPURPLE")))
        ribHomeGridColor.Items.Add(New TextColor(0, 128, 128, AppCtx.ResManString.GetString("COLDARKCYAN")))
        ribHomeGridColor.Items.Add(New TextColor(192, 192, 192, AppCtx.ResManString.GetString("COLGREY")))
        ribHomeGridColor.Items.Add(New TextColor(128, 128, 128, AppCtx.ResManString.GetString("COLDARKGREY")))

        Dim i As Integer
        Dim gridColor As TextColor
        ' The first entry whose r, g and b all equal the saved grid color is selected. For
        ' example, a saved 128,128,128 selects index 15 (dark grey).
        For i = 0 To ribHomeGridColor.Items.Count - 1
            gridColor = CType(ribHomeGridColor.Items(i), TextColor)
            If gridColor.r = m_preference.GridColorR And gridColor.g = m_preference.GridColorG And gridColor.b = m_preference.GridColorB Then
                ribHomeGridColor.SelectedIndex = i
                Exit For
            End If
        Next
        ' No match leaves SelectedIndex at -1, so the fallback is index 5, which in the list above
        ' is 255,255,0 (yellow).
        If ribHomeGridColor.SelectedIndex = -1 Then
            ribHomeGridColor.SelectedIndex = 5
        End If

        ' The library lists read here feed the four ribbon galleries: images, flashes, animations
        ' used as videos, and sounds.
        m_libraries = New ClassLibraries()
        FillRibGalerieImages(m_libraries.ListLibImage)
        FillRibGalerieFlashs(m_libraries.ListLibFlash)
        FillRibGalerieVideos(m_libraries.ListLibAnim)
        FillRibGalerieSounds(m_libraries.ListLibSound)

        ' If either thumbnail file is missing or unreadable, the exception is ignored and the
        ' field keeps whatever it held before.
        Try
            m_imgflashs = System.Drawing.Image.FromFile(m_apppath & "Lib\Materials\Flashs\Thumbnail.gif")
            m_imgsounds = System.Drawing.Image.FromFile(m_apppath & "Lib\Materials\Sounds\Thumbnail.gif")
        Catch ex As System.Exception
        End Try

        VBHelpers.WriteInitLogMessage("Starting idle time manager", False)
        ' OnIdle runs each time the application message loop goes idle, from now until the handler
        ' is removed.
        AddHandler Application.Idle, AddressOf OnIdle

        VBHelpers.WriteInitLogMessage("Initializing controls", False)
        VBHelpers.LMInitControls(Me.Controls, KernelCtx.BidonKernel)

        VBHelpers.WriteInitLogMessage("Refreshing browser list", False)
        RefreshBrowserMenu()
        LoadMenuLayout()
        LocalizeApp()
        FillRibElements(True)
        FillRibPalette()
        UpdateListViewRecent()
        VBHelpers.WriteInitLogMessage("** Init done **", False)

        CreateAppCommands()
        ' The Browser1 command's Executed event is routed to the same handler as the ribbon
        ' browser button.
        AddHandler ApplicationCommands.Browser1.Executed, AddressOf ribBrowser_Click

        formFrameSkinner.AllowGlass = False
        ' With TransparencyKey equal to BackColor, any area painted in HotPink is drawn
        ' transparent; glass on the frame skinner is turned off just before.
        Me.BackColor = Color.HotPink
        Me.TransparencyKey = Me.BackColor
        Me.Opacity = 1.0

        ' Mobile and desktop builds each load three embedded themes and set matching
        ' application-button and backstage styles, given as integer values cast to the Elegant.Ui
        ' enums.
        If CoreCtx.IsMobile Then
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(CType(15, Elegant.Ui.EmbeddedTheme), CType(17, Elegant.Ui.Product))
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(CType(15, Elegant.Ui.EmbeddedTheme), CType(4097, Elegant.Ui.Product))
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(CType(8, Elegant.Ui.EmbeddedTheme), CType(1, Elegant.Ui.Product))
            ribFormApp.ApplicationButtonStyle = CType(5, Elegant.Ui.RibbonApplicationButtonStyle)
            BackstageView1.Style = CType(5, Elegant.Ui.BackstageViewStyle)
        Else
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(CType(12, Elegant.Ui.EmbeddedTheme), CType(17, Elegant.Ui.Product))
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(CType(12, Elegant.Ui.EmbeddedTheme), CType(4097, Elegant.Ui.Product))
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(CType(8, Elegant.Ui.EmbeddedTheme), CType(1, Elegant.Ui.Product))
            ribFormApp.ApplicationButtonStyle = CType(6, Elegant.Ui.RibbonApplicationButtonStyle)
            BackstageView1.Style = CType(6, Elegant.Ui.BackstageViewStyle)
        End If

        ' The content-alignment group is hidden, and the parent-alignment group gets a title
        ' manager built from its label and PictureBox1's image, flagged as a container.
        RibbonGroupContentAlignment.Visible = False
        m_parentAlignLabelManager = New ClassRibbonGroupTitle(RibbonGroupParentAlignment, ribParentAlignmentLabel, PictureBox1.Image)
        m_parentAlignLabelManager.IsContainer = True

        Dim iconInfo As IO.FileInfo
        ' Only the mobile build replaces the window icon, using mobile.ico from the executable's
        ' folder.
        If CoreCtx.IsMobile Then
            iconInfo = New IO.FileInfo(Application.ExecutablePath)
            Me.Icon = New System.Drawing.Icon(iconInfo.Directory.FullName & "\mobile.ico")
        End If

        ' With useWC6Layout set to 1, all navigation groups start expanded and several may be open
        ' at once, and Panel3 is set to 157 pixels wide. Otherwise only one group can be open, the
        ' first visible group is expanded, and the show-more, show-fewer and add/remove button
        ' items are hidden.
        If KernelCtx.BidonKernel.GetAppSwitch("features", "useWC6Layout", 0) = 1 Then
            ribNavBarObjets.BehaviorMode = CType(0, Elegant.Ui.GroupedNavigationBarBehaviorMode)
            ribNavBarObjets.ItemDisplayMode = CType(1, Elegant.Ui.GroupedNavigationBarItemDisplayMode)
            ribNavBarObjets.OnlyOneGroupCanBeExpanded = False
            ribNavBarObjets.GroupExpandButtonsVisible = True
            ribNavBarObjets.AllowCollapseAllGroups = True
            For Each grp As Elegant.Ui.NavigationBarGroup In ribNavBarObjets.Groups
                grp.Expanded = True
            Next
            Panel3.Width = 157
        Else
            ribNavBarObjets.BehaviorMode = CType(1, Elegant.Ui.GroupedNavigationBarBehaviorMode)
            ribNavBarObjets.ItemDisplayMode = CType(2, Elegant.Ui.GroupedNavigationBarItemDisplayMode)
            ribNavBarObjets.OnlyOneGroupCanBeExpanded = True
            ribNavBarObjets.GroupExpandButtonsVisible = False
            ribNavBarObjets.AllowCollapseAllGroups = False
            ribNavBarObjets.ExpandFirstVisibleGroup()
            ribNavBarObjets.OnlyOneGroupCanBeExpanded = True
            ribNavBarObjets.ShowFewerButtonsItemVisible = False
            ribNavBarObjets.ShowMoreButtonsItemVisible = False
            ribNavBarObjets.AddOrRemoveButtonsItemVisible = False
            If ribNavBarObjets.BehaviorMode = CType(2, Elegant.Ui.GroupedNavigationBarBehaviorMode) Then
                ribNavBarObjets.OutlookHeadersSplitterVisible = False
                ribNavBarObjets.OutlookIconBarDropDownVisible = False
                ribNavBarObjets.VisibleOutlookGroupHeadersCount = 6
            End If
        End If

        ' The task manager passed by the caller is stored last, after all other setup has run.
        m_taskMgr = taskMgr
    End Sub

    ''' <summary>
    ''' Applies the requested bounds as given when all four corners fall inside some screen's
    ''' working area. Otherwise it picks the screen that overlaps the window most, shrinks the size
    ''' to fit that screen, and then shifts the position to fit as well.
    ''' </summary>
    Private Sub SetFormDimensions(ByVal newLeft As Integer, ByVal newTop As Integer, ByVal newWidth As Integer, ByVal newHeight As Integer)

        Dim TopLeft As Point
        TopLeft.X = newLeft
        TopLeft.Y = newTop
        Dim TopRight As Point
        TopRight.X = newLeft + newWidth
        TopRight.Y = newTop
        Dim BottomLeft As Point
        BottomLeft.X = newLeft
        BottomLeft.Y = newTop + newHeight
        Dim BottomRight As Point
        BottomRight.X = newLeft + newWidth
        BottomRight.Y = newTop + newHeight

        Dim contains_topleft As Boolean = False
        Dim contains_topright As Boolean = False
        Dim contains_bottomleft As Boolean = False
        Dim contains_bottomright As Boolean = False

        ' The corners may lie on different screens; each flag only records that some screen's
        ' working area holds that corner.
        For Each scr As Screen In Screen.AllScreens
            'Screen.Bounds also includes the task bar
            If scr.WorkingArea.Contains(TopLeft) Then contains_topleft = True
            If scr.WorkingArea.Contains(TopRight) Then contains_topright = True
            If scr.WorkingArea.Contains(BottomLeft) Then contains_bottomleft = True
            If scr.WorkingArea.Contains(BottomRight) Then contains_bottomright = True
        Next

        ' Rectangle.Contains excludes the right and bottom edges, so a window exactly filling a
        ' working area also enters this branch; clamping then leaves its bounds unchanged.
        If Not contains_topleft Or _
            Not contains_topright Or _
            Not contains_bottomleft Or _
            Not contains_bottomright Then

            'first find the monitor with the biggest part of the window, then set the window within this monitor.
            Dim biggestScreen As Screen = Screen.PrimaryScreen
            ' Starting the best area at 0 with the primary screen means that, if the window
            ' overlaps no screen at all, it is moved onto the primary screen.
            Dim biggestScreen_area As Integer = 0

            For Each screen_check As Screen In Screen.AllScreens
                Dim winL As Integer = newLeft
                Dim winT As Integer = newTop
                Dim winR As Integer = newLeft + newWidth
                Dim winB As Integer = newTop + newHeight
                Dim scrnL As Integer = screen_check.WorkingArea.Left
                Dim scrnT As Integer = screen_check.WorkingArea.Top
                Dim scrnR As Integer = screen_check.WorkingArea.Right
                Dim scrnB As Integer = screen_check.WorkingArea.Bottom
                ' The window edges are clipped to this screen's working area. Example: a working
                ' area of 0,0 to 1920,1040 and a window at 1800,100 sized 800x600 clip to
                ' 1800..1920 by 100..700, giving an overlap of 120*600 = 72000.
                If winL < scrnL Then winL = scrnL
                If winR > scrnR Then winR = scrnR
                If winT < scrnT Then winT = scrnT
                If winB > scrnB Then winB = scrnB
                Dim schermarea As Integer = 0
                ' An empty or inverted overlap leaves the area at 0, so a non-overlapping screen
                ' can never replace the current best.
                If winL < winR AndAlso winT < winB Then
                    schermarea = Math.Abs((winR - winL) * (winB - winT))
                End If
                If schermarea > biggestScreen_area Then
                    biggestScreen_area = schermarea
                    biggestScreen = screen_check
                End If
            Next

            Dim rL As Integer = biggestScreen.WorkingArea.Left
            Dim rT As Integer = biggestScreen.WorkingArea.Top
            Dim rW As Integer = biggestScreen.WorkingArea.Width
            Dim rH As Integer = biggestScreen.WorkingArea.Height

            ' Size is clamped before position, so the shift below always keeps the left and top
            ' edges inside the screen.
            If newWidth > rW Then newWidth = rW
            If newHeight > rH Then newHeight = rH
            If newLeft < rL Then newLeft = rL
            If newTop < rT Then newTop = rT
            'if the width and/or height was changed the left + width/top + height may never be outside of this monitor area
            If newLeft + newWidth > rL + rW Then newLeft = (rL + rW) - newWidth
            If newTop + newHeight > rT + rH Then newTop = (rT + rH) - newHeight
        End If
        ' Position is set before size, and the values are the original ones when all corners were
        ' already on screen.
        Me.Left = newLeft
        Me.Top = newTop
        Me.Width = newWidth
        Me.Height = newHeight
    End Sub

    ''' <summary>
    ''' Called for every tab control the docking manager creates, placing its tabs along the top
    ''' edge.
    ''' </summary>
    Protected Sub MagickTabControlCreated(ByVal tabControl As Crownwood.Magic.Controls.TabControl)
        tabControl.PositionTop = True
    End Sub

    ''' <summary>
    ''' Handles a color button whose Tag holds a TextColor. Nothing happens without an active
    ''' document. The "Custom..." button first opens a color picker and copies the chosen color into
    ''' the tag's color. The color is then sent only when exactly one object is selected and it
    ''' needs the text toolbar.
    ''' </summary>
    Private Sub ColorButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim b As Elegant.Ui.Button = CType(sender, Elegant.Ui.Button)
        If Not Me.FormDocument Is Nothing Then
            Dim kernel As CLMKernel = Me.FormDocument.m_kernel
            Dim tc As TextColor = CType(b.Tag, TextColor)

            Dim newColor As System.Drawing.Color

            ' The custom case is recognized by the button text "Custom..."; if the picker is
            ' cancelled, the tag's current color is sent unchanged.
            If b.Text = "Custom..." Then
                Dim ut As New LMWebCreatorKernelRes11.Util
                Dim oldColor As System.Drawing.Color = System.Drawing.Color.FromArgb(tc.r, tc.g, tc.b)
                If ut.ChooseColor(kernel, Me, oldColor, newColor) Then
                    tc.r = newColor.R
                    tc.g = newColor.G
                    tc.b = newColor.B
                End If
            End If

            ' The selection count alone is not enough: the name list is read and the object is
            ' looked up, and an empty list, a missing object or an object that does not need the
            ' text toolbar each clear the flag.
            Dim mOneSel As Boolean = (Me.FormDocument.m_kernel.GetNSelect = 1)
            If mOneSel Then
                Dim listSelected As String()
                Me.FormDocument.m_kernel.GetListNameSelect(listSelected)
                If listSelected Is Nothing OrElse listSelected.Length = 0 Then
                    mOneSel = False
                Else
                    Dim obj1 As CLMObject
                    Me.FormDocument.m_kernel.GetObjectFromName(listSelected(0), obj1)

                    If obj1 Is Nothing Then
                        mOneSel = False
                    Else
                        mOneSel = obj1.NeedTextToolbar
                    End If

                    If Not mOneSel Then
                        ' Leaving here also skips the focus call below, whereas a selection count
                        ' other than 1 still returns focus to the document.
                        Exit Sub
                    End If
                    ' The flag stays true only while the object handles the event, so other code
                    ' can tell that the change came from this toolbar. The color is sent as the
                    ' string "r,g,b", for example "255,0,0".
                    m_InEventTextToolbar = True
                    obj1.RaiseTextToolbarEvent(4, tc.r & "," & tc.g & "," & tc.b)
                    m_InEventTextToolbar = False
                End If
            End If
            Me.FormDocument.Focus()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Builds a path made of the roaming application data folder, a fixed subfolder and the
    ''' executable's file name, creating the folder if needed, and then appends MENU.INI to it. Any
    ''' exception is logged through the init log rather than raised.
    ''' </summary>
    Public Sub SaveMenuLayout()
        Try
            Dim fi As New IO.FileInfo(Application.ExecutablePath)
            Dim menufullpath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DALSATIX\" & fi.Name & "\"
            If Not IO.Directory.Exists(menufullpath) Then
                IO.Directory.CreateDirectory(menufullpath)
            End If
            menufullpath += "MENU.INI"
        Catch ex As System.Exception
            Dim oMsg = "SaveMenuLayout UA: " & ex.Message
            VBHelpers.WriteInitLogMessage(oMsg, False)
        End Try

    End Sub

End Class
