Imports Elegant.Ui

Namespace Controls.NavigationBars

Partial Friend Class NavbarGroupData
    Inherits NavigationBarGroup

    Private _NavigationBarGroupItemsContainerData As NavigationBarGroupItemsContainer = New NavigationBarGroupItemsContainer

    Public WithEvents ribObjPaypal As NavigationBarItem = New NavigationBarItem
    Public WithEvents ribObjWeb As NavigationBarItem = New NavigationBarItem
    Public WithEvents ribObjGoogleTranslate As NavigationBarItem = New NavigationBarItem
    Public WithEvents ribObjForm As NavigationBarItem = New NavigationBarItem
    Public WithEvents ribObjCloudElement As NavigationBarItem = New NavigationBarItem

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NavbarGroupData))
        CType(Me.NavigationBarGroupItemsContainerData, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'NavigationBarGroup
        '
        Me.ContentControl = Me.NavigationBarGroupItemsContainerData
        Me.Expanded = False
        Me.Title = "Data"
        '
        'NavigationBarGroupItemsContainerData
        '
        Me.NavigationBarGroupItemsContainerData.Id = "5b985cc7-d480-4e06-a784-b2131f442312"
        Me.NavigationBarGroupItemsContainerData.Items.AddRange(New NavigationBarItem() {Me.ribObjPaypal, Me.ribObjWeb, Me.ribObjGoogleTranslate, Me.ribObjForm, Me.ribObjCloudElement})
        resources.ApplyResources(Me.NavigationBarGroupItemsContainerData, "NavigationBarGroupItemsContainerData")
        Me.NavigationBarGroupItemsContainerData.Name = "NavigationBarGroupItemsContainerData"
        '
        'ribObjPaypal
        '
        Me.ribObjPaypal.Id = "5ff12ee5-4726-4978-93dd-b0e419931876"
        Me.ribObjPaypal.LargeImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjPaypal.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjPaypal, "ribObjPaypal")
        Me.ribObjPaypal.Name = "ribObjPaypal"
        Me.ribObjPaypal.SmallImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjPaypal.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjWeb
        '
        Me.ribObjWeb.Id = "058931eb-8262-490e-a3a0-321a7146eefd"
        Me.ribObjWeb.LargeImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjWeb.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjWeb, "ribObjWeb")
        Me.ribObjWeb.Name = "ribObjWeb"
        Me.ribObjWeb.SmallImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjWeb.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjGoogleTranslate
        '
        Me.ribObjGoogleTranslate.Id = "067cc562-fcff-41bc-81f7-c3f652bc5eb6"
        Me.ribObjGoogleTranslate.LargeImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjGoogleTranslate.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjGoogleTranslate, "ribObjGoogleTranslate")
        Me.ribObjGoogleTranslate.Name = "ribObjGoogleTranslate"
        Me.ribObjGoogleTranslate.SmallImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjGoogleTranslate.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjForm
        '
        Me.ribObjForm.BackColor = System.Drawing.Color.White
        Me.ribObjForm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ribObjForm.Id = "8251060d-0679-4925-8ebe-6b613383c781"
        Me.ribObjForm.LargeImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjForm.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjForm, "ribObjForm")
        Me.ribObjForm.Name = "ribObjForm"
        Me.ribObjForm.SmallImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjForm.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjCloudElement
        '
        Me.ribObjCloudElement.Id = "e88f8282-452b-48ae-a133-75fc14dc10f5"
        Me.ribObjCloudElement.LargeImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjCloudElement.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjCloudElement, "ribObjCloudElement")
        Me.ribObjCloudElement.Name = "ribObjCloudElement"
        Me.ribObjCloudElement.SmallImages.Images.AddRange(New ControlImage() {New ControlImage("Normal", CType(resources.GetObject("ribObjCloudElement.SmallImages.Images"), System.Drawing.Image))})
        CType(Me.NavigationBarGroupItemsContainerData, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class

End Namespace
