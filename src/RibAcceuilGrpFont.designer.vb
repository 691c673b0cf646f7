<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.DesignerCategory("UserControl")> _
<System.ComponentModel.ToolboxItem(True)> _
Partial Class RibAcceuilGrpFont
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibAcceuilGrpFont))
        Me.ribTextFontCombo = New Elegant.Ui.ComboBox()
        Me.ribTextFontSizeCombo = New Elegant.Ui.ComboBox()
        Me.ribTextColorCombo = New Elegant.Ui.ComboBox()
        Me.ribTextBold = New Elegant.Ui.ToggleButton()
        Me.ribTextItalic = New Elegant.Ui.ToggleButton()
        Me.ribTextUnderline = New Elegant.Ui.ToggleButton()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ribTextFontCombo
        '
        Me.ribTextFontCombo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ribTextFontCombo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ribTextFontCombo.FormattingEnabled = False
        Me.ribTextFontCombo.Id = New System.Guid("7190dfe7-cc41-4628-80a8-134bd988750f")
        resources.ApplyResources(Me.ribTextFontCombo, "ribTextFontCombo")
        Me.ribTextFontCombo.Name = "ribTextFontCombo"
        '
        'ribTextFontSizeCombo
        '
        Me.ribTextFontSizeCombo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ribTextFontSizeCombo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ribTextFontSizeCombo.BackColor = System.Drawing.SystemColors.Control
        Me.ribTextFontSizeCombo.FormattingEnabled = False
        Me.ribTextFontSizeCombo.Id = New System.Guid("56ffb349-7079-4016-96e8-e93527f2d03c")
        Me.ribTextFontSizeCombo.Items.AddRange(New Object() {"6", "8", "9", "10", "11", "12", "13", "14", "16", "18", "20", "22", "24", "28", "32", "36", "40", "48", "56", "64", "72"})
        resources.ApplyResources(Me.ribTextFontSizeCombo, "ribTextFontSizeCombo")
        Me.ribTextFontSizeCombo.Name = "ribTextFontSizeCombo"
        Me.ribTextFontSizeCombo.TabStop = False
        '
        'ribTextColorCombo
        '
        Me.ribTextColorCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ribTextColorCombo.Editable = False
        Me.ribTextColorCombo.FormattingEnabled = False
        Me.ribTextColorCombo.Id = New System.Guid("33473643-9329-404a-82fa-c375c1f42159")
        Me.ribTextColorCombo.ItemHeight = 15
        resources.ApplyResources(Me.ribTextColorCombo, "ribTextColorCombo")
        Me.ribTextColorCombo.Name = "ribTextColorCombo"
        '
        'ribTextBold
        '
        Me.ribTextBold.Id = New System.Guid("22971844-861a-4466-b12c-b6d6da3ec88e")
        Me.ribTextBold.InformativenessMaximumLevel = CType(resources.GetObject("ribTextBold.InformativenessMaximumLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        resources.ApplyResources(Me.ribTextBold, "ribTextBold")
        Me.ribTextBold.Name = "ribTextBold"
        Me.ribTextBold.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextBold.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribTextItalic
        '
        Me.ribTextItalic.Id = New System.Guid("027d8e96-f1b9-4159-8987-e5a468620e67")
        Me.ribTextItalic.InformativenessMaximumLevel = CType(resources.GetObject("ribTextItalic.InformativenessMaximumLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        resources.ApplyResources(Me.ribTextItalic, "ribTextItalic")
        Me.ribTextItalic.Name = "ribTextItalic"
        Me.ribTextItalic.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextItalic.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribTextUnderline
        '
        Me.ribTextUnderline.Id = New System.Guid("3f3e1d30-c21d-4ffb-af0b-b1b506891452")
        Me.ribTextUnderline.InformativenessMaximumLevel = CType(resources.GetObject("ribTextUnderline.InformativenessMaximumLevel"), Elegant.Ui.RibbonGroupButtonInformativenessLevel)
        resources.ApplyResources(Me.ribTextUnderline, "ribTextUnderline")
        Me.ribTextUnderline.Name = "ribTextUnderline"
        Me.ribTextUnderline.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribTextUnderline.SmallImages.Images"), System.Drawing.Image))})
        '
        'RibAcceuilGrpFont
        '
        Me.Controls.Add(Me.ribTextFontCombo)
        Me.Controls.Add(Me.ribTextFontSizeCombo)
        Me.Controls.Add(Me.ribTextColorCombo)
        Me.Controls.Add(Me.ribTextBold)
        Me.Controls.Add(Me.ribTextItalic)
        Me.Controls.Add(Me.ribTextUnderline)
        Me.DialogLauncherButtonVisible = False
        Me.InformativenessFixedLevel = CType(resources.GetObject("fontRbnGroup.InformativenessFixedLevel"), Elegant.Ui.RibbonGroupInformativenessLevel)
        Me.InformativenessMinimumLevel = CType(resources.GetObject("fontRbnGroup.InformativenessMinimumLevel"), Elegant.Ui.RibbonGroupInformativenessLevel)
        resources.ApplyResources(Me, "fontRbnGroup")
        Me.Name = "fontRbnGroup"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents ribTextFontCombo As Elegant.Ui.ComboBox
    Private WithEvents ribTextFontSizeCombo As Elegant.Ui.ComboBox
    Private WithEvents ribTextColorCombo As Elegant.Ui.ComboBox
    Private WithEvents ribTextBold As Elegant.Ui.ToggleButton
    Private WithEvents ribTextItalic As Elegant.Ui.ToggleButton
    Private WithEvents ribTextUnderline As Elegant.Ui.ToggleButton
End Class
