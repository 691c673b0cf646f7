Imports Elegant.Ui
Namespace Controls.NavigationBars
Partial Class NavbarGroupLayout
    Private _NavigationBarGroupItemsContainerLayout As New NavigationBarGroupItemsContainer

    Public WithEvents ribObjPanel As New NavigationBarItem
    Public WithEvents ribObjBox As New NavigationBarItem
    Public WithEvents ribObjLine As New NavigationBarItem
    Public WithEvents ribObjIFrame As New NavigationBarItem
    Public WithEvents ribObjAccordion As New NavigationBarItem
    Public WithEvents ribObjTabCtl As New NavigationBarItem
    Public WithEvents ribObjPopup As New NavigationBarItem
    Public WithEvents ribObjListView As New NavigationBarItem
    Public WithEvents ribObjHeader As New NavigationBarItem
    Public WithEvents ribObjFooter As New NavigationBarItem

    Private Sub InitializeComponent()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(NavbarGroupLayout))

        CType(Me.NavigationBarGroupItemsContainerLayout, System.ComponentModel.ISupportInitialize).BeginInit()

        '
        'NavbarGroupLayout
        '
        Me.ContentControl = Me.NavigationBarGroupItemsContainerLayout
        Me.Title = "Layout"
        '
        'NavigationBarGroupItemsContainerLayout
        '
        Me.NavigationBarGroupItemsContainerLayout.Id = "36e5ef35-ffea-40c3-b4bd-005dfd5c07a3"
        Me.NavigationBarGroupItemsContainerLayout.Items.AddRange(New Elegant.Ui.NavigationBarItem() {Me.ribObjPanel, Me.ribObjBox, Me.ribObjLine, Me.ribObjIFrame, Me.ribObjAccordion, Me.ribObjTabCtl, Me.ribObjPopup, Me.ribObjListView, Me.ribObjHeader, Me.ribObjFooter})
        resources.ApplyResources(Me.NavigationBarGroupItemsContainerLayout, "NavigationBarGroupItemsContainerLayout")
        Me.NavigationBarGroupItemsContainerLayout.Name = "NavigationBarGroupItemsContainerLayout"
        '
        'ribObjPanel
        '
        Me.ribObjPanel.Id = "f8a68a79-3d5e-405f-88f5-8472af1435b2"
        Me.ribObjPanel.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjPanel.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjPanel, "ribObjPanel")
        Me.ribObjPanel.Name = "ribObjPanel"
        Me.ribObjPanel.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjPanel.SmallImages.Images"), System.Drawing.Image))})
        '
        ' ribObjBox
        '
        Me.ribObjBox.Id = "8288ead9-b1a4-4014-b6ce-7892bc0f401f"
        Me.ribObjBox.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjBox.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjBox, "ribObjBox")
        Me.ribObjBox.Name = "ribObjBox"
        Me.ribObjBox.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjBox.SmallImages.Images"), System.Drawing.Image))})
        '
        ' ribObjLine
        '
        Me.ribObjLine.Id = "7dcf776c-5d0c-4179-94a3-0e4064637533"
        Me.ribObjLine.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjLine.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjLine, "ribObjLine")
        Me.ribObjLine.Name = "ribObjLine"
        Me.ribObjLine.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjLine.SmallImages.Images"), System.Drawing.Image))})
        '
        ' ribObjIFrame
        '
        Me.ribObjIFrame.Id = "254315a6-c4e0-4169-b611-04e28910adb9"
        Me.ribObjIFrame.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjIFrame.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjIFrame, "ribObjIFrame")
        Me.ribObjIFrame.Name = "ribObjIFrame"
        Me.ribObjIFrame.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjIFrame.SmallImages.Images"), System.Drawing.Image))})
        '
        ' ribObjAccordion
        '
        Me.ribObjAccordion.Id = "7c2baba0-91d2-41b1-8f6b-a64fdb3496f0"
        Me.ribObjAccordion.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjAccordion.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjAccordion, "ribObjAccordion")
        Me.ribObjAccordion.Name = "ribObjAccordion"
        Me.ribObjAccordion.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjAccordion.SmallImages.Images"), System.Drawing.Image))})
        '
        ' ribObjTabCtl
        '
        Me.ribObjTabCtl.Id = "821e610c-0558-4414-9daa-6938a7faaaf3"
        Me.ribObjTabCtl.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjTabCtl.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjTabCtl, "ribObjTabCtl")
        Me.ribObjTabCtl.Name = "ribObjTabCtl"
        Me.ribObjTabCtl.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjTabCtl.SmallImages.Images"), System.Drawing.Image))})
        '
        ' ribObjPopup
        '
        Me.ribObjPopup.Id = "dae5d65d-e746-4e40-a14a-da2e74fcbd5e"
        Me.ribObjPopup.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjPopup.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjPopup, "ribObjPopup")
        Me.ribObjPopup.Name = "ribObjPopup"
        Me.ribObjPopup.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjPopup.SmallImages.Images"), System.Drawing.Image))})
        '
        ' ribObjListView
        '
        Me.ribObjListView.Id = "168d3d9c-9ccb-48d0-bbb2-00b75141bf5b"
        Me.ribObjListView.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjListView.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjListView, "ribObjListView")
        Me.ribObjListView.Name = "ribObjListView"
        Me.ribObjListView.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjListView.SmallImages.Images"), System.Drawing.Image))})
        '
        ' ribObjHeader
        '
        Me.ribObjHeader.Id = "3c421a2f-a409-4b94-96b4-84cc15ae75c7"
        Me.ribObjHeader.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjHeader.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjHeader, "ribObjHeader")
        Me.ribObjHeader.Name = "ribObjHeader"
        Me.ribObjHeader.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjHeader.SmallImages.Images"), System.Drawing.Image))})
        '
        ' ribObjFooter
        '
        Me.ribObjFooter.Id = "e6f9e9c6-f262-4f6e-9c72-138bd0c1c220"
        Me.ribObjFooter.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjFooter.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribObjFooter, "ribObjFooter")
        Me.ribObjFooter.Name = "ribObjFooter"
        Me.ribObjFooter.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribObjFooter.SmallImages.Images"), System.Drawing.Image))})

        CType(Me.NavigationBarGroupItemsContainerLayout, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

End Class
End Namespace
