<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("UserControl")> _
Partial Class RibHelpTab
    Inherits Elegant.Ui.RibbonTabPage


    Private components As System.ComponentModel.IContainer

    '''<summary>
    '''Clean up any resources being used.
    '''</summary>
    '''<param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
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
    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibHelpTab))
        Me.RibbonGroup29 = New Elegant.Ui.RibbonGroup()
        Me.updatesRbnBtn = New Elegant.Ui.Button()
        Me.tipsRbnBtn = New Elegant.Ui.Button()
        Me.Separator12 = New Elegant.Ui.Separator()
        Me.helpcenterRbnBtn = New Elegant.Ui.Button()
        Me.RibbonGroup28 = New Elegant.Ui.RibbonGroup()
        Me.aboutRbnBtn = New Elegant.Ui.Button()
        DirectCast(Me.RibbonGroup29, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.RibbonGroup28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RibbonGroup29
        '
        Me.RibbonGroup29.Controls.Add(Me.updatesRbnBtn)
        Me.RibbonGroup29.Controls.Add(Me.tipsRbnBtn)
        Me.RibbonGroup29.Controls.Add(Me.Separator12)
        Me.RibbonGroup29.Controls.Add(Me.helpcenterRbnBtn)
        Me.RibbonGroup29.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup29, "RibbonGroup29")
        Me.RibbonGroup29.Name = "RibbonGroup29"
        '
        'updatesRbnBtn
        '
        Me.updatesRbnBtn.Id = "f9f8089e-aaa7-41c0-ace1-4c8db43357eb"
        Me.updatesRbnBtn.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("updatesRbnBtn.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.updatesRbnBtn, "updatesRbnBtn")
        Me.updatesRbnBtn.Name = "updatesRbnBtn"
        '
        'tipsRbnBtn
        '
        Me.tipsRbnBtn.Id = "6fec005d-d964-4300-ba46-a110bbb0eb58"
        Me.tipsRbnBtn.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("tipsRbnBtn.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.tipsRbnBtn, "tipsRbnBtn")
        Me.tipsRbnBtn.Name = "tipsRbnBtn"
        '
        'Separator12
        '
        Me.Separator12.Id = "cd7bf5c8-858b-4b90-bada-6d4274f882e7"
        resources.ApplyResources(Me.Separator12, "Separator12")
        Me.Separator12.Name = "Separator12"
        '
        'helpcenterRbnBtn
        '
        Me.helpcenterRbnBtn.Id = "083d8318-5212-46ac-a899-a805889cab3d"
        Me.helpcenterRbnBtn.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("helpcenterRbnBtn.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.helpcenterRbnBtn, "helpcenterRbnBtn")
        Me.helpcenterRbnBtn.Name = "helpcenterRbnBtn"
        '
        'RibbonGroup28
        '
        Me.RibbonGroup28.Controls.Add(Me.aboutRbnBtn)
        Me.RibbonGroup28.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup28, "RibbonGroup28")
        Me.RibbonGroup28.Name = "RibbonGroup28"
        '
        'aboutRbnBtn
        '
        Me.aboutRbnBtn.Id = "0c9a98e8-5053-4abe-97de-0b3b5bd5fc02"
        Me.aboutRbnBtn.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("aboutRbnBtn.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.aboutRbnBtn, "aboutRbnBtn")
        Me.aboutRbnBtn.Name = "aboutRbnBtn"
        '
        'RibHelpTab
        '
        Me.Controls.Add(Me.RibbonGroup29)
        Me.Controls.Add(Me.RibbonGroup28)
        resources.ApplyResources(Me, "helpTab")
        Me.KeyTip = Nothing
        Me.Name = "helpTab"
        DirectCast(Me.RibbonGroup29, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.RibbonGroup28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents RibbonGroup29 As Elegant.Ui.RibbonGroup
    Private WithEvents updatesRbnBtn As Elegant.Ui.Button
    Private WithEvents tipsRbnBtn As Elegant.Ui.Button
    Private WithEvents Separator12 As Elegant.Ui.Separator
    Private WithEvents helpcenterRbnBtn As Elegant.Ui.Button
    Private WithEvents RibbonGroup28 As Elegant.Ui.RibbonGroup
    Private WithEvents aboutRbnBtn As Elegant.Ui.Button

End Class
