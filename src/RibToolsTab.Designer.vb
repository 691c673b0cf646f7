<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("UserControl")> _
Partial Class RibToolsTab
    Inherits Elegant.Ui.RibbonTabPage

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents RibbonGroup20 As Elegant.Ui.RibbonGroup
    Private WithEvents ribToolsSiteManager As Elegant.Ui.Button
    Private WithEvents ribToolsWebService As Elegant.Ui.Button
    Private WithEvents RibbonGroup27 As Elegant.Ui.RibbonGroup
    Private WithEvents ribToolsToggleNavbar As Elegant.Ui.ToggleButton
    Private WithEvents ribHomeResetToolbars As Elegant.Ui.Button
    Private WithEvents browserGrp As Elegant.Ui.RibbonGroup
    Private WithEvents ribWebAddBrowser As Elegant.Ui.Button
    Private WithEvents ribWebEditBrowser As Elegant.Ui.DropDown
    Private WithEvents PopupMenu5 As Elegant.Ui.PopupMenu
    Private WithEvents ribWebRemoveBrowser As Elegant.Ui.DropDown
    Private WithEvents ribHomeCustomCode As Elegant.Ui.Button
    Private WithEvents ribHomePageWeight As Elegant.Ui.Button
    Private WithEvents RibbonGroup4 As Elegant.Ui.RibbonGroup
    Private WithEvents ribWebMetatags As Elegant.Ui.Button
    Private WithEvents ribWebHeaders As Elegant.Ui.Button
    Private WithEvents ribWebGoogleAnalytics As Elegant.Ui.Button
    Private WithEvents ribWebSitemap As Elegant.Ui.Button
    Private WithEvents RibbonGroup5 As Elegant.Ui.RibbonGroup
    Private WithEvents ribWebMinify As Elegant.Ui.Button
    Private WithEvents ribWebOptimize As Elegant.Ui.Button
    Private WithEvents ribWebRebuild As Elegant.Ui.Button
    Private WithEvents ribWebUpload As Elegant.Ui.Button
    Friend WithEvents ImageListBrowsers As System.Windows.Forms.ImageList


    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibToolsTab))
        Me.RibbonGroup20 = New Elegant.Ui.RibbonGroup()
        Me.ribToolsSiteManager = New Elegant.Ui.Button()
        Me.ribToolsWebService = New Elegant.Ui.Button()
        Me.RibbonGroup27 = New Elegant.Ui.RibbonGroup()
        Me.ribToolsToggleNavbar = New Elegant.Ui.ToggleButton()
        Me.ribHomeResetToolbars = New Elegant.Ui.Button()
        Me.browserGrp = New Elegant.Ui.RibbonGroup()
        Me.ribWebAddBrowser = New Elegant.Ui.Button()
        Me.ribWebEditBrowser = New Elegant.Ui.DropDown()
        Me.PopupMenu5 = New Elegant.Ui.PopupMenu(Me.components)
        Me.ribWebRemoveBrowser = New Elegant.Ui.DropDown()
        Me.ribHomeCustomCode = New Elegant.Ui.Button()
        Me.ribHomePageWeight = New Elegant.Ui.Button()
        Me.RibbonGroup4 = New Elegant.Ui.RibbonGroup()
        Me.ribWebMetatags = New Elegant.Ui.Button()
        Me.ribWebHeaders = New Elegant.Ui.Button()
        Me.ribWebGoogleAnalytics = New Elegant.Ui.Button()
        Me.ribWebSitemap = New Elegant.Ui.Button()
        Me.RibbonGroup5 = New Elegant.Ui.RibbonGroup()
        Me.ribWebMinify = New Elegant.Ui.Button()
        Me.ribWebOptimize = New Elegant.Ui.Button()
        Me.ribWebRebuild = New Elegant.Ui.Button()
        Me.ribWebUpload = New Elegant.Ui.Button()
        Me.ImageListBrowsers = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.RibbonGroup20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.browserGrp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibToolsTab
        '
        Me.Controls.Add(Me.RibbonGroup20)
        Me.Controls.Add(Me.RibbonGroup27)
        Me.Controls.Add(Me.browserGrp)
        Me.Controls.Add(Me.RibbonGroup4)
        Me.Controls.Add(Me.RibbonGroup5)
        resources.ApplyResources(Me, "$this")
        Me.KeyTip = Nothing
        Me.Name = "RibToolsTab"
        '
        'RibbonGroup20
        '
        Me.RibbonGroup20.Controls.Add(Me.ribToolsSiteManager)
        Me.RibbonGroup20.Controls.Add(Me.ribToolsWebService)
        Me.RibbonGroup20.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup20, "RibbonGroup20")
        Me.RibbonGroup20.Name = "RibbonGroup20"
        '
        'ribToolsSiteManager
        '
        Me.ribToolsSiteManager.Id = "7179f2f5-0b41-4977-9ff6-4770faeaa415"
        Me.ribToolsSiteManager.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribToolsSiteManager.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribToolsSiteManager, "ribToolsSiteManager")
        Me.ribToolsSiteManager.Name = "ribToolsSiteManager"
        '
        'ribToolsWebService
        '
        Me.ribToolsWebService.Id = "98d25e0d-0688-4b2c-abdf-d7fdba80f4a5"
        Me.ribToolsWebService.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribToolsWebService.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribToolsWebService, "ribToolsWebService")
        Me.ribToolsWebService.Name = "ribToolsWebService"
        '
        'RibbonGroup27
        '
        Me.RibbonGroup27.Controls.Add(Me.ribToolsToggleNavbar)
        Me.RibbonGroup27.Controls.Add(Me.ribHomeResetToolbars)
        Me.RibbonGroup27.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup27, "RibbonGroup27")
        Me.RibbonGroup27.Name = "RibbonGroup27"
        '
        'ribToolsToggleNavbar
        '
        Me.ribToolsToggleNavbar.Id = "25a1a873-c944-4688-8ea0-ff8a4913fdef"
        Me.ribToolsToggleNavbar.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribToolsToggleNavbar.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribToolsToggleNavbar, "ribToolsToggleNavbar")
        Me.ribToolsToggleNavbar.Name = "ribToolsToggleNavbar"
        Me.ribToolsToggleNavbar.Pressed = True
        '
        'ribHomeResetToolbars
        '
        Me.ribHomeResetToolbars.Id = "e1b2ef21-92e4-42b5-9de7-0fe65bcaa13a"
        Me.ribHomeResetToolbars.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:LargeImageWithText"
        Me.ribHomeResetToolbars.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeResetToolbars.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomeResetToolbars, "ribHomeResetToolbars")
        Me.ribHomeResetToolbars.Name = "ribHomeResetToolbars"
        '
        'browserGrp
        '
        Me.browserGrp.Controls.Add(Me.ribWebAddBrowser)
        Me.browserGrp.Controls.Add(Me.ribWebEditBrowser)
        Me.browserGrp.Controls.Add(Me.ribWebRemoveBrowser)
        Me.browserGrp.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.browserGrp, "browserGrp")
        Me.browserGrp.Name = "browserGrp"
        '
        'ribWebAddBrowser
        '
        Me.ribWebAddBrowser.Id = "e202a01e-af69-47b7-95c8-e3ec70e563c3"
        Me.ribWebAddBrowser.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribWebAddBrowser, "ribWebAddBrowser")
        Me.ribWebAddBrowser.Name = "ribWebAddBrowser"
        Me.ribWebAddBrowser.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebAddBrowser.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribWebEditBrowser
        '
        Me.ribWebEditBrowser.Id = "0c5da890-8915-4fc8-baa8-a3680faae8b2"
        Me.ribWebEditBrowser.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribWebEditBrowser, "ribWebEditBrowser")
        Me.ribWebEditBrowser.Name = "ribWebEditBrowser"
        Me.ribWebEditBrowser.Popup = Me.PopupMenu5
        Me.ribWebEditBrowser.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebEditBrowser.SmallImages.Images"), System.Drawing.Image))})
        '
        'PopupMenu5
        '
        Me.PopupMenu5.KeepPopupsWithOffsetPlacementWithinPlacementArea = False
        Me.PopupMenu5.PlacementMode = Elegant.Ui.PopupPlacementMode.BottomLeft
        Me.PopupMenu5.Size = New System.Drawing.Size(100, 100)
        '
        'ribWebRemoveBrowser
        '
        Me.ribWebRemoveBrowser.Id = "676911a9-0180-4603-8fa5-9c2bb9622f43"
        Me.ribWebRemoveBrowser.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribWebRemoveBrowser, "ribWebRemoveBrowser")
        Me.ribWebRemoveBrowser.Name = "ribWebRemoveBrowser"
        Me.ribWebRemoveBrowser.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebRemoveBrowser.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribHomeCustomCode
        '
        Me.ribHomeCustomCode.Id = "8d4a482a-73c3-46c3-9325-176a62c78cbc"
        Me.ribHomeCustomCode.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeCustomCode.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomeCustomCode, "ribHomeCustomCode")
        Me.ribHomeCustomCode.Name = "ribHomeCustomCode"
        '
        'ribHomePageWeight
        '
        Me.ribHomePageWeight.Id = "82647bcf-eb46-463a-a9ba-64c783b67c30"
        Me.ribHomePageWeight.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomePageWeight.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomePageWeight, "ribHomePageWeight")
        Me.ribHomePageWeight.Name = "ribHomePageWeight"
        '
        'RibbonGroup4
        '
        Me.RibbonGroup4.Controls.Add(Me.ribWebMetatags)
        Me.RibbonGroup4.Controls.Add(Me.ribWebHeaders)
        Me.RibbonGroup4.Controls.Add(Me.ribWebGoogleAnalytics)
        Me.RibbonGroup4.Controls.Add(Me.ribWebSitemap)
        Me.RibbonGroup4.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup4, "RibbonGroup4")
        Me.RibbonGroup4.Name = "RibbonGroup4"
        '
        'ribWebMetatags
        '
        Me.ribWebMetatags.Id = "525eca3c-4927-4b32-b8f7-49b5d16bb4d2"
        Me.ribWebMetatags.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebMetatags.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribWebMetatags, "ribWebMetatags")
        Me.ribWebMetatags.Name = "ribWebMetatags"
        '
        'ribWebHeaders
        '
        Me.ribWebHeaders.Id = "483f346c-2f36-4830-92b9-c2838261dc4c"
        Me.ribWebHeaders.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebHeaders.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribWebHeaders, "ribWebHeaders")
        Me.ribWebHeaders.Name = "ribWebHeaders"
        '
        'ribWebGoogleAnalytics
        '
        Me.ribWebGoogleAnalytics.Id = "0e332b96-081f-4f18-af56-f306915606ba"
        Me.ribWebGoogleAnalytics.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebGoogleAnalytics.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribWebGoogleAnalytics, "ribWebGoogleAnalytics")
        Me.ribWebGoogleAnalytics.Name = "ribWebGoogleAnalytics"
        '
        'ribWebSitemap
        '
        Me.ribWebSitemap.Id = "d1a51536-4301-4714-bb20-ea37d4585c1e"
        Me.ribWebSitemap.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebSitemap.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribWebSitemap, "ribWebSitemap")
        Me.ribWebSitemap.Name = "ribWebSitemap"
        '
        'RibbonGroup5
        '
        Me.RibbonGroup5.Controls.Add(Me.ribHomePageWeight)
        Me.RibbonGroup5.Controls.Add(Me.ribWebMinify)
        Me.RibbonGroup5.Controls.Add(Me.ribWebOptimize)
        Me.RibbonGroup5.Controls.Add(Me.ribWebRebuild)
        Me.RibbonGroup5.Controls.Add(Me.ribWebUpload)
        Me.RibbonGroup5.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup5, "RibbonGroup5")
        Me.RibbonGroup5.Name = "RibbonGroup5"
        '
        'ribWebMinify
        '
        Me.ribWebMinify.Id = "3a959dcf-8262-4bb2-bdac-c3b28354ec5b"
        Me.ribWebMinify.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebMinify.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribWebMinify, "ribWebMinify")
        Me.ribWebMinify.Name = "ribWebMinify"
        '
        'ribWebOptimize
        '
        Me.ribWebOptimize.Id = "9f1db6e4-8c4d-4598-9d55-8d6506e88004"
        Me.ribWebOptimize.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebOptimize.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribWebOptimize, "ribWebOptimize")
        Me.ribWebOptimize.Name = "ribWebOptimize"
        '
        'ribWebRebuild
        '
        Me.ribWebRebuild.Id = "79ef133c-7dcd-4b00-a047-78fb14ac1457"
        Me.ribWebRebuild.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebRebuild.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribWebRebuild, "ribWebRebuild")
        Me.ribWebRebuild.Name = "ribWebRebuild"
        '
        'ribWebUpload
        '
        Me.ribWebUpload.Id = "9baaca67-e92d-4098-bf73-2490f85657ec"
        Me.ribWebUpload.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribWebUpload.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribWebUpload, "ribWebUpload")
        Me.ribWebUpload.Name = "ribWebUpload"
        '
        'ImageListBrowsers
        '
        Me.ImageListBrowsers.ImageStream = CType(resources.GetObject("ImageListBrowsers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListBrowsers.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListBrowsers.Images.SetKeyName(0, "Browser_IE_32x32.png")
        Me.ImageListBrowsers.Images.SetKeyName(1, "Browser_Firefox_32x32.png")
        Me.ImageListBrowsers.Images.SetKeyName(2, "Browser_Chrome_32x32.png")
        Me.ImageListBrowsers.Images.SetKeyName(3, "Browser_Opera_32x32.png")
        Me.ImageListBrowsers.Images.SetKeyName(4, "Browser_Safari_32x32.png")
        Me.ImageListBrowsers.Images.SetKeyName(5, "Browser_Edge_32x32.png")
        Me.ImageListBrowsers.Images.SetKeyName(6, "FTP_32x32.png")
        Me.ImageListBrowsers.Images.SetKeyName(7, "Edge-icon_32x32.png")
        CType(Me.RibbonGroup20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.browserGrp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
