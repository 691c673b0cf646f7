<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<System.ComponentModel.DesignerCategory("UserControl")>
Partial Class RibProjectTab
    Inherits Elegant.Ui.RibbonTabPage

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibProjectTab))
        Me.ribBrowserAlignGrp = New Elegant.Ui.RibbonGroup()
        Me.ribProjectLeft = New Elegant.Ui.ToggleButton()
        Me.ribProjectCenter = New Elegant.Ui.ToggleButton()
        Me.ribProjectRight = New Elegant.Ui.ToggleButton()
        Me.RibbonGroup16 = New Elegant.Ui.RibbonGroup()
        Me.ribProjectHomepageLABEL = New Elegant.Ui.Label()
        Me.ribProjectHomepage = New Elegant.Ui.ComboBox()
        Me.Separator10 = New Elegant.Ui.Separator()
        Me.ribProjectIndexLABEL = New Elegant.Ui.Label()
        Me.ribProjectIndex = New Elegant.Ui.ComboBox()
        Me.RibbonGroup18 = New Elegant.Ui.RibbonGroup()
        Me.ribProjectFTP = New Elegant.Ui.Button()
        Me.RibbonGroup21 = New Elegant.Ui.RibbonGroup()
        Me.ribProjectBackupCreator = New Elegant.Ui.Button()
        Me.RibbonGroup31 = New Elegant.Ui.RibbonGroup()
        Me.GalleryPalette = New Elegant.Ui.Gallery()
        Me.ButManagePalette = New Elegant.Ui.Button()
        Me.ButModifyPaletteColors = New Elegant.Ui.Button()
        Me.RibbonGroupCookies = New Elegant.Ui.RibbonGroup()
        Me.ButCookiesBanner = New Elegant.Ui.Button()
        CType(Me.ribBrowserAlignGrp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GalleryPalette, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GalleryPalette.Popup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroupCookies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ribBrowserAlignGrp
        '
        Me.ribBrowserAlignGrp.Controls.Add(Me.ribProjectLeft)
        Me.ribBrowserAlignGrp.Controls.Add(Me.ribProjectCenter)
        Me.ribBrowserAlignGrp.Controls.Add(Me.ribProjectRight)
        Me.ribBrowserAlignGrp.DialogLauncherButtonEnabled = False
        Me.ribBrowserAlignGrp.DialogLauncherButtonVisible = False
        Me.ribBrowserAlignGrp.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.ribBrowserAlignGrp, "ribBrowserAlignGrp")
        Me.ribBrowserAlignGrp.Name = "ribBrowserAlignGrp"
        '
        'ribProjectLeft
        '
        Me.ribProjectLeft.Id = "3c47f864-958b-462a-af20-9cb256701c85"
        Me.ribProjectLeft.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribProjectLeft.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribProjectLeft, "ribProjectLeft")
        Me.ribProjectLeft.Name = "ribProjectLeft"
        Me.ribProjectLeft.RadioGroupName = "pagepos"
        '
        'ribProjectCenter
        '
        Me.ribProjectCenter.Id = "cff42161-d72c-41cf-9d10-68dc6b36509f"
        Me.ribProjectCenter.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribProjectCenter.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribProjectCenter, "ribProjectCenter")
        Me.ribProjectCenter.Name = "ribProjectCenter"
        Me.ribProjectCenter.RadioGroupName = "pagepos"
        '
        'ribProjectRight
        '
        Me.ribProjectRight.Id = "b08145a6-fce1-4a71-9b74-3f000434fe03"
        Me.ribProjectRight.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribProjectRight.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribProjectRight, "ribProjectRight")
        Me.ribProjectRight.Name = "ribProjectRight"
        Me.ribProjectRight.RadioGroupName = "pagepos"
        '
        'RibbonGroup16
        '
        Me.RibbonGroup16.Controls.Add(Me.ribProjectHomepageLABEL)
        Me.RibbonGroup16.Controls.Add(Me.ribProjectHomepage)
        Me.RibbonGroup16.Controls.Add(Me.Separator10)
        Me.RibbonGroup16.Controls.Add(Me.ribProjectIndexLABEL)
        Me.RibbonGroup16.Controls.Add(Me.ribProjectIndex)
        Me.RibbonGroup16.DialogLauncherButtonEnabled = False
        Me.RibbonGroup16.DialogLauncherButtonVisible = False
        Me.RibbonGroup16.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroup16, "RibbonGroup16")
        Me.RibbonGroup16.Name = "RibbonGroup16"
        '
        'ribProjectHomepageLABEL
        '
        resources.ApplyResources(Me.ribProjectHomepageLABEL, "ribProjectHomepageLABEL")
        Me.ribProjectHomepageLABEL.Name = "ribProjectHomepageLABEL"
        Me.ribProjectHomepageLABEL.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ribProjectHomepage
        '
        Me.ribProjectHomepage.Editable = False
        Me.ribProjectHomepage.FormattingEnabled = False
        Me.ribProjectHomepage.Id = "e1dffd08-2b07-42a5-9298-35399ec5a139"
        resources.ApplyResources(Me.ribProjectHomepage, "ribProjectHomepage")
        Me.ribProjectHomepage.Name = "ribProjectHomepage"
        '
        'Separator10
        '
        Me.Separator10.Id = "4aac1490-76f9-400c-8fd7-3c95c445915d"
        resources.ApplyResources(Me.Separator10, "Separator10")
        Me.Separator10.Name = "Separator10"
        '
        'ribProjectIndexLABEL
        '
        resources.ApplyResources(Me.ribProjectIndexLABEL, "ribProjectIndexLABEL")
        Me.ribProjectIndexLABEL.Name = "ribProjectIndexLABEL"
        Me.ribProjectIndexLABEL.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ribProjectIndex
        '
        Me.ribProjectIndex.Editable = False
        Me.ribProjectIndex.FormattingEnabled = False
        Me.ribProjectIndex.Id = "f3901e9b-fa43-4cf8-9731-17ef5b85763c"
        resources.ApplyResources(Me.ribProjectIndex, "ribProjectIndex")
        Me.ribProjectIndex.Name = "ribProjectIndex"
        Me.ribProjectIndex.TextEditorWidth = 130
        '
        'RibbonGroup18
        '
        Me.RibbonGroup18.Controls.Add(Me.ribProjectFTP)
        Me.RibbonGroup18.DialogLauncherButtonEnabled = False
        Me.RibbonGroup18.DialogLauncherButtonVisible = False
        Me.RibbonGroup18.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroup18, "RibbonGroup18")
        Me.RibbonGroup18.Name = "RibbonGroup18"
        '
        'ribProjectFTP
        '
        Me.ribProjectFTP.Id = "4e7ee12b-3c0f-4f1c-9ebe-ee2f794d5f04"
        Me.ribProjectFTP.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribProjectFTP.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribProjectFTP, "ribProjectFTP")
        Me.ribProjectFTP.Name = "ribProjectFTP"
        '
        'RibbonGroup21
        '
        Me.RibbonGroup21.Controls.Add(Me.ribProjectBackupCreator)
        Me.RibbonGroup21.DialogLauncherButtonVisible = False
        Me.RibbonGroup21.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroup21, "RibbonGroup21")
        Me.RibbonGroup21.Name = "RibbonGroup21"
        '
        'ribProjectBackupCreator
        '
        Me.ribProjectBackupCreator.Id = "335dd01d-9b71-442b-b9bf-91e622b223f3"
        Me.ribProjectBackupCreator.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribProjectBackupCreator.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribProjectBackupCreator, "ribProjectBackupCreator")
        Me.ribProjectBackupCreator.Name = "ribProjectBackupCreator"
        '
        'RibbonGroup31
        '
        Me.RibbonGroup31.Controls.Add(Me.GalleryPalette)
        Me.RibbonGroup31.Controls.Add(Me.ButModifyPaletteColors)
        Me.RibbonGroup31.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup31, "RibbonGroup31")
        Me.RibbonGroup31.Name = "RibbonGroup31"
        '
        'GalleryPalette
        '
        resources.ApplyResources(Me.GalleryPalette, "GalleryPalette")
        Me.GalleryPalette.Id = "b555cbf2-c3f3-408d-9bba-e299508683fd"
        Me.GalleryPalette.ItemDrawMode = Elegant.Ui.GalleryItemDrawMode.TextAndImage
        Me.GalleryPalette.ItemHeight = 66
        Me.GalleryPalette.ItemWidth = 90
        Me.GalleryPalette.MaximumItemsInRowCount = 4
        Me.GalleryPalette.MinimumItemsInRowCount = 4
        Me.GalleryPalette.Name = "GalleryPalette"
        '
        'GalleryPalette.Popup
        '
        Me.GalleryPalette.Popup.Items.AddRange(New System.Windows.Forms.Control() {Me.ButManagePalette})
        Me.GalleryPalette.Popup.KeepPopupsWithOffsetPlacementWithinPlacementArea = False
        Me.GalleryPalette.Popup.PlacementMode = Elegant.Ui.PopupPlacementMode.Bottom
        Me.GalleryPalette.Popup.Size = New System.Drawing.Size(100, 100)
        Me.GalleryPalette.PopupMaximumItemsInRowCount = 4
        Me.GalleryPalette.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("GalleryPalette.SmallImages.Images"), System.Drawing.Image))})
        '
        'ButManagePalette
        '
        Me.ButManagePalette.Id = "8361d250-a35a-4f26-83d7-5dfa00cd1d4f"
        resources.ApplyResources(Me.ButManagePalette, "ButManagePalette")
        Me.ButManagePalette.Name = "ButManagePalette"
        Me.ButManagePalette.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButManagePalette.SmallImages.Images"), System.Drawing.Image))})
        '
        'ButModifyPaletteColors
        '
        Me.ButModifyPaletteColors.Id = "666ba4b3-033f-458a-9432-9c5018452a61"
        Me.ButModifyPaletteColors.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButModifyPaletteColors.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ButModifyPaletteColors, "ButModifyPaletteColors")
        Me.ButModifyPaletteColors.Name = "ButModifyPaletteColors"
        '
        'RibbonGroupCookies
        '
        Me.RibbonGroupCookies.Controls.Add(Me.ButCookiesBanner)
        Me.RibbonGroupCookies.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroupCookies, "RibbonGroupCookies")
        Me.RibbonGroupCookies.Name = "RibbonGroupCookies"
        '
        'ButCookiesBanner
        '
        Me.ButCookiesBanner.Id = "5faa3134-5f8d-42a2-81f1-4a7a8309f219"
        Me.ButCookiesBanner.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ButCookiesBanner.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ButCookiesBanner, "ButCookiesBanner")
        Me.ButCookiesBanner.Name = "ButCookiesBanner"
        '
        'projectTab
        '
        Me.Controls.Add(Me.ribBrowserAlignGrp)
        Me.Controls.Add(Me.RibbonGroup16)
        Me.Controls.Add(Me.RibbonGroup18)
        Me.Controls.Add(Me.RibbonGroup21)
        Me.Controls.Add(Me.RibbonGroup31)
        Me.Controls.Add(Me.RibbonGroupCookies)
        resources.ApplyResources(Me, "projectTab")
        Me.KeyTip = Nothing
        Me.Name = "projectTab"
        CType(Me.ribBrowserAlignGrp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GalleryPalette.Popup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GalleryPalette, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroupCookies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents ribBrowserAlignGrp As Elegant.Ui.RibbonGroup

    Private WithEvents ribProjectLeft As Elegant.Ui.ToggleButton
    Private WithEvents ribProjectCenter As Elegant.Ui.ToggleButton
    Private WithEvents ribProjectRight As Elegant.Ui.ToggleButton

    Private WithEvents RibbonGroup16 As Elegant.Ui.RibbonGroup
    Private WithEvents ribProjectHomepageLABEL As Elegant.Ui.Label
    Private WithEvents ribProjectHomepage As Elegant.Ui.ComboBox
    Private WithEvents Separator10 As Elegant.Ui.Separator
    Private WithEvents ribProjectIndexLABEL As Elegant.Ui.Label
    Private WithEvents ribProjectIndex As Elegant.Ui.ComboBox

    Private WithEvents RibbonGroup18 As Elegant.Ui.RibbonGroup
    Private WithEvents ribProjectFTP As Elegant.Ui.Button

    Private WithEvents RibbonGroup21 As Elegant.Ui.RibbonGroup
    Private WithEvents ribProjectBackupCreator As Elegant.Ui.Button

    Private WithEvents RibbonGroup31 As Elegant.Ui.RibbonGroup
    Private WithEvents GalleryPalette As Elegant.Ui.Gallery
    Private WithEvents ButManagePalette As Elegant.Ui.Button
    Private WithEvents ButModifyPaletteColors As Elegant.Ui.Button
    Private WithEvents RibbonGroupCookies As Elegant.Ui.RibbonGroup
    Private WithEvents ButCookiesBanner As Elegant.Ui.Button

End Class
