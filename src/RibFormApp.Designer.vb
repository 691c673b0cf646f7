<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.DesignerCategory("UserControl")> _
Partial Class RibFormApp
    Inherits Elegant.Ui.Ribbon

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> 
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibFormApp))
        Me.accueilTab = New QuaroTor.RibAcceuilTab(Me)
        Me.toolTab = New QuaroTor.RibToolsTab(Me)
        Me.projectTab = New QuaroTor.RibProjectTab()
        Me.pageTab = New QuaroTor.RibPageTab()
        Me.formatTab = New QuaroTor.RibFormatTab()
        Me.helpTab = New QuaroTor.RibHelpTab()
        Me.ribAutoSave = New Elegant.Ui.CheckBox()
        Me.ribFileSave2 = New Elegant.Ui.BackstageViewButton()
        CType(Me.accueilTab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.toolTab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.projectTab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pageTab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.formatTab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.helpTab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'accueilTab
        '
        Me.accueilTab.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.accueilTab, "accueilTab")
        Me.accueilTab.KeyTip = Nothing
        Me.accueilTab.Name = "accueilTab"
        '
        'toolTab
        '
        resources.ApplyResources(Me.toolTab, "toolTab")
        Me.toolTab.KeyTip = Nothing
        Me.toolTab.Name = "toolTab"
        '
        'projectTab
        '
        resources.ApplyResources(Me.projectTab, "projectTab")
        Me.projectTab.KeyTip = Nothing
        Me.projectTab.Name = "projectTab"
        '
        'pageTab
        '
        resources.ApplyResources(Me.pageTab, "pageTab")
        Me.pageTab.KeyTip = Nothing
        Me.pageTab.Name = "pageTab"
        '
        'formatTab
        '
        resources.ApplyResources(Me.formatTab, "formatTab")
        Me.formatTab.KeyTip = Nothing
        Me.formatTab.Name = "formatTab"
        '
        'helpTab
        '
        resources.ApplyResources(Me.helpTab, "helpTab")
        Me.helpTab.KeyTip = Nothing
        Me.helpTab.Name = "helpTab"
        '
        'ribAutoSave
        '
        Me.ribAutoSave.CommandName = "AutoSave"
        Me.ribAutoSave.Id = "af2743d8-fc9e-4258-b513-903a7b4960df"
        Me.ribAutoSave.ImageToTextSpace = 5
        resources.ApplyResources(Me.ribAutoSave, "ribAutoSave")
        Me.ribAutoSave.Name = "ribAutoSave"
        Me.ribAutoSave.ScreenTip.Text = resources.GetString("ribAutoSave.ScreenTip.Text")
        '
        'ribFileSave2
        '
        Me.ribFileSave2.CommandName = "Save"
        Me.ribFileSave2.Id = "342c8275-ce64-480c-a773-bc4f3c6f91e4"
        Me.ribFileSave2.ImageToTextSpace = 5
        resources.ApplyResources(Me.ribFileSave2, "ribFileSave2")
        Me.ribFileSave2.Name = "ribFileSave2"
        Me.ribFileSave2.SmallImages.Images.AddRange(New Elegant.Ui.ControlImage() {New Elegant.Ui.ControlImage("Normal", CType(resources.GetObject("ribFileSave2.SmallImages.Images"), System.Drawing.Image))})
        '
        'ribFormApp
        '
        Me.AllowRibbonContextMenu = False
        Me.ApplicationButtonStyle = Elegant.Ui.RibbonApplicationButtonStyle.Excel14
        resources.ApplyResources(Me, "ribFormApp")
        Me.BackColor = System.Drawing.Color.AntiqueWhite
        Me.CurrentTabPage = Me.toolTab
        Me.Id = "fa21cf3b-c4f5-40f6-8ca3-a77ed7e87ec7"
        Me.Name = "ribFormApp"
        Me.QuickAccessToolbarControls.AddRange(New Elegant.Ui.Control() {Me.ribAutoSave, Me.ribFileSave2, Me.pageTab.ControlGallerySelectPage})
        Me.QuickAccessToolbarCustomizationDialogEnabled = False
        Me.QuickAccessToolbarCustomizationEnabled = False
        Me.QuickAccessToolbarDropDownVisible = False
        Me.TabPages.AddRange(New Elegant.Ui.RibbonTabPage() {Me.accueilTab, Me.projectTab, Me.pageTab, Me.formatTab, Me.toolTab, Me.helpTab})
        Me.UseVisualThemeForBackground = False
        Me.UseVisualThemeForForeground = False
        CType(Me.accueilTab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.toolTab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.projectTab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pageTab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.formatTab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.helpTab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents accueilTab As QuaroTor.RibAcceuilTab
    Private WithEvents toolTab As QuaroTor.RibToolsTab
    Private WithEvents projectTab As QuaroTor.RibProjectTab
    Private WithEvents pageTab As QuaroTor.RibPageTab
    Private WithEvents formatTab As QuaroTor.RibFormatTab
    Private WithEvents helpTab As QuaroTor.RibHelpTab
    Private WithEvents ribAutoSave As Elegant.Ui.CheckBox
    Private WithEvents ribFileSave2 As Elegant.Ui.BackstageViewButton
End Class
