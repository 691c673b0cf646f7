Namespace Controls.NavigationBars
Partial Class NavbarGroupMultimedia
    Inherits Elegant.Ui.NavigationBarGroup

    Public ReadOnly Property NavigationBarGroupItemsContainerMultimedia As New _
        Elegant.Ui.NavigationBarGroupItemsContainer

    Public WithEvents ribObjGallery As New Elegant.Ui.NavigationBarItem

    Public WithEvents ribObjDiaporama As New Elegant.Ui.NavigationBarItem

    Public WithEvents ribObjVideo As New Elegant.Ui.NavigationBarItem

    Public WithEvents ribObjSound As New Elegant.Ui.NavigationBarItem

    Public WithEvents ribObjGoogleMap As New Elegant.Ui.NavigationBarItem

    Public WithEvents ribObjYoutube As New Elegant.Ui.NavigationBarItem


    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager =
                (New System.ComponentModel.ComponentResourceManager(
                GetType(NavbarGroupMultimedia)))
        CType(Me.NavigationBarGroupItemsContainerMultimedia,
                System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Me
        '
        Me.ContentControl = Me.NavigationBarGroupItemsContainerMultimedia
        Me.Expanded = False
        Me.Title = "Multimedia"
        '
        'NavigationBarGroupItemsContainerMultimedia
        '
        Me.NavigationBarGroupItemsContainerMultimedia.Id =
                "c1654b7f-c99b-4e51-b36e-26a6cec7559c"
        Me.NavigationBarGroupItemsContainerMultimedia.Items.AddRange(
                New Elegant.Ui.NavigationBarItem() {
                    Me.ribObjGallery,
                    Me.ribObjDiaporama, Me.ribObjVideo, Me.ribObjSound, Me.ribObjGoogleMap,
                    Me.ribObjYoutube})
        resources.ApplyResources(Me.NavigationBarGroupItemsContainerMultimedia,
                "NavigationBarGroupItemsContainerMultimedia")
        Me.NavigationBarGroupItemsContainerMultimedia.Name =
                "NavigationBarGroupItemsContainerMultimedia"
        '
        'ribObjGallery
        '
        resources.ApplyResources(Me.ribObjGallery, "ribObjGallery")
        Me.ribObjGallery.Id = "418a8d6e-bc13-4410-a566-1275adb8f3f0"
        Me.ribObjGallery.LargeImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal",
                                                CType(resources.GetObject("ribObjGallery.LargeImages.Images"), System.Drawing.Image))})
        Me.ribObjGallery.Name = "ribObjGallery"
        Me.ribObjGallery.SmallImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal",
                                                CType(resources.GetObject("ribObjGallery.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjDiaporama
        '
        Me.ribObjDiaporama.Id = "4e402849-f701-44dd-ade8-d90fb7ea8179"
        Me.ribObjDiaporama.LargeImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {
                    New Elegant.Ui.ControlImage("Normal",
                                        CType(resources.GetObject("ribObjDiaporama.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjDiaporama, "ribObjDiaporama")
        Me.ribObjDiaporama.Name = "ribObjDiaporama"
        Me.ribObjDiaporama.SmallImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {
                    New Elegant.Ui.ControlImage("Normal",
                                        CType(resources.GetObject("ribObjDiaporama.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjVideo
        '
        Me.ribObjVideo.Id = "055b6e58-86f3-4e4a-9a74-ab5b81bc4134"
        Me.ribObjVideo.LargeImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal",
                                                CType(resources.GetObject("ribObjVideo.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjVideo, "ribObjVideo")
        Me.ribObjVideo.Name = "ribObjVideo"
        Me.ribObjVideo.SmallImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal",
                                                CType(resources.GetObject("ribObjVideo.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjSound
        '
        Me.ribObjSound.Id = "315c315f-2d99-4e8a-815a-30ccd5640ffe"
        Me.ribObjSound.LargeImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal",
                                                CType(resources.GetObject("ribObjSound.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjSound, "ribObjSound")
        Me.ribObjSound.Name = "ribObjSound"
        Me.ribObjSound.SmallImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal",
                                                CType(resources.GetObject("ribObjSound.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjGoogleMap
        '
        Me.ribObjGoogleMap.Id = "7578c14d-454a-4ead-9a22-7e0ae60ca89b"
        Me.ribObjGoogleMap.LargeImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {
                    New Elegant.Ui.ControlImage("Normal",
                                        CType(resources.GetObject("ribObjGoogleMap.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjGoogleMap, "ribObjGoogleMap")
        Me.ribObjGoogleMap.Name = "ribObjGoogleMap"
        Me.ribObjGoogleMap.SmallImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {
                    New Elegant.Ui.ControlImage("Normal",
                                        CType(resources.GetObject("ribObjGoogleMap.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjYoutube
        '
        Me.ribObjYoutube.Id = "e149fbf8-7d26-418e-94dc-9144e41eec93"
        Me.ribObjYoutube.LargeImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal",
                                                CType(resources.GetObject("ribObjYoutube.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjYoutube, "ribObjYoutube")
        Me.ribObjYoutube.Name = "ribObjYoutube"
        Me.ribObjYoutube.SmallImages.Images.AddRange(
                New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal",
                                                CType(resources.GetObject("ribObjYoutube.SmallImages.Images"), System.Drawing.Image))})
        CType(Me.NavigationBarGroupItemsContainerMultimedia,
                System.ComponentModel.ISupportInitialize).EndInit()

    End Sub


End Class
End Namespace
