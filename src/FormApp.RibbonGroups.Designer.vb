Partial Class FormApp
    Inherits System.Windows.Forms.Form

    Friend WithEvents ribObjWeb As Elegant.Ui.NavigationBarItem
    Friend WithEvents ribObjGoogleTranslate As Elegant.Ui.NavigationBarItem
    Friend WithEvents ribObjForm As Elegant.Ui.NavigationBarItem
    Friend WithEvents RibbonGroup2 As Elegant.Ui.RibbonGroup
    Friend WithEvents browserGrp As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup5 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup4 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup15 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup14 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup13 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup12 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup11 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup9 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup8 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup7 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup21 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup20 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup27 As Elegant.Ui.RibbonGroup
    Friend WithEvents ribGridPanel As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup29 As Elegant.Ui.RibbonGroup
    Friend WithEvents RibbonGroup28 As Elegant.Ui.RibbonGroup
    Friend WithEvents ribSelectRefresh As Elegant.Ui.Button
    Friend WithEvents ribSelectDelete As Elegant.Ui.Button
    Friend WithEvents ribSelectFollowLink As Elegant.Ui.Button
    Friend WithEvents ribHomeReload As Elegant.Ui.Button
    Friend WithEvents ribHomePageWeight As Elegant.Ui.Button
    Friend WithEvents ribWebAddBrowser As Elegant.Ui.Button
    Friend WithEvents ribWebOptimize As Elegant.Ui.Button
    Friend WithEvents ribWebRebuild As Elegant.Ui.Button
    Friend WithEvents ribWebUpload As Elegant.Ui.Button
    Friend WithEvents ribWebHeaders As Elegant.Ui.Button
    Friend WithEvents ribWebSitemap As Elegant.Ui.Button
    Friend WithEvents ribWebGoogleAnalytics As Elegant.Ui.Button
    Friend WithEvents Separator2 As Elegant.Ui.Separator
    Friend WithEvents ribSelectSameWidth As Elegant.Ui.Button
    Friend WithEvents ribSelectSameHeight As Elegant.Ui.Button
    Friend WithEvents ribSelectSameSizeBoth As Elegant.Ui.Button
    Friend WithEvents ribSelectCenterHorz As Elegant.Ui.Button
    Friend WithEvents ribSelectCenterVert As Elegant.Ui.Button
    Friend WithEvents ribSelectSpaceHorz As Elegant.Ui.Button
    Friend WithEvents ribSelectSpaceVert As Elegant.Ui.Button
    Friend WithEvents ribSelectEnlargeTop As Elegant.Ui.Button
    Friend WithEvents ribSelectEnlargeBottom As Elegant.Ui.Button
    Friend WithEvents Separator1 As Elegant.Ui.Separator
    Friend WithEvents ribSelectEnlargeLeft As Elegant.Ui.Button
    Friend WithEvents ribSelectEnlargeRight As Elegant.Ui.Button

End Class
