Partial Class FormApp
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    Friend WithEvents ribHomeGridActive As Elegant.Ui.ToggleButton
    Friend WithEvents ribHomeCustomCode As Elegant.Ui.Button
    Friend WithEvents ribWebRemoveBrowser As Elegant.Ui.DropDown
    Friend WithEvents ribWebEditBrowser As Elegant.Ui.DropDown
    Friend WithEvents PopupMenu5 As Elegant.Ui.PopupMenu
    Friend WithEvents ImageListBrowsers As ImageList
    Friend WithEvents BackstageViewSeparator3 As Elegant.Ui.BackstageViewSeparator
    Friend WithEvents ribTabPageProject As Elegant.Ui.TabPage
    Friend WithEvents ribFileNewProject As Elegant.Ui.Button
    Friend WithEvents BackstageViewSeparator1 As Elegant.Ui.BackstageViewSeparator
    Friend WithEvents ribFilePrint2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents ListViewRecent As ListView
    Friend WithEvents NavigationBarGroupItemsContainer7 As Elegant.Ui.NavigationBarGroupItemsContainer
    Friend WithEvents ImageListRecent As ImageList
    Friend WithEvents ribButOpenOK As Elegant.Ui.Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ListView1 As ListView
    Friend WithEvents UcExplorerBrowser1 As LMWebCreatorKernelRes11.UCExplorerBrowser
    Friend WithEvents SplitContainer1 As SplitContainer
    Private WithEvents ImageListBrowse As ImageList
    Friend WithEvents ContextMenuExtenderProvider1 As Elegant.Ui.ContextMenuExtenderProvider
    Friend WithEvents ribFileNewProject2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents ribFileNewPage2 As Elegant.Ui.BackstageViewButton
    Friend WithEvents ribWebMetatags As Elegant.Ui.Button
    Friend WithEvents ribObjLabel As Elegant.Ui.NavigationBarItem
    Friend WithEvents ribObjPopup As Elegant.Ui.NavigationBarItem
    Private WithEvents ImageList As ImageList
    Private WithEvents ImageIcons As ImageList
    Friend WithEvents ImageListToolbar As ImageList
#End Region

End Class
