Partial Class FormApp
    Inherits System.Windows.Forms.Form

    Friend WithEvents ribSelectBringToFront As Elegant.Ui.Button
    Friend WithEvents ribSelectSendToBack As Elegant.Ui.Button
    Friend WithEvents ribSelectAddToParent As Elegant.Ui.SplitButton
    Friend WithEvents fontRbnGroup As Elegant.Ui.RibbonGroup
    Friend WithEvents ribProjectBackupCreator As Elegant.Ui.Button
    Friend WithEvents ribTextFontCombo As Elegant.Ui.ComboBox
    Friend WithEvents ribTextFontSizeCombo As Elegant.Ui.ComboBox
    Friend WithEvents RibbonGroup32 As Elegant.Ui.RibbonGroup
    Friend WithEvents ribTextNextLink As Elegant.Ui.Button
    Friend WithEvents tipsRbnBtn As Elegant.Ui.Button
    Friend WithEvents helpcenterRbnBtn As Elegant.Ui.Button
    Friend WithEvents ribToolsSiteManager As Elegant.Ui.Button
    Friend WithEvents ribToolsFlashConverter As Elegant.Ui.Button
    Friend WithEvents ribToolsWebService As Elegant.Ui.Button
    Friend WithEvents ribHomeResetToolbars As Elegant.Ui.Button
    Friend WithEvents aboutRbnBtn As Elegant.Ui.Button
    Friend WithEvents ribHomeRefresh As Elegant.Ui.Button
    Friend WithEvents RibGroupes As Elegant.Ui.RibbonGroup
    Friend WithEvents ribSelectAddToGroup As Elegant.Ui.SplitButton
    Friend WithEvents ribSelectRemoveFromGroup As Elegant.Ui.Button
    Friend WithEvents BackstageView1 As Elegant.Ui.BackstageView
    Friend WithEvents ribFileOpen As Elegant.Ui.BackstageViewPage
    Friend WithEvents ribTabControlOpen As Elegant.Ui.TabControl
    Friend WithEvents ribFileClose2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents ribFileSaveAs2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents ribFileExit2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents BackstageViewSeparator2 As Elegant.Ui.BackstageViewSeparator
    Friend WithEvents ribTabPageBrowse As Elegant.Ui.TabPage
    Friend WithEvents ribTabPageRecent As Elegant.Ui.TabPage
    Friend WithEvents ribSelectAlignTop As Elegant.Ui.Button
    Friend WithEvents ribSelectAlignMiddle As Elegant.Ui.Button
    Friend WithEvents ribSelectAlignBottom As Elegant.Ui.Button
    Friend WithEvents ribSelectAlignLeft As Elegant.Ui.Button
    Friend WithEvents ribSelectAlignCenter As Elegant.Ui.Button
    Friend WithEvents ribSelectAlignRight As Elegant.Ui.Button
    Friend WithEvents ribTextItalic As Elegant.Ui.ToggleButton
    Friend WithEvents ribTextUnderline As Elegant.Ui.ToggleButton
    Friend WithEvents ribTextBold As Elegant.Ui.ToggleButton
    Friend WithEvents ribHomeGridVisible As Elegant.Ui.ToggleButton
End Class
