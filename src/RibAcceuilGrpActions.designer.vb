<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("UserControl")> _
Partial Class RibAcceuilGrpActions
    Inherits Elegant.Ui.RibbonGroup

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibAcceuilGrpActions))
        Me.ribHomeCut = New Elegant.Ui.Button()
        Me.ribHomeCopy = New Elegant.Ui.Button()
        Me.ribHomePaste = New Elegant.Ui.Button()
        Me.Separator7 = New Elegant.Ui.Separator()
        Me.ribHomeUndo = New Elegant.Ui.Button()
        Me.ribHomeDelete = New Elegant.Ui.Button()
        Me.ribHomeSelectAll = New Elegant.Ui.Button()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ribHomeCut
        '
        Me.ribHomeCut.Id = New System.Guid("1f38d4d3-702b-401e-aef4-0432cff6936b")
        Me.ribHomeCut.InformativenessFixedLevel = CType(resources.GetObject("ribHomeCut.InformativenessFixedLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        resources.ApplyResources(Me.ribHomeCut, "ribHomeCut")
        Me.ribHomeCut.Name = "ribHomeCut"
        Me.ribHomeCut.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeCut.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribHomeCopy
        '
        Me.ribHomeCopy.Id = New System.Guid("194c131d-4e81-46bb-a85b-a2ec68856711")
        Me.ribHomeCopy.InformativenessFixedLevel = CType(resources.GetObject("ribHomeCopy.InformativenessFixedLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        resources.ApplyResources(Me.ribHomeCopy, "ribHomeCopy")
        Me.ribHomeCopy.Name = "ribHomeCopy"
        Me.ribHomeCopy.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeCopy.SmallImages.Images"), System.Drawing.Image))})
        Me.ribHomeCopy.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ribHomePaste
        '
        Me.ribHomePaste.Id = New System.Guid("fc4ccda3-72e7-4f07-a8e6-707856d62321")
        Me.ribHomePaste.InformativenessFixedLevel = CType(resources.GetObject("ribHomePaste.InformativenessFixedLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        Me.ribHomePaste.InformativenessMinimumLevel = CType(resources.GetObject("ribHomePaste.InformativenessMinimumLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        resources.ApplyResources(Me.ribHomePaste, "ribHomePaste")
        Me.ribHomePaste.Name = "ribHomePaste"
        Me.ribHomePaste.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomePaste.SmallImages.Images"), System.Drawing.Image))})
        '
        'Separator7
        '
        Me.Separator7.Id = New System.Guid("c8a2e164-3ca7-4746-b926-365a6f073706")
        resources.ApplyResources(Me.Separator7, "Separator7")
        Me.Separator7.Name = "Separator7"
        '
        'ribHomeUndo
        '
        Me.ribHomeUndo.CommandName = "Undo"
        Me.ribHomeUndo.Id = New System.Guid("599c04cc-51e8-409a-aa03-ce2c88ed56fa")
        Me.ribHomeUndo.InformativenessFixedLevel = CType(resources.GetObject("ribHomeUndo.InformativenessFixedLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        Me.ribHomeUndo.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeUndo.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomeUndo, "ribHomeUndo")
        Me.ribHomeUndo.Name = "ribHomeUndo"
        Me.ribHomeUndo.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeUndo.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribHomeDelete
        '
        Me.ribHomeDelete.Id = New System.Guid("ae1d316b-24e7-4c31-916a-04beb015066d")
        Me.ribHomeDelete.InformativenessFixedLevel = CType(resources.GetObject("ribHomeDelete.InformativenessFixedLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        resources.ApplyResources(Me.ribHomeDelete, "ribHomeDelete")
        Me.ribHomeDelete.Name = "ribHomeDelete"
        Me.ribHomeDelete.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeDelete.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribHomeSelectAll
        '
        Me.ribHomeSelectAll.Id = New System.Guid("ffb8cddc-5e7a-4395-986a-c5598f209198")
        Me.ribHomeSelectAll.InformativenessFixedLevel = CType(resources.GetObject("ribHomeSelectAll.InformativenessFixedLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        resources.ApplyResources(Me.ribHomeSelectAll, "ribHomeSelectAll")
        Me.ribHomeSelectAll.Name = "ribHomeSelectAll"
        Me.ribHomeSelectAll.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeSelectAll.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibAcceuilGrpActions
        '
        Me.Controls.Add(Me.ribHomeCut)
        Me.Controls.Add(Me.ribHomeCopy)
        Me.Controls.Add(Me.ribHomePaste)
        Me.Controls.Add(Me.Separator7)
        Me.Controls.Add(Me.ribHomeUndo)
        Me.Controls.Add(Me.ribHomeDelete)
        Me.Controls.Add(Me.ribHomeSelectAll)
        Me.DialogLauncherButtonEnabled = False
        Me.DialogLauncherButtonVisible = False
        Me.InformativenessFixedLevel = CType(resources.GetObject("ribGrpActions.InformativenessFixedLevel"), Elegant.Ui.RibbonGroupInformativenessLevel)
        Me.InformativenessMinimumLevel = CType(resources.GetObject("ribGrpActions.InformativenessMinimumLevel"), Elegant.Ui.RibbonGroupInformativenessLevel)
        resources.ApplyResources(Me, "ribGrpActions")
        Me.Name = "RibbonGroup3"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents ribHomeCut As Elegant.Ui.Button
    Private WithEvents ribHomeCopy As Elegant.Ui.Button
    Private WithEvents ribHomePaste As Elegant.Ui.Button
    Private WithEvents Separator7 As Elegant.Ui.Separator
    Private WithEvents ribHomeUndo As Elegant.Ui.Button
    Private WithEvents ribHomeDelete As Elegant.Ui.Button
    Private WithEvents ribHomeSelectAll As Elegant.Ui.Button
End Class
