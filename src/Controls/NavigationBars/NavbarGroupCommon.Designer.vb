Namespace Controls.NavigationBars
Partial Class NavbarGroupCommon
    Inherits Elegant.Ui.NavigationBarGroup

#Region "Components"
    Private _NavigationBarGroupItemsContainerCommon As New Elegant.Ui.NavigationBarGroupItemsContainer
#End Region

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NavbarGroupCommon))
        CType(Me.NavigationBarGroupItemsContainerCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentControl = Me.NavigationBarGroupItemsContainerCommon
        Me.Title = "Common"
        '
        'NavigationBarGroupItemsContainerCommon
        '
        Me.NavigationBarGroupItemsContainerCommon.Id = "3dbfb3e0-33eb-4437-bda1-e9b5d31d2333"
        Me.NavigationBarGroupItemsContainerCommon.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjPage, Me.ribObjText, Me.ribObjImage, Me.ribObjButton, Me.ribObjMenu, Me.ribObjLabel, Me.ribObjNavBar})
        resources.ApplyResources(Me.NavigationBarGroupItemsContainerCommon, "NavigationBarGroupItemsContainerCommon")
        Me.NavigationBarGroupItemsContainerCommon.Name = "NavigationBarGroupItemsContainerCommon"
        '
        'ribObjPage
        '
        Me.ribObjPage.Id = "21014f47-4e13-4a3c-a1c4-63c4356cf230"
        Me.ribObjPage.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjPage.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjPage, "ribObjPage")
        Me.ribObjPage.Name = "ribObjPage"
        Me.ribObjPage.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjPage.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjText
        '
        Me.ribObjText.Id = "034ee168-31b2-43f0-a3db-d91cd5379f6a"
        Me.ribObjText.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjText.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjText, "ribObjText")
        Me.ribObjText.Name = "ribObjText"
        Me.ribObjText.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjText.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjImage
        '
        Me.ribObjImage.Id = "6d2de4c0-33e1-48fe-a949-107e866aca1d"
        Me.ribObjImage.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjImage.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjImage, "ribObjImage")
        Me.ribObjImage.Name = "ribObjImage"
        Me.ribObjImage.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjImage.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjButton
        '
        Me.ribObjButton.Id = "ddadfe7f-cb0c-4c24-9c22-d4249f7ea175"
        Me.ribObjButton.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjButton.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjButton, "ribObjButton")
        Me.ribObjButton.Name = "ribObjButton"
        Me.ribObjButton.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjButton.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjMenu
        '
        resources.ApplyResources(Me.ribObjMenu, "ribObjMenu")
        Me.ribObjMenu.Id = "487ecae4-848d-4ecb-886e-0c8ba72e5cbe"
        Me.ribObjMenu.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjMenu.LargeImages.Images"), System.Drawing.Image))})
        Me.ribObjMenu.Name = "ribObjMenu"
        Me.ribObjMenu.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjMenu.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjLabel
        '
        Me.ribObjLabel.Id = "fcb9ed7c-e09a-4cee-b21f-0db0a2789f45"
        Me.ribObjLabel.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjLabel.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjLabel, "ribObjLabel")
        Me.ribObjLabel.Name = "ribObjLabel"
        Me.ribObjLabel.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjLabel.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjNavBar
        '
        Me.ribObjNavBar.Id = "7cb8f339-516f-433a-8183-3145541d64e0"
        Me.ribObjNavBar.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjNavBar.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjNavBar, "ribObjNavBar")
        Me.ribObjNavBar.Name = "ribObjNavBar"
        Me.ribObjNavBar.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjNavBar.SmallImages.Images"), System.Drawing.Image))})
        CType(Me.NavigationBarGroupItemsContainerCommon, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#Region "Items"
    Public WithEvents ribObjPage As New Elegant.Ui.NavigationBarItem
    Public WithEvents ribObjText As New Elegant.Ui.NavigationBarItem
    Public WithEvents ribObjImage As New Elegant.Ui.NavigationBarItem
    Public WithEvents ribObjButton As New Elegant.Ui.NavigationBarItem
    Public WithEvents ribObjMenu As New Elegant.Ui.NavigationBarItem
    Public WithEvents ribObjLabel As New Elegant.Ui.NavigationBarItem
    Public WithEvents ribObjNavBar As New Elegant.Ui.NavigationBarItem

#End Region

End Class
End Namespace
