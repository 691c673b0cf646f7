Namespace Controls.Ribbon
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("UserControl")> _
Partial Class MenuFilePages
    Inherits Elegant.Ui.BackstageView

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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(MenuFilePages))
        ribFileOpen = New Elegant.Ui.BackstageViewPage()
        ribTabControlOpen = New Elegant.Ui.TabControl()
        ribTabPageRecent = New Elegant.Ui.TabPage()
        ListViewRecent = New System.Windows.Forms.ListView()
        ImageListRecent = New System.Windows.Forms.ImageList(components)
        ribTabPageBrowse = New Elegant.Ui.TabPage()
        SplitContainer1 = New System.Windows.Forms.SplitContainer()
        ListView1 = New System.Windows.Forms.ListView()
        ImageListBrowse = New System.Windows.Forms.ImageList(components)
        Panel1 = New Elegant.Ui.Panel()
        ribButRefresh = New Elegant.Ui.Button()
        ribButOpenOK = New Elegant.Ui.Button()
        ribFileNewProject2 = New Elegant.Ui.BackstageViewButton()
        ribFileClose2 = New Elegant.Ui.BackstageViewButton()
        BackstageViewSeparator4 = New Elegant.Ui.BackstageViewSeparator()
        ribFileNewPage2 = New Elegant.Ui.BackstageViewButton()
        BackstageViewSeparator3 = New Elegant.Ui.BackstageViewSeparator()
        ribFileSaveAs2 = New Elegant.Ui.BackstageViewButton()
        BackstageViewSeparator1 = New Elegant.Ui.BackstageViewSeparator()
        ribFilePrint2 = New Elegant.Ui.BackstageViewButton()
        BackstageViewSeparator2 = New Elegant.Ui.BackstageViewSeparator()
        ribFileExit2 = New Elegant.Ui.BackstageViewButton()
        CType(Me, ComponentModel.ISupportInitialize).BeginInit()
        CType(ribTabControlOpen, ComponentModel.ISupportInitialize).BeginInit()
        CType(SplitContainer1, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer1.Panel2.SuspendLayout()
        SplitContainer1.SuspendLayout()
        SuspendLayout()
        '
        'ribFileOpen
        '
        ribFileOpen.CommandName = "Open"
        ribFileOpen.Controls.Add(ribTabControlOpen)
        ribFileOpen.Controls.Add(Panel1)
        ribFileOpen.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribFileOpen.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(ribFileOpen, "ribFileOpen")
        ribFileOpen.Dock = System.Windows.Forms.DockStyle.Fill
        ribFileOpen.Name = "ribFileOpen"
        ribFileOpen.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribFileOpen.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribTabControlOpen
        '
        ribTabControlOpen.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(ribTabControlOpen, "ribTabControlOpen")
        ribTabControlOpen.Dock = System.Windows.Forms.DockStyle.Fill
        ribTabControlOpen.ItemSize = New System.Drawing.Size(200, 40)
        ribTabControlOpen.Name = "ribTabControlOpen"
        ribTabControlOpen.SelectedTabPage = Nothing
        ribTabControlOpen.TabImageDisplayMode = Elegant.Ui.TabImageDisplayMode.TextToRight
        ribTabControlOpen.TabMeasureMode = Elegant.Ui.TabMeasureMode.IsItemSize
        ribTabControlOpen.TabPages.AddRange(New Elegant.Ui.TabPage() {ribTabPageRecent, ribTabPageBrowse})
        '
        'ribTabPageRecent
        '
        ribTabPageRecent.ActiveControl = Nothing
        ribTabPageRecent.BackColor = System.Drawing.Color.Transparent
        ribTabPageRecent.Controls.Add(ListViewRecent)
        ribTabPageRecent.KeyTip = Nothing
        ribTabPageRecent.Name = "ribTabPageRecent"
        resources.ApplyResources(ribTabPageRecent, "ribTabPageRecent")
        '
        'ListViewRecent
        '
        resources.ApplyResources(ListViewRecent, "ListViewRecent")
        ListViewRecent.Dock = System.Windows.Forms.DockStyle.Fill
        ListViewRecent.HideSelection = False
        ListViewRecent.LargeImageList = ImageListRecent
        ListViewRecent.MultiSelect = False
        ListViewRecent.Name = "ListViewRecent"
        ListViewRecent.UseCompatibleStateImageBehavior = False
        '
        'ImageListRecent
        '
        ImageListRecent.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        resources.ApplyResources(ImageListRecent, "ImageListRecent")
        ImageListRecent.TransparentColor = System.Drawing.Color.Transparent
        '
        'ribTabPageBrowse
        '
        ribTabPageBrowse.ActiveControl = Nothing
        ribTabPageBrowse.BackColor = System.Drawing.SystemColors.Control
        ribTabPageBrowse.Controls.Add(SplitContainer1)
        ribTabPageBrowse.KeyTip = Nothing
        ribTabPageBrowse.Name = "ribTabPageBrowse"
        resources.ApplyResources(ribTabPageBrowse, "ribTabPageBrowse")
        '
        'SplitContainer1
        '
        SplitContainer1.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(SplitContainer1, "SplitContainer1")
        SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel2
        '
        SplitContainer1.Panel2.Controls.Add(ListView1)
        '
        'ListView1
        '
        resources.ApplyResources(ListView1, "ListView1")
        ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        ListView1.HideSelection = False
        ListView1.LargeImageList = ImageListBrowse
        ListView1.MultiSelect = False
        ListView1.Name = "ListView1"
        ListView1.UseCompatibleStateImageBehavior = False
        '
        'ImageListBrowse
        '
        ImageListBrowse.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        resources.ApplyResources(ImageListBrowse, "ImageListBrowse")
        ImageListBrowse.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel1
        '
        Panel1.BackColor = System.Drawing.Color.AliceBlue
        Panel1.Controls.Add(ribButRefresh)
        Panel1.Controls.Add(ribButOpenOK)
        resources.ApplyResources(Panel1, "Panel1")
        Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Panel1.Name = "Panel1"
        '
        'ribButRefresh
        '
        ribButRefresh.Id = "1280c6ff-1996-4965-9e2f-3a83881589ff"
        resources.ApplyResources(ribButRefresh, "ribButRefresh")
        ribButRefresh.Name = "ribButRefresh"
        '
        'ribButOpenOK
        '
        ribButOpenOK.Id = "d781e4f8-eb2c-4073-ab51-38147a26cd09"
        resources.ApplyResources(ribButOpenOK, "ribButOpenOK")
        ribButOpenOK.Name = "ribButOpenOK"
        '
        'ribFileNewProject2
        '
        ribFileNewProject2.CommandName = "NewProject"
        ribFileNewProject2.Id = "015007e3-13ac-4385-b1bb-76d6afcc2ec5"
        ribFileNewProject2.ImageToTextSpace = 5
        resources.ApplyResources(ribFileNewProject2, "ribFileNewProject2")
        ribFileNewProject2.Name = "ribFileNewProject2"
        ribFileNewProject2.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribFileNewProject2.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribFileClose2
        '
        ribFileClose2.CommandName = "Close"
        ribFileClose2.Id = "63501e59-27e0-4980-9b0e-8f23d2324483"
        ribFileClose2.ImageToTextSpace = 5
        resources.ApplyResources(ribFileClose2, "ribFileClose2")
        ribFileClose2.Name = "ribFileClose2"
        ribFileClose2.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribFileClose2.SmallImages.Images"), System.Drawing.Image))})
        '
        'BackstageViewSeparator4
        '
        BackstageViewSeparator4.Id = "66762318-574b-4aaa-b6f1-999657ed21c2"
        resources.ApplyResources(BackstageViewSeparator4, "BackstageViewSeparator4")
        BackstageViewSeparator4.Name = "BackstageViewSeparator4"
        '
        'ribFileNewPage2
        '
        ribFileNewPage2.CommandName = "NewPage"
        ribFileNewPage2.Id = "2d81d7c0-d85e-41c9-8381-655759722fcb"
        ribFileNewPage2.ImageToTextSpace = 5
        resources.ApplyResources(ribFileNewPage2, "ribFileNewPage2")
        ribFileNewPage2.Name = "ribFileNewPage2"
        ribFileNewPage2.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribFileNewPage2.SmallImages.Images"), System.Drawing.Image))})
        '
        'BackstageViewSeparator3
        '
        BackstageViewSeparator3.Id = "2bf391fa-8bf9-46d6-82a1-643002eee851"
        resources.ApplyResources(BackstageViewSeparator3, "BackstageViewSeparator3")
        BackstageViewSeparator3.Name = "BackstageViewSeparator3"
        '
        'ribFileSaveAs2
        '
        ribFileSaveAs2.CommandName = "SaveAs"
        ribFileSaveAs2.Id = "dd333de3-cb05-4cee-9d56-d47d182603e6"
        ribFileSaveAs2.ImageToTextSpace = 5
        resources.ApplyResources(ribFileSaveAs2, "ribFileSaveAs2")
        ribFileSaveAs2.Name = "ribFileSaveAs2"
        ribFileSaveAs2.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribFileSaveAs2.SmallImages.Images"), System.Drawing.Image))})
        '
        'BackstageViewSeparator1
        '
        BackstageViewSeparator1.Id = "a17affb0-efd1-4cfa-a57f-039eb80c0593"
        resources.ApplyResources(BackstageViewSeparator1, "BackstageViewSeparator1")
        BackstageViewSeparator1.Name = "BackstageViewSeparator1"
        '
        'ribFilePrint2
        '
        ribFilePrint2.CommandName = "Print"
        ribFilePrint2.Id = "2812e070-f1e9-454d-aa87-b0e4526cf397"
        ribFilePrint2.ImageToTextSpace = 5
        resources.ApplyResources(ribFilePrint2, "ribFilePrint2")
        ribFilePrint2.Name = "ribFilePrint2"
        ribFilePrint2.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribFilePrint2.SmallImages.Images"), System.Drawing.Image))})
        '
        'BackstageViewSeparator2
        '
        BackstageViewSeparator2.Id = "593ca16c-58be-4e77-a0a6-cd3367ea4254"
        resources.ApplyResources(BackstageViewSeparator2, "BackstageViewSeparator2")
        BackstageViewSeparator2.Name = "BackstageViewSeparator2"
        '
        'ribFileExit2
        '
        ribFileExit2.CommandName = "ExitApp"
        ribFileExit2.Id = "2c102fb6-632b-4cd0-a0e0-7f7031e62716"
        ribFileExit2.ImageToTextSpace = 5
        resources.ApplyResources(ribFileExit2, "ribFileExit2")
        ribFileExit2.Name = "ribFileExit2"
        ribFileExit2.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribFileExit2.SmallImages.Images"), System.Drawing.Image))})
        '
        'MenuFilePages
        '
        CurrentPage = ribFileOpen
        Id = "e94ed1d2-e8d8-426d-b1c8-3a9d8c2dd7d4"
        Items.AddRange(New System.Windows.Forms.Control() {ribFileOpen, ribFileNewProject2, ribFileClose2, BackstageViewSeparator4, ribFileNewPage2, BackstageViewSeparator3, ribFileSaveAs2, BackstageViewSeparator1, ribFilePrint2, BackstageViewSeparator2, ribFileExit2})
        LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("$this.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me, "$this")
        Me.Dock = System.Windows.Forms.DockStyle.Fill
        Name = "MenuFilePages"
        NavigationBarMaximumWidth = 200
        NavigationBarMinimumWidth = 200
        Style = Elegant.Ui.BackstageViewStyle.OneNote2010
        SplitContainer1.Panel2.ResumeLayout(False)
        CType(SplitContainer1, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer1.ResumeLayout(False)
        CType(ribTabControlOpen, ComponentModel.ISupportInitialize).EndInit()
        CType(Me, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub

    Friend WithEvents ribFileOpen As Elegant.Ui.BackstageViewPage
    Friend WithEvents ribTabControlOpen As Elegant.Ui.TabControl
    Friend WithEvents ribTabPageBrowse As Elegant.Ui.TabPage
    Friend WithEvents ribTabPageRecent As Elegant.Ui.TabPage
    Friend WithEvents ribFileNewProject2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents ribFileClose2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents BackstageViewSeparator4 As Elegant.Ui.BackstageViewSeparator
    Friend WithEvents ribFileNewPage2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents BackstageViewSeparator3 As Elegant.Ui.BackstageViewSeparator
    Friend WithEvents ribFileSaveAs2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents BackstageViewSeparator1 As Elegant.Ui.BackstageViewSeparator
    Friend WithEvents ribFilePrint2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents BackstageViewSeparator2 As Elegant.Ui.BackstageViewSeparator
    Friend WithEvents ribFileExit2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents ListViewRecent As System.Windows.Forms.ListView
    Friend WithEvents ImageListRecent As System.Windows.Forms.ImageList
    Friend WithEvents ribButOpenOK As Elegant.Ui.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Private WithEvents ImageListBrowse As System.Windows.Forms.ImageList
    Friend WithEvents ribButRefresh As Elegant.Ui.Button
    Friend WithEvents Panel1 As Elegant.Ui.Panel
End Class
End Namespace
