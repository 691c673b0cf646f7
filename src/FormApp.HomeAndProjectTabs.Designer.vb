Imports LMWebCreatorCommon
Partial Class FormApp
    Inherits System.Windows.Forms.Form


    Friend WithEvents ribHomeCut As Elegant.Ui.Button
    Friend WithEvents ribHomePaste As Elegant.Ui.Button
    Friend WithEvents Separator7 As Elegant.Ui.Separator
    Friend WithEvents ribHomeDelete As Elegant.Ui.Button
    Friend WithEvents ribHomeSelectAll As Elegant.Ui.Button
    Friend WithEvents ribHomeUndo As Elegant.Ui.Button
    Friend WithEvents Separator5 As Elegant.Ui.Separator
    Friend WithEvents ribTextStripEncoding As Elegant.Ui.Button
    Friend WithEvents formatTab As Elegant.Ui.RibbonTabPage
    Friend WithEvents Separator8 As Elegant.Ui.Separator
    Friend WithEvents ribSelectionCut As Elegant.Ui.Button
    Friend WithEvents ribSelectionCopy As Elegant.Ui.Button
    Friend WithEvents ribSelectLink As Elegant.Ui.Button
    Friend WithEvents Separator9 As Elegant.Ui.Separator
    Friend WithEvents projectTab As Elegant.Ui.RibbonTabPage
    Friend WithEvents RibbonGroup18 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup17 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup16 As Elegant.Ui.RibbonGroup
    Friend WithEvents ribProjectIndexLABEL As Elegant.Ui.Label
    Friend WithEvents ribProjectIndex As Elegant.Ui.ComboBox
    Friend WithEvents ribProjectHomepage As Elegant.Ui.ComboBox
    Friend WithEvents ribProjectHomepageLABEL As Elegant.Ui.Label
    Friend WithEvents Separator10 As Elegant.Ui.Separator
    Friend WithEvents ribProjectAdminEnabled As Elegant.Ui.CheckBox
    Friend WithEvents ribProjectAdminUserLABEL As Elegant.Ui.Label
    Friend WithEvents ribProjectAdminPassword As Elegant.Ui.MaskedTextBox
    Friend WithEvents Label7 As Elegant.Ui.Label
    Friend WithEvents ribProjectAdminUser As Elegant.Ui.TextBox
    Friend WithEvents ribProjectAdminPasswordLABEL As Elegant.Ui.Label
    Friend WithEvents ribBrowserAlignGrp As Elegant.Ui.RibbonGroup
    Friend WithEvents ribProjectLeft As Elegant.Ui.ToggleButton
    Friend WithEvents ribProjectCenter As Elegant.Ui.ToggleButton
    Friend WithEvents ribProjectRight As Elegant.Ui.ToggleButton
    Friend WithEvents ribProjectFTP As Elegant.Ui.Button
    Friend WithEvents ribHomeCopy As Elegant.Ui.Button
    Friend WithEvents ribHomeGridColor As Elegant.Ui.ComboBox
    Friend WithEvents ribObjPaypal As Elegant.Ui.NavigationBarItem
    Friend WithEvents BackstageViewSeparator4 As Elegant.Ui.BackstageViewSeparator
    Friend WithEvents ribAutoSave As Elegant.Ui.CheckBox
    Friend WithEvents ribFileSave2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents ApplicationMenu1 As Elegant.Ui.ApplicationMenu
    Friend WithEvents DropDown1 As Elegant.Ui.DropDown
    Friend WithEvents ApplicationMenuRightPanePopupMenu1 As Elegant.Ui.ApplicationMenuRightPanePopupMenu
    Friend WithEvents Button3 As Elegant.Ui.Button
    Friend WithEvents Button4 As Elegant.Ui.Button
    Friend WithEvents Button5 As Elegant.Ui.Button
    Friend WithEvents Button1 As Elegant.Ui.Button
    Friend WithEvents Separator13 As Elegant.Ui.Separator
    Friend WithEvents Button6 As Elegant.Ui.Button
    Friend WithEvents Button7 As Elegant.Ui.Button
    Friend WithEvents Separator14 As Elegant.Ui.Separator
    Friend WithEvents Button8 As Elegant.Ui.Button
End Class
