Imports System.ComponentModel
Imports LMWebCreatorCommon.Context
Imports Elegant.Ui
Namespace Controls.NavigationBars
    Partial Class NavbarObjectsPanel
        ''' <summary>
        ''' Required method for Designer support - do not modify
        ''' the contents of this method with the code editor.
        ''' </summary>
        Private Sub InitializeComponent()
            Dim resources As ComponentModel.ComponentResourceManager = New ComponentResourceManager(GetType(NavbarObjectsPanel))
            CType(Me.ribNavBarObjets, ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'ribNavBarObjets
            '
            Me.ribNavBarObjets.AddOrRemoveButtonsItemVisible = False
            Me.ribNavBarObjets.AllowCollapseAllGroups = False
            Me.ribNavBarObjets.BehaviorMode = GroupedNavigationBarBehaviorMode.Outlook1
            Me.ribNavBarObjets.CaptionVisible = False
            Me.ribNavBarObjets.Dock = DockStyle.Fill
            Me.ribNavBarObjets.GroupExpandButtonsVisible = False
            Me.ribNavBarObjets.Groups.AddRange(New Elegant.Ui.NavigationBarGroup() {NavigationBarGroupCommon, NavigationBarGroupLayout, NavigationBarGroupSocial, NavigationBarGroupMultimedia, NavigationBarGroupData, NavigationBarGroupDeprecated})
            Me.ribNavBarObjets.Id = "4ac5d8d9-1ee5-45bf-8fd6-9ab552d5568a"
            Me.ribNavBarObjets.ItemActionMode = GroupedNavigationBarItemActionMode.FirstDoubleClick
            Me.ribNavBarObjets.ItemDisplayMode = GroupedNavigationBarItemDisplayMode.SmallImageAndTextInTwoRows
            Me.ribNavBarObjets.Name = "ribNavBarObjets"
            Me.ribNavBarObjets.OnlyOneGroupCanBeExpanded = True
            Me.ribNavBarObjets.OutlookHeadersSplitterVisible = False
            Me.ribNavBarObjets.ShowFewerButtonsItemVisible = False
            Me.ribNavBarObjets.ShowMoreButtonsItemVisible = False
            Me.ribNavBarObjets.VisibleOutlookGroupHeadersCount = 6
            resources.ApplyResources(Me.ribNavBarObjets, "ribNavBarObjets")
            '
            'NavigationBarGroupLayout
            '
            Me.NavigationBarGroupLayout.Expanded = False
            '
            'NavbarObjectsPanel
            '
            Me.Controls.Add(Me.ribNavBarObjets)
            resources.ApplyResources(Me, "$this")
            Me.Name = "NavbarObjectsPanel"
            CType(Me.ribNavBarObjets, ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

        Private WithEvents ribNavBarObjets As New Elegant.Ui.GroupedNavigationBar
    End Class
End Namespace
