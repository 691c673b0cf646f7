<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("UserControl")> _
Partial Class RibFormatTab
    Inherits Elegant.Ui.RibbonTabPage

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibFormatTab))
        Me.RibbonGroup12 = New Elegant.Ui.RibbonGroup()
        Me.ribSelectCenterHorz = New Elegant.Ui.Button()
        Me.ribSelectCenterVert = New Elegant.Ui.Button()
        Me.RibbonGroup14 = New Elegant.Ui.RibbonGroup()
        Me.ribSelectAlignTop = New Elegant.Ui.Button()
        Me.ribSelectAlignMiddle = New Elegant.Ui.Button()
        Me.ribSelectAlignBottom = New Elegant.Ui.Button()
        Me.Separator2 = New Elegant.Ui.Separator()
        Me.ribSelectAlignLeft = New Elegant.Ui.Button()
        Me.ribSelectAlignCenter = New Elegant.Ui.Button()
        Me.ribSelectAlignRight = New Elegant.Ui.Button()
        Me.RibbonGroup13 = New Elegant.Ui.RibbonGroup()
        Me.ribSelectSameWidth = New Elegant.Ui.Button()
        Me.ribSelectSameHeight = New Elegant.Ui.Button()
        Me.ribSelectSameSizeBoth = New Elegant.Ui.Button()
        Me.RibbonGroup9 = New Elegant.Ui.RibbonGroup()
        Me.ribSelectEnlargeTop = New Elegant.Ui.Button()
        Me.ribSelectEnlargeBottom = New Elegant.Ui.Button()
        Me.Separator1 = New Elegant.Ui.Separator()
        Me.ribSelectEnlargeLeft = New Elegant.Ui.Button()
        Me.ribSelectEnlargeRight = New Elegant.Ui.Button()
        Me.RibbonGroup11 = New Elegant.Ui.RibbonGroup()
        Me.ribSelectSpaceHorz = New Elegant.Ui.Button()
        Me.ribSelectSpaceVert = New Elegant.Ui.Button()
        CType(Me.RibbonGroup12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RibbonGroup12
        '
        Me.RibbonGroup12.Controls.Add(Me.ribSelectCenterHorz)
        Me.RibbonGroup12.Controls.Add(Me.ribSelectCenterVert)
        Me.RibbonGroup12.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup12, "RibbonGroup12")
        Me.RibbonGroup12.Name = "RibbonGroup12"
        '
        'ribSelectCenterHorz
        '
        Me.ribSelectCenterHorz.Id = "56711199-6d9a-499a-892b-d4c2472d25a6"
        Me.ribSelectCenterHorz.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup12.SetLayoutGroupName(Me.ribSelectCenterHorz, "centerGrp")
        resources.ApplyResources(Me.ribSelectCenterHorz, "ribSelectCenterHorz")
        Me.ribSelectCenterHorz.Name = "ribSelectCenterHorz"
        Me.ribSelectCenterHorz.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectCenterHorz.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectCenterVert
        '
        Me.ribSelectCenterVert.Id = "dfbae956-1b24-4746-837c-8a32d4e2bb3c"
        Me.ribSelectCenterVert.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup12.SetLayoutGroupName(Me.ribSelectCenterVert, "centerGrp")
        resources.ApplyResources(Me.ribSelectCenterVert, "ribSelectCenterVert")
        Me.ribSelectCenterVert.Name = "ribSelectCenterVert"
        Me.ribSelectCenterVert.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectCenterVert.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroup14
        '
        Me.RibbonGroup14.Controls.Add(Me.ribSelectAlignTop)
        Me.RibbonGroup14.Controls.Add(Me.ribSelectAlignMiddle)
        Me.RibbonGroup14.Controls.Add(Me.ribSelectAlignBottom)
        Me.RibbonGroup14.Controls.Add(Me.Separator2)
        Me.RibbonGroup14.Controls.Add(Me.ribSelectAlignLeft)
        Me.RibbonGroup14.Controls.Add(Me.ribSelectAlignCenter)
        Me.RibbonGroup14.Controls.Add(Me.ribSelectAlignRight)
        Me.RibbonGroup14.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup14, "RibbonGroup14")
        Me.RibbonGroup14.Name = "RibbonGroup14"
        '
        'ribSelectAlignTop
        '
        Me.ribSelectAlignTop.Id = "ff991629-0970-4e8e-8088-7fa601f98722"
        Me.ribSelectAlignTop.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectAlignTop, "ribSelectAlignTop")
        Me.ribSelectAlignTop.Name = "ribSelectAlignTop"
        Me.ribSelectAlignTop.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectAlignTop.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectAlignMiddle
        '
        Me.ribSelectAlignMiddle.Id = "0088cbf2-ca78-4b8d-b986-65734c4375fa"
        Me.ribSelectAlignMiddle.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectAlignMiddle, "ribSelectAlignMiddle")
        Me.ribSelectAlignMiddle.Name = "ribSelectAlignMiddle"
        Me.ribSelectAlignMiddle.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectAlignMiddle.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectAlignBottom
        '
        Me.ribSelectAlignBottom.Id = "7bcdfa49-b074-4551-9715-e268010faf5c"
        Me.ribSelectAlignBottom.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectAlignBottom, "ribSelectAlignBottom")
        Me.ribSelectAlignBottom.Name = "ribSelectAlignBottom"
        Me.ribSelectAlignBottom.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectAlignBottom.SmallImages.Images"), System.Drawing.Image))})
        '
        'Separator2
        '
        Me.Separator2.Id = "3c5eb2f5-0017-4936-bfd1-3e7cc49bb747"
        resources.ApplyResources(Me.Separator2, "Separator2")
        Me.Separator2.Name = "Separator2"
        '
        'ribSelectAlignLeft
        '
        Me.ribSelectAlignLeft.Id = "8cb6e8d1-e7f6-488b-94de-fed9c92ceb5c"
        Me.ribSelectAlignLeft.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectAlignLeft, "ribSelectAlignLeft")
        Me.ribSelectAlignLeft.Name = "ribSelectAlignLeft"
        Me.ribSelectAlignLeft.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectAlignLeft.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectAlignCenter
        '
        Me.ribSelectAlignCenter.Id = "1f4acd56-0d30-40ec-80be-d22a407fef3d"
        Me.ribSelectAlignCenter.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectAlignCenter, "ribSelectAlignCenter")
        Me.ribSelectAlignCenter.Name = "ribSelectAlignCenter"
        Me.ribSelectAlignCenter.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectAlignCenter.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectAlignRight
        '
        Me.ribSelectAlignRight.Id = "4aa26310-ac2e-4850-a21d-6b8eac914812"
        Me.ribSelectAlignRight.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectAlignRight, "ribSelectAlignRight")
        Me.ribSelectAlignRight.Name = "ribSelectAlignRight"
        Me.ribSelectAlignRight.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectAlignRight.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroup13
        '
        Me.RibbonGroup13.Controls.Add(Me.ribSelectSameWidth)
        Me.RibbonGroup13.Controls.Add(Me.ribSelectSameHeight)
        Me.RibbonGroup13.Controls.Add(Me.ribSelectSameSizeBoth)
        Me.RibbonGroup13.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup13, "RibbonGroup13")
        Me.RibbonGroup13.Name = "RibbonGroup13"
        '
        'ribSelectSameWidth
        '
        Me.ribSelectSameWidth.Id = "6bf6087c-84fc-4cce-96ab-d7ec7a392211"
        Me.ribSelectSameWidth.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup13.SetLayoutGroupName(Me.ribSelectSameWidth, "sizeGrp")
        resources.ApplyResources(Me.ribSelectSameWidth, "ribSelectSameWidth")
        Me.ribSelectSameWidth.Name = "ribSelectSameWidth"
        Me.ribSelectSameWidth.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectSameWidth.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectSameHeight
        '
        Me.ribSelectSameHeight.Id = "e3eeb5dd-60cf-4835-9f85-f83017a0a5a6"
        Me.ribSelectSameHeight.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup13.SetLayoutGroupName(Me.ribSelectSameHeight, "sizeGrp")
        resources.ApplyResources(Me.ribSelectSameHeight, "ribSelectSameHeight")
        Me.ribSelectSameHeight.Name = "ribSelectSameHeight"
        Me.ribSelectSameHeight.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectSameHeight.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectSameSizeBoth
        '
        Me.ribSelectSameSizeBoth.Id = "afa9de42-796c-4582-891a-594f0305782e"
        Me.ribSelectSameSizeBoth.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup13.SetLayoutGroupName(Me.ribSelectSameSizeBoth, "sizeGrp")
        resources.ApplyResources(Me.ribSelectSameSizeBoth, "ribSelectSameSizeBoth")
        Me.ribSelectSameSizeBoth.Name = "ribSelectSameSizeBoth"
        Me.ribSelectSameSizeBoth.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectSameSizeBoth.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroup9
        '
        Me.RibbonGroup9.Controls.Add(Me.ribSelectEnlargeTop)
        Me.RibbonGroup9.Controls.Add(Me.ribSelectEnlargeBottom)
        Me.RibbonGroup9.Controls.Add(Me.Separator1)
        Me.RibbonGroup9.Controls.Add(Me.ribSelectEnlargeLeft)
        Me.RibbonGroup9.Controls.Add(Me.ribSelectEnlargeRight)
        Me.RibbonGroup9.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup9, "RibbonGroup9")
        Me.RibbonGroup9.Name = "RibbonGroup9"
        '
        'ribSelectEnlargeTop
        '
        Me.ribSelectEnlargeTop.Id = "3083b2bd-cb6d-4918-85b0-b68d989b5f8e"
        Me.ribSelectEnlargeTop.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectEnlargeTop, "ribSelectEnlargeTop")
        Me.ribSelectEnlargeTop.Name = "ribSelectEnlargeTop"
        Me.ribSelectEnlargeTop.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectEnlargeTop.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectEnlargeBottom
        '
        Me.ribSelectEnlargeBottom.Id = "8490f98d-9417-4820-baaf-f80c19dd2df4"
        Me.ribSelectEnlargeBottom.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectEnlargeBottom, "ribSelectEnlargeBottom")
        Me.ribSelectEnlargeBottom.Name = "ribSelectEnlargeBottom"
        Me.ribSelectEnlargeBottom.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectEnlargeBottom.SmallImages.Images"), System.Drawing.Image))})
        '
        'Separator1
        '
        Me.Separator1.Id = "c9b564de-6f5f-4970-854a-4ad90f038f69"
        resources.ApplyResources(Me.Separator1, "Separator1")
        Me.Separator1.Name = "Separator1"
        '
        'ribSelectEnlargeLeft
        '
        Me.ribSelectEnlargeLeft.Id = "d6612d66-f037-4ec5-a7f5-fa5bff5f4101"
        Me.ribSelectEnlargeLeft.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectEnlargeLeft, "ribSelectEnlargeLeft")
        Me.ribSelectEnlargeLeft.Name = "ribSelectEnlargeLeft"
        Me.ribSelectEnlargeLeft.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectEnlargeLeft.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectEnlargeRight
        '
        Me.ribSelectEnlargeRight.Id = "0a9c2db4-c180-446b-94a0-0709ed092ed1"
        Me.ribSelectEnlargeRight.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribSelectEnlargeRight, "ribSelectEnlargeRight")
        Me.ribSelectEnlargeRight.Name = "ribSelectEnlargeRight"
        Me.ribSelectEnlargeRight.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectEnlargeRight.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroup11
        '
        Me.RibbonGroup11.Controls.Add(Me.ribSelectSpaceHorz)
        Me.RibbonGroup11.Controls.Add(Me.ribSelectSpaceVert)
        Me.RibbonGroup11.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup11, "RibbonGroup11")
        Me.RibbonGroup11.Name = "RibbonGroup11"
        '
        'ribSelectSpaceHorz
        '
        Me.ribSelectSpaceHorz.Id = "9a4c68f6-16f7-4b1e-81f3-162b8009d765"
        Me.ribSelectSpaceHorz.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup11.SetLayoutGroupName(Me.ribSelectSpaceHorz, "spaceGrp")
        resources.ApplyResources(Me.ribSelectSpaceHorz, "ribSelectSpaceHorz")
        Me.ribSelectSpaceHorz.Name = "ribSelectSpaceHorz"
        Me.ribSelectSpaceHorz.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectSpaceHorz.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribSelectSpaceVert
        '
        Me.ribSelectSpaceVert.Id = "f661c534-e098-4954-98a5-609c215151e5"
        Me.ribSelectSpaceVert.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup11.SetLayoutGroupName(Me.ribSelectSpaceVert, "spaceGrp")
        resources.ApplyResources(Me.ribSelectSpaceVert, "ribSelectSpaceVert")
        Me.ribSelectSpaceVert.Name = "ribSelectSpaceVert"
        Me.ribSelectSpaceVert.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectSpaceVert.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibFormatTab
        '
        Me.Controls.Add(Me.RibbonGroup12)
        Me.Controls.Add(Me.RibbonGroup14)
        Me.Controls.Add(Me.RibbonGroup13)
        Me.Controls.Add(Me.RibbonGroup9)
        Me.Controls.Add(Me.RibbonGroup11)
        resources.ApplyResources(Me, "$this")
        Me.KeyTip = Nothing
        Me.Name = "RibFormatTab"
        CType(Me.RibbonGroup12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents RibbonGroup12 As Elegant.Ui.RibbonGroup
    Private WithEvents ribSelectCenterHorz As Elegant.Ui.Button
    Private WithEvents ribSelectCenterVert As Elegant.Ui.Button
    Private WithEvents RibbonGroup14 As Elegant.Ui.RibbonGroup
    Private WithEvents ribSelectAlignTop As Elegant.Ui.Button
    Private WithEvents ribSelectAlignMiddle As Elegant.Ui.Button
    Private WithEvents ribSelectAlignBottom As Elegant.Ui.Button
    Private WithEvents Separator2 As Elegant.Ui.Separator
    Private WithEvents ribSelectAlignLeft As Elegant.Ui.Button
    Private WithEvents ribSelectAlignCenter As Elegant.Ui.Button
    Private WithEvents ribSelectAlignRight As Elegant.Ui.Button
    Private WithEvents RibbonGroup13 As Elegant.Ui.RibbonGroup
    Private WithEvents ribSelectSameWidth As Elegant.Ui.Button
    Private WithEvents ribSelectSameHeight As Elegant.Ui.Button
    Private WithEvents ribSelectSameSizeBoth As Elegant.Ui.Button
    Private WithEvents RibbonGroup9 As Elegant.Ui.RibbonGroup
    Private WithEvents ribSelectEnlargeTop As Elegant.Ui.Button
    Private WithEvents ribSelectEnlargeBottom As Elegant.Ui.Button
    Private WithEvents Separator1 As Elegant.Ui.Separator
    Private WithEvents ribSelectEnlargeLeft As Elegant.Ui.Button
    Private WithEvents ribSelectEnlargeRight As Elegant.Ui.Button
    Private WithEvents RibbonGroup11 As Elegant.Ui.RibbonGroup
    Private WithEvents ribSelectSpaceHorz As Elegant.Ui.Button
    Private WithEvents ribSelectSpaceVert As Elegant.Ui.Button
End Class
