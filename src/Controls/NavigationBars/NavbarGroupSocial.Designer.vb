Imports Elegant.Ui
Namespace Controls.NavigationBars
Partial Class NavbarGroupSocial
    Inherits Elegant.Ui.NavigationBarGroup

    Public ReadOnly Property NavigationBarGroupItemsContainerSocial As New Elegant.Ui.NavigationBarGroupItemsContainer
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NavbarGroupSocial))
        CType(Me.NavigationBarGroupItemsContainerSocial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentControl = Me.NavigationBarGroupItemsContainerSocial
        Me.Expanded = False
        Me.Title = "Social"
        '
        'NavigationBarGroupItemsContainerSocial
        '
        Me.NavigationBarGroupItemsContainerSocial.Id = "0cd7eebc-a76e-4af1-a2d1-04f08454e00f"
        Me.NavigationBarGroupItemsContainerSocial.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjBlog, Me.ribObjMessage, Me.ribObjFacebook, Me.ribObjTwitter})
        resources.ApplyResources(Me.NavigationBarGroupItemsContainerSocial, "NavigationBarGroupItemsContainerSocial")
        Me.NavigationBarGroupItemsContainerSocial.Name = "NavigationBarGroupItemsContainerSocial"
        '
        'ribObjBlog
        '
        resources.ApplyResources(Me.ribObjBlog, "ribObjBlog")
        Me.ribObjBlog.Id = "8454765d-2085-4606-8cb6-52e9acb94d3c"
        Me.ribObjBlog.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjBlog.LargeImages.Images"), System.Drawing.Image))})
        Me.ribObjBlog.Name = "ribObjBlog"
        Me.ribObjBlog.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjBlog.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjMessage
        '
        Me.ribObjMessage.Id = "e4a725e1-02d5-4194-83f6-9b55b58bbb79"
        Me.ribObjMessage.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjMessage.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjMessage, "ribObjMessage")
        Me.ribObjMessage.Name = "ribObjMessage"
        Me.ribObjMessage.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjMessage.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjFacebook
        '
        Me.ribObjFacebook.Id = "5670e81d-37c5-4999-8c85-4e723613370d"
        Me.ribObjFacebook.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjFacebook.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjFacebook, "ribObjFacebook")
        Me.ribObjFacebook.Name = "ribObjFacebook"
        Me.ribObjFacebook.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjFacebook.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribObjTwitter
        '
        Me.ribObjTwitter.Id = "e133aacb-537d-470d-9534-b8eec049035b"
        Me.ribObjTwitter.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjTwitter.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjTwitter, "ribObjTwitter")
        Me.ribObjTwitter.Name = "ribObjTwitter"
        Me.ribObjTwitter.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjTwitter.SmallImages.Images"), System.Drawing.Image))})
        CType(Me.NavigationBarGroupItemsContainerSocial, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Public WithEvents ribObjBlog As New Elegant.Ui.NavigationBarItem
    Public WithEvents ribObjMessage As New Elegant.Ui.NavigationBarItem
    Public WithEvents ribObjFacebook As New Elegant.Ui.NavigationBarItem
    Public WithEvents ribObjTwitter As New Elegant.Ui.NavigationBarItem
End Class
End Namespace
