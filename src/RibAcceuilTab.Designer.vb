Partial Class RibAcceuilTab
    Inherits Elegant.Ui.RibbonTabPage

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibAcceuilTab))
        Me.ribGrpActions = New RibAcceuilGrpActions()
        Me.fontRbnGroup = New RibAcceuilGrpFont()
        Me.RibbonGroup23 = New Elegant.Ui.RibbonGroup()
        Me.ribTextAlignLeft = New Elegant.Ui.ToggleButton()
        Me.ribTextAlignCenter = New Elegant.Ui.ToggleButton()
        Me.ribTextAlignRight = New Elegant.Ui.ToggleButton()
        Me.ribTextAlignJustify = New Elegant.Ui.ToggleButton()
        Me.ribBulletGroup = New Elegant.Ui.RibbonGroup()
        Me.ribTextBullet = New Elegant.Ui.ToggleButton()
        Me.ribTextNumbered = New Elegant.Ui.ToggleButton()
        Me.RibbonGroup33 = New Elegant.Ui.RibbonGroup()
        Me.ribTextIndentLeft = New Elegant.Ui.Button()
        Me.ribTextIndentRight = New Elegant.Ui.Button()
        Me.RibbonGroupDimensionsAuto = New Elegant.Ui.RibbonGroup()
        Me.ribDimensionsFullWidth = New Elegant.Ui.ToggleButton()
        Me.ribDimensionsAutoHeight = New Elegant.Ui.ToggleButton()
        Me.RibbonGroupDimensions = New Elegant.Ui.RibbonGroup()
        Me.Panel7 = New Elegant.Ui.Panel()
        Me.Label13 = New Elegant.Ui.Label()
        Me.Label17 = New Elegant.Ui.Label()
        Me.ribHeight = New Elegant.Ui.NumericUpDown()
        Me.ribWidth = New Elegant.Ui.NumericUpDown()
        Me.RibbonGroupParentAlignment = New Elegant.Ui.RibbonGroup()
        Me.ribParentAlignmentLabel = New Elegant.Ui.Label()
        Me.ribParentAlignmentNone = New Elegant.Ui.ToggleButton()
        Me.ribParentAlignmentCenter = New Elegant.Ui.ToggleButton()
        Me.Label12 = New Elegant.Ui.Label()
        Me.ribParentAlignmentLeft = New Elegant.Ui.ToggleButton()
        Me.ribParentAlignmentRight = New Elegant.Ui.ToggleButton()
        Me.RibbonGroupContentAlignment = New Elegant.Ui.RibbonGroup()
        Me.ribContentAlignmentNone = New Elegant.Ui.ToggleButton()
        Me.ribContentAlignmentCenter = New Elegant.Ui.ToggleButton()
        Me.Label14 = New Elegant.Ui.Label()
        Me.ribContentAlignmentLeft = New Elegant.Ui.ToggleButton()
        Me.ribContentAlignmentRight = New Elegant.Ui.ToggleButton()
        Me.RibbonGroupRelativeAlignment = New Elegant.Ui.RibbonGroup()
        Me.Panel8 = New Elegant.Ui.Panel()
        Me.ribRelativeAlignmentLeft = New Elegant.Ui.ToggleButton()
        Me.ribRelativeAlignmentCenter = New Elegant.Ui.ToggleButton()
        Me.ribRelativeAlignmentRight = New Elegant.Ui.ToggleButton()
        Me.ribRelativeAlignmentLineBreak = New Elegant.Ui.ToggleButton()
        Me.RibbonGroupDocking = New Elegant.Ui.RibbonGroup()
        Me.ribRelativeAlignmentTop = New Elegant.Ui.ToggleButton()
        Me.ribRelativeAlignmentNone = New Elegant.Ui.ToggleButton()
        Me.ribRelativeAlignmentBottom = New Elegant.Ui.ToggleButton()
        Me.RibbonGroupMargin = New Elegant.Ui.RibbonGroup()
        Me.Panel4 = New Elegant.Ui.Panel()
        Me.Label6 = New Elegant.Ui.Label()
        Me.Label5 = New Elegant.Ui.Label()
        Me.Label4 = New Elegant.Ui.Label()
        Me.Label3 = New Elegant.Ui.Label()
        Me.ribMarginLeft = New Elegant.Ui.NumericUpDown()
        Me.ribMarginRight = New Elegant.Ui.NumericUpDown()
        Me.ribMarginBottom = New Elegant.Ui.NumericUpDown()
        Me.ribMarginTop = New Elegant.Ui.NumericUpDown()
        Me.RibbonGroupPadding = New Elegant.Ui.RibbonGroup()
        Me.Panel5 = New Elegant.Ui.Panel()
        Me.Label8 = New Elegant.Ui.Label()
        Me.Label9 = New Elegant.Ui.Label()
        Me.Label10 = New Elegant.Ui.Label()
        Me.Label11 = New Elegant.Ui.Label()
        Me.ribPaddingLeft = New Elegant.Ui.NumericUpDown()
        Me.ribPaddingRight = New Elegant.Ui.NumericUpDown()
        Me.ribPaddingBottom = New Elegant.Ui.NumericUpDown()
        Me.ribPaddingTop = New Elegant.Ui.NumericUpDown()
        Me.RibbonGroup32 = New Elegant.Ui.RibbonGroup()
        Me.ribHomeLink = New Elegant.Ui.Button()
        Me.ribTextNextLink = New Elegant.Ui.Button()
        Me.Separator5 = New Elegant.Ui.Separator()
        Me.ribTextStripEncoding = New Elegant.Ui.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RibbonGroup8 = New Elegant.Ui.RibbonGroup()
        Me.Panel6 = New Elegant.Ui.Panel()
        Me.Label7 = New Elegant.Ui.Label()
        Me.RibGroupes = New Elegant.Ui.RibbonGroup()
        Me.ribSelectBringToFront = New Elegant.Ui.Button()
        Me.ribSelectSendToBack = New Elegant.Ui.Button()
        Me.ribSelectAddToGroup = New Elegant.Ui.SplitButton()
        Me.PopupMenu1 = New Elegant.Ui.PopupMenu()
        Me.ribSelectAddToNewGroup = New Elegant.Ui.Button()
        Me.ribSelectRemoveFromGroup = New Elegant.Ui.Button()
        Me.RibbonGroup7 = New Elegant.Ui.RibbonGroup()
        Me.ribSelectionNestingModeActive = New Elegant.Ui.ToggleButton()
        Me.ribSelectAddToParent = New Elegant.Ui.SplitButton()
        Me.PopupMenu6 = New Elegant.Ui.PopupMenu()
        Me.ribSelectAddToNewPanel = New Elegant.Ui.Button()
        CType(Me.ribGrpActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fontRbnGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribBulletGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroupDimensionsAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroupDimensions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroupParentAlignment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroupContentAlignment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroupRelativeAlignment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroupDocking, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroupMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribMarginLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribMarginRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribMarginBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribMarginTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroupPadding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribPaddingLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribPaddingRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribPaddingBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ribPaddingTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibGroupes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonGroup7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'fontRbnGroup
        '
        resources.ApplyResources(Me.fontRbnGroup, "fontRbnGroup")
        Me.fontRbnGroup.Name = "fontRbnGroup"
        '
        'RibbonGroup23
        '
        Me.RibbonGroup23.Controls.Add(Me.ribTextAlignLeft)
        Me.RibbonGroup23.Controls.Add(Me.ribTextAlignCenter)
        Me.RibbonGroup23.Controls.Add(Me.ribTextAlignRight)
        Me.RibbonGroup23.Controls.Add(Me.ribTextAlignJustify)
        Me.RibbonGroup23.DialogLauncherButtonVisible = False
        Me.RibbonGroup23.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroup23.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroup23, "RibbonGroup23")
        Me.RibbonGroup23.Name = "RibbonGroup23"
        '
        'ribTextAlignLeft
        '
        Me.ribTextAlignLeft.Id = "3287dcde-c4f2-4d2d-a311-a50b468726cd"
        Me.ribTextAlignLeft.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup23.SetLayoutGroupName(Me.ribTextAlignLeft, "textaligngrp")
        resources.ApplyResources(Me.ribTextAlignLeft, "ribTextAlignLeft")
        Me.ribTextAlignLeft.Name = "ribTextAlignLeft"
        Me.ribTextAlignLeft.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextAlignLeft.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribTextAlignCenter
        '
        Me.ribTextAlignCenter.Id = "4f3beac7-0e81-4466-81ad-a2a099fe6cbb"
        Me.ribTextAlignCenter.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup23.SetLayoutGroupName(Me.ribTextAlignCenter, "textaligngrp")
        resources.ApplyResources(Me.ribTextAlignCenter, "ribTextAlignCenter")
        Me.ribTextAlignCenter.Name = "ribTextAlignCenter"
        Me.ribTextAlignCenter.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextAlignCenter.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribTextAlignRight
        '
        Me.ribTextAlignRight.Id = "d7d3f35e-3b1c-4d4c-a26a-8187e478b6f5"
        Me.ribTextAlignRight.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup23.SetLayoutGroupName(Me.ribTextAlignRight, "textaligngrp")
        resources.ApplyResources(Me.ribTextAlignRight, "ribTextAlignRight")
        Me.ribTextAlignRight.Name = "ribTextAlignRight"
        Me.ribTextAlignRight.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextAlignRight.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribTextAlignJustify
        '
        Me.ribTextAlignJustify.Id = "000bc261-22f7-4b86-8ae5-b10632d67234"
        Me.ribTextAlignJustify.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroup23.SetLayoutGroupName(Me.ribTextAlignJustify, "textaligngrp")
        resources.ApplyResources(Me.ribTextAlignJustify, "ribTextAlignJustify")
        Me.ribTextAlignJustify.Name = "ribTextAlignJustify"
        Me.ribTextAlignJustify.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextAlignJustify.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribBulletGroup
        '
        Me.ribBulletGroup.Controls.Add(Me.ribTextBullet)
        Me.ribBulletGroup.Controls.Add(Me.ribTextNumbered)
        Me.ribBulletGroup.DialogLauncherButtonVisible = False
        Me.ribBulletGroup.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.ribBulletGroup.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.ribBulletGroup, "ribBulletGroup")
        Me.ribBulletGroup.Name = "ribBulletGroup"
        '
        'ribTextBullet
        '
        Me.ribTextBullet.Id = "9a3460c2-b0eb-4376-a227-fa4d4ef2029f"
        Me.ribTextBullet.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribTextBullet, "ribTextBullet")
        Me.ribTextBullet.Name = "ribTextBullet"
        Me.ribTextBullet.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextBullet.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribTextNumbered
        '
        Me.ribTextNumbered.Id = "4660db29-0a5b-4444-9dff-701368e24108"
        Me.ribTextNumbered.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribTextNumbered, "ribTextNumbered")
        Me.ribTextNumbered.Name = "ribTextNumbered"
        Me.ribTextNumbered.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextNumbered.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroup33
        '
        Me.RibbonGroup33.Controls.Add(Me.ribTextIndentLeft)
        Me.RibbonGroup33.Controls.Add(Me.ribTextIndentRight)
        Me.RibbonGroup33.DialogLauncherButtonVisible = False
        Me.RibbonGroup33.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroup33.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroup33, "RibbonGroup33")
        Me.RibbonGroup33.Name = "RibbonGroup33"
        '
        'ribTextIndentLeft
        '
        Me.ribTextIndentLeft.Id = "6f14475f-28e0-497e-bf27-6206ff2373a4"
        Me.ribTextIndentLeft.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribTextIndentLeft, "ribTextIndentLeft")
        Me.ribTextIndentLeft.Name = "ribTextIndentLeft"
        Me.ribTextIndentLeft.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextIndentLeft.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribTextIndentRight
        '
        Me.ribTextIndentRight.Id = "c39b3456-0269-4179-b902-99eeaff522db"
        Me.ribTextIndentRight.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribTextIndentRight, "ribTextIndentRight")
        Me.ribTextIndentRight.Name = "ribTextIndentRight"
        Me.ribTextIndentRight.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextIndentRight.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroupDimensionsAuto
        '
        Me.RibbonGroupDimensionsAuto.Controls.Add(Me.ribDimensionsFullWidth)
        Me.RibbonGroupDimensionsAuto.Controls.Add(Me.ribDimensionsAutoHeight)
        Me.RibbonGroupDimensionsAuto.DialogLauncherButtonVisible = False
        Me.RibbonGroupDimensionsAuto.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroupDimensionsAuto.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroupDimensionsAuto, "RibbonGroupDimensionsAuto")
        Me.RibbonGroupDimensionsAuto.Name = "RibbonGroupDimensionsAuto"
        '
        'ribDimensionsFullWidth
        '
        Me.ribDimensionsFullWidth.Id = "dfb6eb0a-d8c3-474d-8bef-9206a07365ce"
        Me.ribDimensionsFullWidth.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribDimensionsFullWidth, "ribDimensionsFullWidth")
        Me.ribDimensionsFullWidth.Name = "ribDimensionsFullWidth"
        Me.ribDimensionsFullWidth.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribDimensionsFullWidth.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribDimensionsAutoHeight
        '
        Me.ribDimensionsAutoHeight.Id = "effee4c5-17f0-491b-bebc-e90c5dda5dd6"
        Me.ribDimensionsAutoHeight.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribDimensionsAutoHeight, "ribDimensionsAutoHeight")
        Me.ribDimensionsAutoHeight.Name = "ribDimensionsAutoHeight"
        Me.ribDimensionsAutoHeight.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribDimensionsAutoHeight.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroupDimensions
        '
        Me.RibbonGroupDimensions.Controls.Add(Me.Panel7)
        Me.RibbonGroupDimensions.DialogLauncherButtonVisible = False
        Me.RibbonGroupDimensions.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroupDimensions.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroupDimensions, "RibbonGroupDimensions")
        Me.RibbonGroupDimensions.Name = "RibbonGroupDimensions"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Transparent
        Me.Panel7.Controls.Add(Me.Label13)
        Me.Panel7.Controls.Add(Me.Label17)
        Me.Panel7.Controls.Add(Me.ribHeight)
        Me.Panel7.Controls.Add(Me.ribWidth)
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Name = "Panel7"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.Label13.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.Label17.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ribHeight
        '
        Me.ribHeight.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribHeight, "ribHeight")
        Me.ribHeight.Id = "db9ab5e0-ddd0-4214-954c-6652c3f4c2b3"
        Me.ribHeight.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.ribHeight.Name = "ribHeight"
        Me.ribHeight.TextEditorWidth = 39
        '
        'ribWidth
        '
        Me.ribWidth.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribWidth, "ribWidth")
        Me.ribWidth.Id = "bb7494a8-7628-43c1-bae2-c47f0fab2d01"
        Me.ribWidth.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.ribWidth.Name = "ribWidth"
        Me.ribWidth.TextEditorWidth = 39
        '
        'RibbonGroupParentAlignment
        '
        Me.RibbonGroupParentAlignment.Controls.Add(Me.ribParentAlignmentLabel)
        Me.RibbonGroupParentAlignment.Controls.Add(Me.ribParentAlignmentNone)
        Me.RibbonGroupParentAlignment.Controls.Add(Me.ribParentAlignmentCenter)
        Me.RibbonGroupParentAlignment.Controls.Add(Me.Label12)
        Me.RibbonGroupParentAlignment.Controls.Add(Me.ribParentAlignmentLeft)
        Me.RibbonGroupParentAlignment.Controls.Add(Me.ribParentAlignmentRight)
        Me.RibbonGroupParentAlignment.DialogLauncherButtonVisible = False
        Me.RibbonGroupParentAlignment.InformativenessExcludedLevels.Add("Elegant.Ui.RibbonGroupInformativenessLevel:Collapsed")
        Me.RibbonGroupParentAlignment.InformativenessExcludedLevels.Add("Elegant.Ui.RibbonGroupInformativenessLevel:Expanded")
        Me.RibbonGroupParentAlignment.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroupParentAlignment.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroupParentAlignment, "RibbonGroupParentAlignment")
        Me.RibbonGroupParentAlignment.Name = "RibbonGroupParentAlignment"
        '
        'ribParentAlignmentLabel
        '
        resources.ApplyResources(Me.ribParentAlignmentLabel, "ribParentAlignmentLabel")
        Me.ribParentAlignmentLabel.Name = "ribParentAlignmentLabel"
        '
        'ribParentAlignmentNone
        '
        Me.ribParentAlignmentNone.Id = "4bf88008-7e16-49fd-a1ba-b2867c6bb9dd"
        Me.ribParentAlignmentNone.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupParentAlignment.SetLayoutGroupName(Me.ribParentAlignmentNone, "textaligngrp")
        resources.ApplyResources(Me.ribParentAlignmentNone, "ribParentAlignmentNone")
        Me.ribParentAlignmentNone.Name = "ribParentAlignmentNone"
        Me.ribParentAlignmentNone.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribParentAlignmentNone.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribParentAlignmentCenter
        '
        Me.ribParentAlignmentCenter.Id = "7fe09d2e-2ebb-4c97-9567-94f79a3db2ea"
        Me.ribParentAlignmentCenter.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupParentAlignment.SetLayoutGroupName(Me.ribParentAlignmentCenter, "textaligngrp")
        resources.ApplyResources(Me.ribParentAlignmentCenter, "ribParentAlignmentCenter")
        Me.ribParentAlignmentCenter.Name = "ribParentAlignmentCenter"
        Me.ribParentAlignmentCenter.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribParentAlignmentCenter.SmallImages.Images"), System.Drawing.Image))})
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'ribParentAlignmentLeft
        '
        Me.ribParentAlignmentLeft.Id = "556f320c-ccee-4045-a84d-14dd3cc7dc50"
        Me.ribParentAlignmentLeft.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupParentAlignment.SetLayoutGroupName(Me.ribParentAlignmentLeft, "textaligngrp")
        resources.ApplyResources(Me.ribParentAlignmentLeft, "ribParentAlignmentLeft")
        Me.ribParentAlignmentLeft.Name = "ribParentAlignmentLeft"
        Me.ribParentAlignmentLeft.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribParentAlignmentLeft.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribParentAlignmentRight
        '
        Me.ribParentAlignmentRight.Id = "534d9806-f96b-4702-8240-f86e4351d5d4"
        Me.ribParentAlignmentRight.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupParentAlignment.SetLayoutGroupName(Me.ribParentAlignmentRight, "textaligngrp")
        resources.ApplyResources(Me.ribParentAlignmentRight, "ribParentAlignmentRight")
        Me.ribParentAlignmentRight.Name = "ribParentAlignmentRight"
        Me.ribParentAlignmentRight.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribParentAlignmentRight.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroupContentAlignment
        '
        Me.RibbonGroupContentAlignment.Controls.Add(Me.ribContentAlignmentNone)
        Me.RibbonGroupContentAlignment.Controls.Add(Me.ribContentAlignmentCenter)
        Me.RibbonGroupContentAlignment.Controls.Add(Me.Label14)
        Me.RibbonGroupContentAlignment.Controls.Add(Me.ribContentAlignmentLeft)
        Me.RibbonGroupContentAlignment.Controls.Add(Me.ribContentAlignmentRight)
        Me.RibbonGroupContentAlignment.DialogLauncherButtonVisible = False
        Me.RibbonGroupContentAlignment.InformativenessExcludedLevels.Add("Elegant.Ui.RibbonGroupInformativenessLevel:Collapsed")
        Me.RibbonGroupContentAlignment.InformativenessExcludedLevels.Add("Elegant.Ui.RibbonGroupInformativenessLevel:Expanded")
        Me.RibbonGroupContentAlignment.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroupContentAlignment.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroupContentAlignment, "RibbonGroupContentAlignment")
        Me.RibbonGroupContentAlignment.Name = "RibbonGroupContentAlignment"
        '
        'ribContentAlignmentNone
        '
        Me.ribContentAlignmentNone.Id = "a0129698-64f5-4b39-baf8-b3f1ed099f3b"
        Me.ribContentAlignmentNone.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupContentAlignment.SetLayoutGroupName(Me.ribContentAlignmentNone, "textaligngrp")
        resources.ApplyResources(Me.ribContentAlignmentNone, "ribContentAlignmentNone")
        Me.ribContentAlignmentNone.Name = "ribContentAlignmentNone"
        Me.ribContentAlignmentNone.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribContentAlignmentNone.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribContentAlignmentCenter
        '
        Me.ribContentAlignmentCenter.Id = "b73bceaf-e049-44b8-8eb0-4e643fec4cf6"
        Me.ribContentAlignmentCenter.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupContentAlignment.SetLayoutGroupName(Me.ribContentAlignmentCenter, "textaligngrp")
        resources.ApplyResources(Me.ribContentAlignmentCenter, "ribContentAlignmentCenter")
        Me.ribContentAlignmentCenter.Name = "ribContentAlignmentCenter"
        Me.ribContentAlignmentCenter.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribContentAlignmentCenter.SmallImages.Images"), System.Drawing.Image))})
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'ribContentAlignmentLeft
        '
        Me.ribContentAlignmentLeft.Id = "435c7e3a-e36c-42ac-9e4a-e9f680cab03b"
        Me.ribContentAlignmentLeft.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupContentAlignment.SetLayoutGroupName(Me.ribContentAlignmentLeft, "textaligngrp")
        resources.ApplyResources(Me.ribContentAlignmentLeft, "ribContentAlignmentLeft")
        Me.ribContentAlignmentLeft.Name = "ribContentAlignmentLeft"
        Me.ribContentAlignmentLeft.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribContentAlignmentLeft.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribContentAlignmentRight
        '
        Me.ribContentAlignmentRight.Id = "ef642459-e35f-4b9e-a95e-2f8438555485"
        Me.RibbonGroupContentAlignment.SetLayoutGroupName(Me.ribContentAlignmentRight, "textaligngrp")
        resources.ApplyResources(Me.ribContentAlignmentRight, "ribContentAlignmentRight")
        Me.ribContentAlignmentRight.Name = "ribContentAlignmentRight"
        Me.ribContentAlignmentRight.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribContentAlignmentRight.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroupRelativeAlignment
        '
        Me.RibbonGroupRelativeAlignment.Controls.Add(Me.Panel8)
        Me.RibbonGroupRelativeAlignment.Controls.Add(Me.ribRelativeAlignmentLineBreak)
        Me.RibbonGroupRelativeAlignment.DialogLauncherButtonVisible = False
        Me.RibbonGroupRelativeAlignment.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroupRelativeAlignment.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroupRelativeAlignment, "RibbonGroupRelativeAlignment")
        Me.RibbonGroupRelativeAlignment.Name = "RibbonGroupRelativeAlignment"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.ribRelativeAlignmentLeft)
        Me.Panel8.Controls.Add(Me.ribRelativeAlignmentCenter)
        Me.Panel8.Controls.Add(Me.ribRelativeAlignmentRight)
        resources.ApplyResources(Me.Panel8, "Panel8")
        Me.Panel8.Name = "Panel8"
        '
        'ribRelativeAlignmentLeft
        '
        Me.ribRelativeAlignmentLeft.Id = "fd7bc86d-aedd-4d9d-897e-92e9062b3d1a"
        Me.ribRelativeAlignmentLeft.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupRelativeAlignment.SetLayoutGroupName(Me.ribRelativeAlignmentLeft, "textaligngrp")
        resources.ApplyResources(Me.ribRelativeAlignmentLeft, "ribRelativeAlignmentLeft")
        Me.ribRelativeAlignmentLeft.Name = "ribRelativeAlignmentLeft"
        Me.ribRelativeAlignmentLeft.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribRelativeAlignmentLeft.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribRelativeAlignmentCenter
        '
        Me.ribRelativeAlignmentCenter.Id = "16852d14-46cf-4a30-a810-7a2f2059f3d6"
        Me.ribRelativeAlignmentCenter.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribRelativeAlignmentCenter, "ribRelativeAlignmentCenter")
        Me.ribRelativeAlignmentCenter.Name = "ribRelativeAlignmentCenter"
        Me.ribRelativeAlignmentCenter.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribRelativeAlignmentCenter.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribRelativeAlignmentRight
        '
        Me.ribRelativeAlignmentRight.Id = "d3d55a6c-bd9c-4009-9318-c3242293935c"
        Me.ribRelativeAlignmentRight.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupRelativeAlignment.SetLayoutGroupName(Me.ribRelativeAlignmentRight, "textaligngrp")
        resources.ApplyResources(Me.ribRelativeAlignmentRight, "ribRelativeAlignmentRight")
        Me.ribRelativeAlignmentRight.Name = "ribRelativeAlignmentRight"
        Me.ribRelativeAlignmentRight.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribRelativeAlignmentRight.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribRelativeAlignmentLineBreak
        '
        Me.ribRelativeAlignmentLineBreak.Id = "d9bfb899-e15c-4b62-b2c9-7a83e2f9289d"
        Me.ribRelativeAlignmentLineBreak.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupRelativeAlignment.SetLayoutGroupName(Me.ribRelativeAlignmentLineBreak, "textaligngrp")
        resources.ApplyResources(Me.ribRelativeAlignmentLineBreak, "ribRelativeAlignmentLineBreak")
        Me.ribRelativeAlignmentLineBreak.Name = "ribRelativeAlignmentLineBreak"
        Me.ribRelativeAlignmentLineBreak.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribRelativeAlignmentLineBreak.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroupDocking
        '
        Me.RibbonGroupDocking.Controls.Add(Me.ribRelativeAlignmentTop)
        Me.RibbonGroupDocking.Controls.Add(Me.ribRelativeAlignmentNone)
        Me.RibbonGroupDocking.Controls.Add(Me.ribRelativeAlignmentBottom)
        Me.RibbonGroupDocking.DialogLauncherButtonVisible = False
        Me.RibbonGroupDocking.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroupDocking.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroupDocking, "RibbonGroupDocking")
        Me.RibbonGroupDocking.Name = "RibbonGroupDocking"
        '
        'ribRelativeAlignmentTop
        '
        Me.ribRelativeAlignmentTop.Id = "652544e1-d903-4ff3-aa00-b03e6354afe7"
        Me.ribRelativeAlignmentTop.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        Me.RibbonGroupDocking.SetLayoutGroupName(Me.ribRelativeAlignmentTop, "textaligngrp")
        resources.ApplyResources(Me.ribRelativeAlignmentTop, "ribRelativeAlignmentTop")
        Me.ribRelativeAlignmentTop.Name = "ribRelativeAlignmentTop"
        Me.ribRelativeAlignmentTop.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribRelativeAlignmentTop.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribRelativeAlignmentNone
        '
        Me.ribRelativeAlignmentNone.Id = "052f4b48-25db-46ff-abcd-64721805ad7f"
        Me.ribRelativeAlignmentNone.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribRelativeAlignmentNone, "ribRelativeAlignmentNone")
        Me.ribRelativeAlignmentNone.Name = "ribRelativeAlignmentNone"
        Me.ribRelativeAlignmentNone.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribRelativeAlignmentNone.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribRelativeAlignmentBottom
        '
        Me.ribRelativeAlignmentBottom.Id = "f0f6e6ed-bf1a-4fd3-b7c1-7013b83a287a"
        Me.ribRelativeAlignmentBottom.InformativenessMaximumLevel = "Elegant.Ui.RibbonGroupButtonInformativenessLevel:SmallImageWithText"
        resources.ApplyResources(Me.ribRelativeAlignmentBottom, "ribRelativeAlignmentBottom")
        Me.ribRelativeAlignmentBottom.Name = "ribRelativeAlignmentBottom"
        Me.ribRelativeAlignmentBottom.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribRelativeAlignmentBottom.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibbonGroupMargin
        '
        Me.RibbonGroupMargin.Controls.Add(Me.Panel4)
        Me.RibbonGroupMargin.DialogLauncherButtonVisible = False
        Me.RibbonGroupMargin.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroupMargin.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroupMargin, "RibbonGroupMargin")
        Me.RibbonGroupMargin.Name = "RibbonGroupMargin"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.ribMarginLeft)
        Me.Panel4.Controls.Add(Me.ribMarginRight)
        Me.Panel4.Controls.Add(Me.ribMarginBottom)
        Me.Panel4.Controls.Add(Me.ribMarginTop)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.Label6.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.Label5.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.Label4.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.Label3.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ribMarginLeft
        '
        Me.ribMarginLeft.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribMarginLeft, "ribMarginLeft")
        Me.ribMarginLeft.Id = "79bae303-5634-435d-9495-ca7098492706"
        Me.ribMarginLeft.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribMarginLeft.Name = "ribMarginLeft"
        Me.ribMarginLeft.TextEditorWidth = 10
        '
        'ribMarginRight
        '
        Me.ribMarginRight.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribMarginRight, "ribMarginRight")
        Me.ribMarginRight.Id = "d596cde9-87f1-4243-b0de-0599708e80e8"
        Me.ribMarginRight.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribMarginRight.Name = "ribMarginRight"
        Me.ribMarginRight.TextEditorWidth = 10
        '
        'ribMarginBottom
        '
        Me.ribMarginBottom.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribMarginBottom, "ribMarginBottom")
        Me.ribMarginBottom.Id = "4e2d26d5-17e9-4e54-9221-83f9a2213956"
        Me.ribMarginBottom.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribMarginBottom.Name = "ribMarginBottom"
        Me.ribMarginBottom.TextEditorWidth = 10
        '
        'ribMarginTop
        '
        Me.ribMarginTop.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribMarginTop, "ribMarginTop")
        Me.ribMarginTop.Id = "2c3b7e81-1080-464f-965f-6332b4b0b2a9"
        Me.ribMarginTop.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribMarginTop.Name = "ribMarginTop"
        Me.ribMarginTop.TextEditorWidth = 10
        '
        'RibbonGroupPadding
        '
        Me.RibbonGroupPadding.Controls.Add(Me.Panel5)
        Me.RibbonGroupPadding.DialogLauncherButtonVisible = False
        Me.RibbonGroupPadding.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroupPadding.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroupPadding, "RibbonGroupPadding")
        Me.RibbonGroupPadding.Name = "RibbonGroupPadding"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Controls.Add(Me.ribPaddingLeft)
        Me.Panel5.Controls.Add(Me.ribPaddingRight)
        Me.Panel5.Controls.Add(Me.ribPaddingBottom)
        Me.Panel5.Controls.Add(Me.ribPaddingTop)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.Label8.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.Label9.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.Label10.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.Label11.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ribPaddingLeft
        '
        Me.ribPaddingLeft.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribPaddingLeft, "ribPaddingLeft")
        Me.ribPaddingLeft.Id = "c4dbe373-b301-478a-81fb-94ea9da4b8e6"
        Me.ribPaddingLeft.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribPaddingLeft.Name = "ribPaddingLeft"
        Me.ribPaddingLeft.TextEditorWidth = 10
        '
        'ribPaddingRight
        '
        Me.ribPaddingRight.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribPaddingRight, "ribPaddingRight")
        Me.ribPaddingRight.Id = "4176e445-439a-4216-895e-1d812b112cc1"
        Me.ribPaddingRight.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribPaddingRight.Name = "ribPaddingRight"
        Me.ribPaddingRight.TextEditorWidth = 10
        '
        'ribPaddingBottom
        '
        Me.ribPaddingBottom.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribPaddingBottom, "ribPaddingBottom")
        Me.ribPaddingBottom.Id = "e4afefcf-b485-4abf-b1fb-2794f75bbae3"
        Me.ribPaddingBottom.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribPaddingBottom.Name = "ribPaddingBottom"
        Me.ribPaddingBottom.TextEditorWidth = 10
        '
        'ribPaddingTop
        '
        Me.ribPaddingTop.BannerTextStyle = System.Drawing.FontStyle.Regular
        resources.ApplyResources(Me.ribPaddingTop, "ribPaddingTop")
        Me.ribPaddingTop.Id = "4a7b7c99-45e2-4d21-8dfd-03f9960752b1"
        Me.ribPaddingTop.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ribPaddingTop.Name = "ribPaddingTop"
        Me.ribPaddingTop.TextEditorWidth = 10
        '
        'RibbonGroup32
        '
        Me.RibbonGroup32.Controls.Add(Me.ribHomeLink)
        Me.RibbonGroup32.Controls.Add(Me.ribTextNextLink)
        Me.RibbonGroup32.Controls.Add(Me.Separator5)
        Me.RibbonGroup32.Controls.Add(Me.ribTextStripEncoding)
        Me.RibbonGroup32.Controls.Add(Me.PictureBox1)
        Me.RibbonGroup32.DialogLauncherButtonVisible = False
        Me.RibbonGroup32.InformativenessFixedLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        Me.RibbonGroup32.InformativenessMinimumLevel = "Elegant.Ui.RibbonGroupInformativenessLevel:Expanded"
        resources.ApplyResources(Me.RibbonGroup32, "RibbonGroup32")
        Me.RibbonGroup32.Name = "RibbonGroup32"
        '
        'ribHomeLink
        '
        Me.ribHomeLink.Id = "793cc1d9-b029-4cdb-a2fb-1c15e8f4c1d7"
        Me.ribHomeLink.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribHomeLink.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribHomeLink, "ribHomeLink")
        Me.ribHomeLink.Name = "ribHomeLink"
        '
        'ribTextNextLink
        '
        Me.ribTextNextLink.Id = "206ece71-da7f-4d46-b66c-042700c435dd"
        Me.ribTextNextLink.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextNextLink.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribTextNextLink, "ribTextNextLink")
        Me.ribTextNextLink.Name = "ribTextNextLink"
        '
        'Separator5
        '
        Me.Separator5.Id = "5901fb98-06b0-42c3-8bb3-0d999e78d257"
        resources.ApplyResources(Me.Separator5, "Separator5")
        Me.Separator5.Name = "Separator5"
        '
        'ribTextStripEncoding
        '
        Me.ribTextStripEncoding.Id = "2022858e-4596-479e-ab94-00afba60fa68"
        Me.ribTextStripEncoding.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextStripEncoding.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribTextStripEncoding, "ribTextStripEncoding")
        Me.ribTextStripEncoding.Name = "ribTextStripEncoding"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'RibbonGroup8
        '
        Me.RibbonGroup8.Controls.Add(Me.ribSelectBringToFront)
        Me.RibbonGroup8.Controls.Add(Me.ribSelectSendToBack)
        Me.RibbonGroup8.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup8, "RibbonGroup8")
        Me.RibbonGroup8.Name = "RibbonGroup8"
        '
        'ribSelectBringToFront
        '
        Me.ribSelectBringToFront.Id = "ec6b2e30-bbfb-4ca1-aac0-76a44d951350"
        Me.ribSelectBringToFront.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectBringToFront.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribSelectBringToFront, "ribSelectBringToFront")
        Me.ribSelectBringToFront.Name = "ribSelectBringToFront"
        '
        'ribSelectSendToBack
        '
        Me.ribSelectSendToBack.Id = "4aa6c06a-9d6a-45d2-8a0b-2a921216fe06"
        Me.ribSelectSendToBack.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectSendToBack.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribSelectSendToBack, "ribSelectSendToBack")
        Me.ribSelectSendToBack.Name = "ribSelectSendToBack"
        '
        'RibGroupes
        '
        Me.RibGroupes.Controls.Add(Me.ribSelectAddToGroup)
        Me.RibGroupes.Controls.Add(Me.ribSelectRemoveFromGroup)
        Me.RibGroupes.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibGroupes, "RibGroupes")
        Me.RibGroupes.Name = "RibGroupes"
        '
        'ribSelectAddToGroup
        '
        Me.ribSelectAddToGroup.DescriptionText = Nothing
        Me.ribSelectAddToGroup.Id = "8e5936d7-619f-4d3e-9f0f-0bbd8a654473"
        Me.ribSelectAddToGroup.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectAddToGroup.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribSelectAddToGroup, "ribSelectAddToGroup")
        Me.ribSelectAddToGroup.Name = "ribSelectAddToGroup"
        Me.ribSelectAddToGroup.Popup = Me.PopupMenu1
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Items.AddRange(New System.Windows.Forms.Control() {Me.ribSelectAddToNewGroup})
        Me.PopupMenu1.KeepPopupsWithOffsetPlacementWithinPlacementArea = False
        Me.PopupMenu1.PlacementMode = CType(3, Elegant.Ui.PopupPlacementMode)
        Me.PopupMenu1.Size = New System.Drawing.Size(100, 100)
        '
        'ribSelectAddToNewGroup
        '
        Me.ribSelectAddToNewGroup.Id = "0fe6a90d-6556-4a9d-9e38-36389d8a36b1"
        resources.ApplyResources(Me.ribSelectAddToNewGroup, "ribSelectAddToNewGroup")
        Me.ribSelectAddToNewGroup.Name = "ribSelectAddToNewGroup"
        '
        'ribSelectRemoveFromGroup
        '
        Me.ribSelectRemoveFromGroup.Id = "8668783e-f0be-4eb3-b639-19e419b39932"
        Me.ribSelectRemoveFromGroup.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectRemoveFromGroup.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribSelectRemoveFromGroup, "ribSelectRemoveFromGroup")
        Me.ribSelectRemoveFromGroup.Name = "ribSelectRemoveFromGroup"
        '
        'RibbonGroup7
        '
        Me.RibbonGroup7.Controls.Add(Me.ribSelectionNestingModeActive)
        Me.RibbonGroup7.Controls.Add(Me.ribSelectAddToParent)
        Me.RibbonGroup7.DialogLauncherButtonVisible = False
        resources.ApplyResources(Me.RibbonGroup7, "RibbonGroup7")
        Me.RibbonGroup7.Name = "RibbonGroup7"
        '
        'ribSelectionNestingModeActive
        '
        Me.ribSelectionNestingModeActive.Id = "98440cb5-e616-4b41-bfea-2634c925ca11"
        Me.ribSelectionNestingModeActive.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectionNestingModeActive.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribSelectionNestingModeActive, "ribSelectionNestingModeActive")
        Me.ribSelectionNestingModeActive.Name = "ribSelectionNestingModeActive"
        Me.ribSelectionNestingModeActive.Pressed = True
        Me.ribSelectionNestingModeActive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ribSelectAddToParent
        '
        Me.ribSelectAddToParent.DescriptionText = Nothing
        Me.ribSelectAddToParent.Id = "83a7dd9e-c609-47f1-8e62-28c58a3685f6"
        Me.ribSelectAddToParent.LargeImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribSelectAddToParent.LargeImages.Images"), System.Drawing.Image))})
        resources.ApplyResources(Me.ribSelectAddToParent, "ribSelectAddToParent")
        Me.ribSelectAddToParent.Name = "ribSelectAddToParent"
        Me.ribSelectAddToParent.Popup = Me.PopupMenu6
        '
        'PopupMenu6
        '
        Me.PopupMenu6.Items.AddRange(New System.Windows.Forms.Control() {Me.ribSelectAddToNewPanel})
        Me.PopupMenu6.KeepPopupsWithOffsetPlacementWithinPlacementArea = False
        Me.PopupMenu6.PlacementMode = CType(3, Elegant.Ui.PopupPlacementMode)
        Me.PopupMenu6.Size = New System.Drawing.Size(100, 100)
        '
        'ribSelectAddToNewPanel
        '
        Me.ribSelectAddToNewPanel.Id = "e514d436-5540-4243-af19-56628de7bf21"
        resources.ApplyResources(Me.ribSelectAddToNewPanel, "ribSelectAddToNewPanel")
        Me.ribSelectAddToNewPanel.Name = "ribSelectAddToNewPanel"
        '
        'RibAcceuilTab
        '
        Me.Controls.Add(Me.ribGrpActions)
        Me.Controls.Add(Me.fontRbnGroup)
        Me.Controls.Add(Me.RibbonGroup23)
        Me.Controls.Add(Me.ribBulletGroup)
        Me.Controls.Add(Me.RibbonGroup33)
        Me.Controls.Add(Me.RibbonGroupDimensionsAuto)
        Me.Controls.Add(Me.RibbonGroupDimensions)
        Me.Controls.Add(Me.RibbonGroupParentAlignment)
        Me.Controls.Add(Me.RibbonGroupContentAlignment)
        Me.Controls.Add(Me.RibbonGroupRelativeAlignment)
        Me.Controls.Add(Me.RibbonGroupDocking)
        Me.Controls.Add(Me.RibbonGroupMargin)
        Me.Controls.Add(Me.RibbonGroupPadding)
        Me.Controls.Add(Me.RibbonGroup32)
        Me.Controls.Add(Me.RibbonGroup7)
        Me.Controls.Add(Me.RibbonGroup8)
        Me.Controls.Add(Me.RibGroupes)
        Me.Name = "accueilTab"
        CType(Me.ribGrpActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fontRbnGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribBulletGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroupDimensionsAuto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroupDimensions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroupParentAlignment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroupContentAlignment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroupRelativeAlignment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroupDocking, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroupMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribMarginLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribMarginRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribMarginBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribMarginTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroupPadding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribPaddingLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribPaddingRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribPaddingBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ribPaddingTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibGroupes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonGroup7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
