<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("UserControl")> _
Partial Class RibPageTab
    Inherits Elegant.Ui.RibbonTabPage

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibPageTab))
        Me.RibbonGroup35 = New Elegant.Ui.RibbonGroup()
        Me.ButtonNewPage = New Elegant.Ui.Button()
        Me.GallerySelectPage = New Elegant.Ui.Gallery()
        Me.ButtonManagePage = New Elegant.Ui.Button()
        Me.RibbonGroup2 = New Elegant.Ui.RibbonGroup()
        Me.GalleryElements = New Elegant.Ui.Gallery()
        Me.ButPageProperties = New Elegant.Ui.Button()
        Me.ribHomeCustomCode = New Elegant.Ui.Button()
        Me.ButDeviceDetection = New Elegant.Ui.Button()
        Me.ButPassword = New Elegant.Ui.Button()
        Me.Separator11 = New Elegant.Ui.Separator()
        Me.ribHomeRefresh = New Elegant.Ui.Button()
        Me.ribHomeReload = New Elegant.Ui.Button()
        Me.ribGridPanel = New Elegant.Ui.RibbonGroup()
        Me.ribHomeGridVisible = New Elegant.Ui.ToggleButton()
        Me.ribHomeGridActive = New Elegant.Ui.ToggleButton()
        Me.ribHomeGridColor = New Elegant.Ui.ComboBox()
        Me.Panel2 = New Elegant.Ui.Panel()
        Me.ribHomeGridHeight = New Elegant.Ui.TextBox()
        Me.ribHomeGridWidth = New Elegant.Ui.TextBox()
        Me.Label2 = New Elegant.Ui.Label()
        Me.Label1 = New Elegant.Ui.Label()
        CType(Me.RibbonGroup35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GallerySelectPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GallerySelectPage.Popup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GalleryElements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GalleryElements.Popup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribGridPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RibbonGroup35
        '
        Me.RibbonGroup35.Controls.Add(Me.ButtonNewPage)
        Me.RibbonGroup35.Controls.Add(Me.GallerySelectPage)
        Me.RibbonGroup35.Controls.Add(Me.ButtonManagePage)
        Me.RibbonGroup35.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup35, "RibbonGroup35")
        Me.RibbonGroup35.Name = "RibbonGroup35"
        '
        'ButtonNewPage
        '
        Me.ButtonNewPage.Id = "5c66350a-91dd-461b-aa83-348c0b444063"
        Me.ButtonNewPage.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButtonNewPage.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ButtonNewPage, "ButtonNewPage")
        Me.ButtonNewPage.Name = "ButtonNewPage"
        '
        'GallerySelectPage
        '
        Me.GallerySelectPage.CommandName = "PageList"
        Me.GallerySelectPage.Id = "fb70d477-55c0-415c-a8a5-898dde845e5f"
        Me.GallerySelectPage.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupGalleryInformativenessLevel:DropDownLargeImageWithText"
        Me.GallerySelectPage.ItemDrawMode = Elegant.Ui.GalleryItemDrawMode.OwnerDrawFixed
        Me.GallerySelectPage.ItemHeight = 300
        Me.GallerySelectPage.ItemWidth = 300
        Me.GallerySelectPage.MaximumItemsInRowCount = 3
        Me.GallerySelectPage.PopupMaximumItemsInRowCount = 3
        Me.GallerySelectPage.PopupMinimumItemsInRowCount = 3
        Me.GallerySelectPage.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("GallerySelectPage.LargeImages.Images"), System.Drawing.Image))})
        Me.GallerySelectPage.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("GallerySelectPage.SmallImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.GallerySelectPage, "GallerySelectPage")
        Me.GallerySelectPage.Name = "GallerySelectPage"
        Me.GallerySelectPage.Popup.KeepPopupsWithOffsetPlacementWithinPlacementArea = False
        Me.GallerySelectPage.Popup.PlacementMode = Elegant.Ui.PopupPlacementMode.AutomaticWithFallback
        Me.GallerySelectPage.Popup.Size = New System.Drawing.Size(100, 100)
        '
        'ButtonManagePage
        '
        Me.ButtonManagePage.Id = "51be1d1d-894c-4685-b6e6-ef8c0f0de82e"
        Me.ButtonManagePage.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButtonManagePage.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ButtonManagePage, "ButtonManagePage")
        Me.ButtonManagePage.Name = "ButtonManagePage"
        '
        'RibbonGroup2
        '
        Me.RibbonGroup2.Controls.Add(Me.GalleryElements)
        Me.RibbonGroup2.Controls.Add(Me.ButPageProperties)
        Me.RibbonGroup2.Controls.Add(Me.ribHomeCustomCode)
        Me.RibbonGroup2.Controls.Add(New Elegant.Ui.Separator())
        Me.RibbonGroup2.Controls.Add(Me.ButDeviceDetection)
        Me.RibbonGroup2.Controls.Add(Me.ButPassword)
        Me.RibbonGroup2.Controls.Add(Me.Separator11)
        Me.RibbonGroup2.Controls.Add(Me.ribHomeRefresh)
        Me.RibbonGroup2.Controls.Add(Me.ribHomeReload)
        Me.RibbonGroup2.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup2, "RibbonGroup2")
        Me.RibbonGroup2.Name = "RibbonGroup2"
        '
        'GalleryElements
        '
        Me.GalleryElements.Id = "a2190ca6-222b-4140-b1ad-015853082a6a"
        Me.GalleryElements.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupGalleryInformativenessLevel:DropDownLargeImageWithText"
        Me.GalleryElements.ItemDrawMode = Elegant.Ui.GalleryItemDrawMode.OwnerDrawFixed
        Me.GalleryElements.ItemHeight = 66
        Me.GalleryElements.ItemWidth = 85
        Me.GalleryElements.MaximumItemsInRowCount = 4
        Me.GalleryElements.PopupMaximumItemsInRowCount = 8
        Me.GalleryElements.PopupMinimumItemsInRowCount = 8
        Me.GalleryElements.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("GalleryElements.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.GalleryElements, "GalleryElements")
        Me.GalleryElements.Name = "GalleryElements"
        Me.GalleryElements.Popup.KeepPopupsWithOffsetPlacementWithinPlacementArea = False
        Me.GalleryElements.Popup.PlacementMode = Elegant.Ui.PopupPlacementMode.AutomaticWithFallback
        Me.GalleryElements.Popup.Size = New System.Drawing.Size(100, 100)
        '
        'ButPageProperties
        '
        Me.ButPageProperties.Id = "c20007aa-cf75-4c19-a3d2-b1d06a38a9c5"
        Me.ButPageProperties.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:LargeImageWithText"
        Me.ButPageProperties.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButPageProperties.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ButPageProperties, "ButPageProperties")
        Me.ButPageProperties.Name = "ButPageProperties"
        Me.ButPageProperties.TabStop = False
        '
        'ribHomeCustomCode
        '
        Me.ribHomeCustomCode.Id = "8d4a482a-73c3-46c3-9325-176a62c78cbc"
        Me.ribHomeCustomCode.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeCustomCode.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomeCustomCode, "ribHomeCustomCode")
        Me.ribHomeCustomCode.Name = "ribHomeCustomCode"
        '
        'ButDeviceDetection
        '
        Me.ButDeviceDetection.Id = "3dbc0b71-4845-4926-a566-4bdac2fcefd7"
        Me.ButDeviceDetection.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:LargeImageWithText"
        Me.ButDeviceDetection.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButDeviceDetection.LargeImages.Images"), System.Drawing.Image))})
        Me.ButDeviceDetection.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButDeviceDetection.SmallImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ButDeviceDetection, "ButDeviceDetection")
        Me.ButDeviceDetection.Name = "ButDeviceDetection"
        '
        'ButPassword
        '
        Me.ButPassword.Id = "d18f9999-f0c8-4353-b47d-fb102c22551e"
        Me.ButPassword.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:LargeImageWithText"
        Me.ButPassword.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButPassword.LargeImages.Images"), System.Drawing.Image))})
        Me.ButPassword.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButPassword.SmallImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ButPassword, "ButPassword")
        Me.ButPassword.Name = "ButPassword"
        '
        'Separator11
        '
        Me.Separator11.Id = "45448703-f81e-4d5f-9ee5-0054bba295ee"
        resources.ApplyResources(Me.Separator11, "Separator11")
        Me.Separator11.Name = "Separator11"
        '
        'ribHomeRefresh
        '
        Me.ribHomeRefresh.Id = "c1147cd6-e8fc-42e7-b165-733dd1fcecad"
        Me.ribHomeRefresh.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeRefresh.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomeRefresh, "ribHomeRefresh")
        Me.ribHomeRefresh.Name = "ribHomeRefresh"
        '
        'ribHomeReload
        '
        Me.ribHomeReload.Id = "17636de9-a8b4-4252-beff-15bd729a1c28"
        Me.ribHomeReload.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeReload.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomeReload, "ribHomeReload")
        Me.ribHomeReload.Name = "ribHomeReload"
        '
        'ribGridPanel
        '
        Me.ribGridPanel.Controls.Add(Me.ribHomeGridVisible)
        Me.ribGridPanel.Controls.Add(Me.ribHomeGridActive)
        Me.ribGridPanel.Controls.Add(Me.ribHomeGridColor)
        Me.ribGridPanel.Controls.Add(Me.Panel2)
        Me.ribGridPanel.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.ribGridPanel, "ribGridPanel")
        Me.ribGridPanel.Name = "ribGridPanel"
        '
        'ribHomeGridVisible
        '
        Me.ribHomeGridVisible.Id = "372970b8-9175-43fe-bb72-f3117be68e18"
        Me.ribHomeGridVisible.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.ribHomeGridVisible.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeGridVisible.SmallImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomeGridVisible, "ribHomeGridVisible")
        Me.ribHomeGridVisible.Name = "ribHomeGridVisible"
        '
        'ribHomeGridActive
        '
        Me.ribHomeGridActive.Id = "71e09ec5-d97f-4bf0-9e1f-b7a7b4c9a074"
        Me.ribHomeGridActive.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.ribHomeGridActive.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeGridActive.SmallImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomeGridActive, "ribHomeGridActive")
        Me.ribHomeGridActive.Name = "ribHomeGridActive"
        '
        'ribHomeGridColor
        '
        Me.ribHomeGridColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ribHomeGridColor.Editable = False
        Me.ribHomeGridColor.FormattingEnabled = False
        Me.ribHomeGridColor.Id = "94dd6a0e-d10a-4503-b2ae-c93243399cb5"
        Me.ribHomeGridColor.TextEditorWidth = 18
        resources.ApplyResources(Me.ribHomeGridColor, "ribHomeGridColor")
        Me.ribHomeGridColor.Name = "ribHomeGridColor"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.ribHomeGridHeight)
        Me.Panel2.Controls.Add(Me.ribHomeGridWidth)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'ribHomeGridHeight
        '
        Me.ribHomeGridHeight.Id = "31e05baa-9cdd-44c6-9e39-abf2841895a4"
        Me.ribHomeGridHeight.TextEditorWidth = 30
        resources.ApplyResources(Me.ribHomeGridHeight, "ribHomeGridHeight")
        Me.ribHomeGridHeight.Name = "ribHomeGridHeight"
        '
        'ribHomeGridWidth
        '
        Me.ribHomeGridWidth.Id = "36e48874-4e29-401e-9bdf-0a82738c442c"
        Me.ribHomeGridWidth.TextEditorWidth = 30
        resources.ApplyResources(Me.ribHomeGridWidth, "ribHomeGridWidth")
        Me.ribHomeGridWidth.Name = "ribHomeGridWidth"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'RibPageTab
        '
        Me.Controls.Add(Me.RibbonGroup35)
        Me.Controls.Add(Me.RibbonGroup2)
        Me.Controls.Add(Me.ribGridPanel)
        resources.ApplyResources(Me, "pageTab")
        Me.KeyTip = Nothing
        Me.Name = "pageTab"
        CType(Me.RibbonGroup35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GallerySelectPage.Popup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GallerySelectPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GalleryElements.Popup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GalleryElements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribGridPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents RibbonGroup35 As Elegant.Ui.RibbonGroup
    Private WithEvents ButtonNewPage As Elegant.Ui.Button
    Private WithEvents GallerySelectPage As Elegant.Ui.Gallery
    Private WithEvents ButtonManagePage As Elegant.Ui.Button
    Private WithEvents RibbonGroup2 As Elegant.Ui.RibbonGroup
    Private WithEvents GalleryElements As Elegant.Ui.Gallery
    Private WithEvents ButPageProperties As Elegant.Ui.Button
    Private WithEvents ribHomeCustomCode As Elegant.Ui.Button
    Private WithEvents ButDeviceDetection As Elegant.Ui.Button
    Private WithEvents ButPassword As Elegant.Ui.Button
    Private WithEvents Separator11 As Elegant.Ui.Separator
    Private WithEvents ribHomeRefresh As Elegant.Ui.Button
    Private WithEvents ribHomeReload As Elegant.Ui.Button
    Private WithEvents ribGridPanel As Elegant.Ui.RibbonGroup
    Private WithEvents ribHomeGridVisible As Elegant.Ui.ToggleButton
    Private WithEvents ribHomeGridActive As Elegant.Ui.ToggleButton
    Private WithEvents ribHomeGridColor As Elegant.Ui.ComboBox
    Private WithEvents Panel2 As Elegant.Ui.Panel
    Private WithEvents ribHomeGridHeight As Elegant.Ui.TextBox
    Private WithEvents ribHomeGridWidth As Elegant.Ui.TextBox
    Private WithEvents Label2 As Elegant.Ui.Label
    Private WithEvents Label1 As Elegant.Ui.Label
End Class
