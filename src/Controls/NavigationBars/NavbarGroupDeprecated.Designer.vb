Imports Elegant.Ui

Namespace Controls.NavigationBars
    Partial Class NavbarGroupDeprecated
        Inherits NavigationBarGroup

        Private _NavigationBarGroupItemsContainerDeprecated As New Elegant.Ui.NavigationBarGroupItemsContainer
        Public ReadOnly Property NavigationBarGroupItemsContainerDeprecated As NavigationBarGroupItemsContainer
            Get
                Return Me._NavigationBarGroupItemsContainerDeprecated
            End Get
        End Property
        Public WithEvents ribObjButtonOld As New Elegant.Ui.NavigationBarItem
        Public WithEvents ribObjBlogDeprecated As New Elegant.Ui.NavigationBarItem
        Public WithEvents ribObjCalendarDeprecated As New Elegant.Ui.NavigationBarItem
        Public WithEvents ribObjFormDeprecated As New Elegant.Ui.NavigationBarItem
        Public WithEvents ribObjFormFieldDeprecated As New Elegant.Ui.NavigationBarItem
        Public WithEvents ribObjGalleryDeprecated As New Elegant.Ui.NavigationBarItem
        Public WithEvents ribObjMenuDeprecated As New Elegant.Ui.NavigationBarItem

        Private Sub InitializeComponent()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NavbarGroupDeprecated))
            CType(Me.NavigationBarGroupItemsContainerDeprecated, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.ContentControl = Me.NavigationBarGroupItemsContainerDeprecated
            Me.Expanded = False
            Me.Title = "Old (V.6)"
            '
            'NavigationBarGroupItemsContainerDeprecated
            '
            Me.NavigationBarGroupItemsContainerDeprecated.Id = "e9aadce5-2efc-4eeb-9833-48b311a83bb1"
            Me.NavigationBarGroupItemsContainerDeprecated.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjButtonOld, Me.ribObjBlogDeprecated, Me.ribObjCalendarDeprecated, Me.ribObjFormDeprecated, Me.ribObjFormFieldDeprecated, Me.ribObjGalleryDeprecated, Me.ribObjMenuDeprecated})
            resources.ApplyResources(Me.NavigationBarGroupItemsContainerDeprecated, "NavigationBarGroupItemsContainerDeprecated")
            Me.NavigationBarGroupItemsContainerDeprecated.Name = "NavigationBarGroupItemsContainerDeprecated"
            '
            'ribObjButtonOld
            '
            Me.ribObjButtonOld.Id = "c961d104-47b4-4649-bd26-b01a1ceb85eb"
            Me.ribObjButtonOld.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjButtonOld.LargeImages.Images"), System.Drawing.Image))})
            resources.ApplyResources(Me.ribObjButtonOld, "ribObjButtonOld")
            Me.ribObjButtonOld.Name = "ribObjButtonOld"
            Me.ribObjButtonOld.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjButtonOld.SmallImages.Images"), System.Drawing.Image))})
            '
            'ribObjBlogDeprecated
            '
            Me.ribObjBlogDeprecated.Id = "7150b1b4-aaa2-48fb-b5e7-6df94567c2a6"
            Me.ribObjBlogDeprecated.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjBlogDeprecated.LargeImages.Images"), System.Drawing.Image))})
            resources.ApplyResources(Me.ribObjBlogDeprecated, "ribObjBlogDeprecated")
            Me.ribObjBlogDeprecated.Name = "ribObjBlogDeprecated"
            Me.ribObjBlogDeprecated.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjBlogDeprecated.SmallImages.Images"), System.Drawing.Image))})
            '
            'ribObjCalendarDeprecated
            '
            Me.ribObjCalendarDeprecated.Id = "c7239f8d-7158-484b-a82b-a4769c60c083"
            Me.ribObjCalendarDeprecated.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjCalendarDeprecated.LargeImages.Images"), System.Drawing.Image))})
            resources.ApplyResources(Me.ribObjCalendarDeprecated, "ribObjCalendarDeprecated")
            Me.ribObjCalendarDeprecated.Name = "ribObjCalendarDeprecated"
            Me.ribObjCalendarDeprecated.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjCalendarDeprecated.SmallImages.Images"), System.Drawing.Image))})
            '
            'ribObjFormDeprecated
            '
            Me.ribObjFormDeprecated.Id = "cbd5fde6-6e59-4770-872c-dcbc11c8a72c"
            Me.ribObjFormDeprecated.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjFormDeprecated.LargeImages.Images"), System.Drawing.Image))})
            resources.ApplyResources(Me.ribObjFormDeprecated, "ribObjFormDeprecated")
            Me.ribObjFormDeprecated.Name = "ribObjFormDeprecated"
            Me.ribObjFormDeprecated.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjFormDeprecated.SmallImages.Images"), System.Drawing.Image))})
            '
            'ribObjFormFieldDeprecated
            '
            Me.ribObjFormFieldDeprecated.Id = "f6e3cbd1-2dba-4213-98c2-12676bedbe67"
            Me.ribObjFormFieldDeprecated.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjFormFieldDeprecated.LargeImages.Images"), System.Drawing.Image))})
            resources.ApplyResources(Me.ribObjFormFieldDeprecated, "ribObjFormFieldDeprecated")
            Me.ribObjFormFieldDeprecated.Name = "ribObjFormFieldDeprecated"
            Me.ribObjFormFieldDeprecated.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjFormFieldDeprecated.SmallImages.Images"), System.Drawing.Image))})
            '
            'ribObjGalleryDeprecated
            '
            Me.ribObjGalleryDeprecated.Id = "b7af6ac6-0857-4821-a448-c20881230f6b"
            Me.ribObjGalleryDeprecated.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjGalleryDeprecated.LargeImages.Images"), System.Drawing.Image))})
            resources.ApplyResources(Me.ribObjGalleryDeprecated, "ribObjGalleryDeprecated")
            Me.ribObjGalleryDeprecated.Name = "ribObjGalleryDeprecated"
            Me.ribObjGalleryDeprecated.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjGalleryDeprecated.SmallImages.Images"), System.Drawing.Image))})
            '
            'ribObjMenuDeprecated
            '
            Me.ribObjMenuDeprecated.Id = "8e1d37ef-a6a2-4658-8eb7-7e6405cb45ee"
            Me.ribObjMenuDeprecated.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjMenuDeprecated.LargeImages.Images"), System.Drawing.Image))})
            resources.ApplyResources(Me.ribObjMenuDeprecated, "ribObjMenuDeprecated")
            Me.ribObjMenuDeprecated.Name = "ribObjMenuDeprecated"
            Me.ribObjMenuDeprecated.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjMenuDeprecated.SmallImages.Images"), System.Drawing.Image))})
            CType(Me.NavigationBarGroupItemsContainerDeprecated, System.ComponentModel.ISupportInitialize).EndInit()

        End Sub

    End Class
End Namespace
