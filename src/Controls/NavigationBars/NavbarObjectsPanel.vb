' Hosts a grouped navigation bar whose items are the insertable page objects, drawn from six group
' controls that each receive the main form in Initialize. Initialize picks one of two bar layouts
' from a feature flag, and LocalizeDesktopApp or LocalizeMobileApp then hides items or rebuilds
' the groups for the target app type. UpdateMenu enables or disables every grouped item.
' GetRibbonElementRecords flattens the bar into plain records with numeric string keys and fills a
' key-to-item map. InvokeRibbonElement uses that map, so it only works for keys returned by the
' latest GetRibbonElementRecords call.
Imports System.Drawing
Imports LMWebCreatorCommon.Context
Imports System.Windows.Forms

Namespace Controls.NavigationBars
    Partial Friend Class NavbarObjectsPanel
        Inherits UserControl

        ''' <summary>
        ''' The six group controls are created with the panel and receive the form only in
        ''' Initialize, so their items should not be used before that call.
        ''' </summary>
        Private ReadOnly Property NavigationBarGroupCommon As New NavbarGroupCommon
        Private ReadOnly Property NavigationBarGroupLayout As New NavbarGroupLayout
        Private ReadOnly Property NavigationBarGroupSocial As New NavbarGroupSocial
        Private ReadOnly Property NavigationBarGroupMultimedia As New NavbarGroupMultimedia
        Private ReadOnly Property NavigationBarGroupData As New NavbarGroupData
        Private ReadOnly Property NavigationBarGroupDeprecated As New NavbarGroupDeprecated

        ''' <summary>
        ''' Maps keys such as "1" or "2" to live bar items; it is cleared and refilled on every
        ''' GetRibbonElementRecords call, so an older key may now point to a different item.
        ''' </summary>
        Private ReadOnly m_ribbonElementItemsByKey As New Dictionary(Of String, Elegant.Ui.NavigationBarItem)

        ''' <summary>
        ''' InitializeComponent creates ribNavBarObjets; Initialize still has to be called before
        ''' the bar's mode and groups are set up.
        ''' </summary>
        Public Sub New()
            Me.InitializeComponent()
        End Sub

        ''' <summary>
        ''' Hands the form to every group first, then configures the bar, so group content exists
        ''' before groups are expanded.
        ''' </summary>
        Friend Sub Initialize(ByVal formApp As FormApp)
            Me.NavigationBarGroupCommon.Initialize(formApp)
            Me.NavigationBarGroupLayout.Initialize(formApp)
            Me.NavigationBarGroupSocial.Initialize(formApp)
            Me.NavigationBarGroupMultimedia.Initialize(formApp)
            Me.NavigationBarGroupData.Initialize(formApp)
            Me.NavigationBarGroupDeprecated.Initialize(formApp)

            ' The flag chooses between a layout where any number of groups can be open and an
            ' Outlook-style layout where exactly one group is open at a time.
            If LMWebCreatorCommon.Context.AppCtx.Config.Features.UseWc6Layout Then
                Me.ribNavBarObjets.BehaviorMode = Elegant.Ui.GroupedNavigationBarBehaviorMode.VS1
                Me.ribNavBarObjets.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.SmallImageAndText
                Me.ribNavBarObjets.OnlyOneGroupCanBeExpanded = False
                Me.ribNavBarObjets.GroupExpandButtonsVisible = True
                Me.ribNavBarObjets.AllowCollapseAllGroups = True
                ' Several groups may be open in this mode, so all of them start expanded.
                For Each grp As Elegant.Ui.NavigationBarGroup In Me.ribNavBarObjets.Groups
                    grp.Expanded = True
                Next
                ' Only the VS-style layout forces the panel width; the other branch leaves it
                ' unchanged.
                Me.Width = 157
            Else
                Me.ribNavBarObjets.BehaviorMode = Elegant.Ui.GroupedNavigationBarBehaviorMode.Outlook1
                Me.ribNavBarObjets.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.SmallImageAndTextInTwoRows
                Me.ribNavBarObjets.OnlyOneGroupCanBeExpanded = True
                Me.ribNavBarObjets.GroupExpandButtonsVisible = False
                Me.ribNavBarObjets.AllowCollapseAllGroups = False
                ' Collapsing all groups is disallowed here, so the first visible group is opened
                ' to satisfy that rule from the start.
                Me.ribNavBarObjets.ExpandFirstVisibleGroup()
                Me.ribNavBarObjets.OnlyOneGroupCanBeExpanded = True
                Me.ribNavBarObjets.ShowFewerButtonsItemVisible = False
                Me.ribNavBarObjets.ShowMoreButtonsItemVisible = False
                Me.ribNavBarObjets.AddOrRemoveButtonsItemVisible = False
                If Me.ribNavBarObjets.BehaviorMode = Elegant.Ui.GroupedNavigationBarBehaviorMode.Outlook2 Then
                    Me.ribNavBarObjets.OutlookHeadersSplitterVisible = False
                    Me.ribNavBarObjets.OutlookIconBarDropDownVisible = False
                    Me.ribNavBarObjets.VisibleOutlookGroupHeadersCount = 6
                End If
            End If

        End Sub

        ''' <summary>
        ''' Items are disabled as well as hidden because GetRibbonElementRecords filters items by
        ''' Enabled, not Visible, when skipHidden is set.
        ''' </summary>
        Friend Sub LocalizeDesktopApp()
            Me.NavigationBarGroupLayout.ribObjHeader.Visible = False
            Me.NavigationBarGroupLayout.ribObjFooter.Visible = False
            Me.NavigationBarGroupCommon.ribObjNavBar.Visible = False
            Me.NavigationBarGroupLayout.ribObjListView.Visible = False
            Me.NavigationBarGroupLayout.ribObjHeader.Enabled = False
            Me.NavigationBarGroupLayout.ribObjFooter.Enabled = False
            Me.NavigationBarGroupCommon.ribObjNavBar.Enabled = False
            Me.NavigationBarGroupLayout.ribObjListView.Enabled = False
        End Sub

        ''' <summary>
        ''' Adjusts item visibility, then discards the existing groups and rebuilds six new ones
        ''' that reuse the item instances owned by the group controls. Items left out of the new
        ''' groups, such as the message or translate items, drop out of UpdateMenu and
        ''' GetRibbonElementRecords, which only walk ribNavBarObjets.Groups.
        ''' </summary>
        Friend Sub LocalizeMobileApp()
            Me.NavigationBarGroupLayout.ribObjHeader.Visible = True
            Me.NavigationBarGroupLayout.ribObjFooter.Visible = True
            Me.NavigationBarGroupCommon.ribObjMenu.Visible = False
            Me.NavigationBarGroupLayout.ribObjBox.Visible = False
            Me.NavigationBarGroupLayout.ribObjAccordion.Visible = False
            Me.NavigationBarGroupLayout.ribObjTabCtl.Visible = False
            Me.NavigationBarGroupLayout.ribObjPopup.Visible = False
            Me.NavigationBarGroupSocial.ribObjMessage.Visible = False
            Me.NavigationBarGroupData.ribObjGoogleTranslate.Visible = False

            Me.NavigationBarGroupSocial.Visible = False
            Me.NavigationBarGroupDeprecated.Visible = False

            Me.ribNavBarObjets.Groups.Clear()
            Dim grpPage As New Elegant.Ui.NavigationBarGroup With {.Title = CoreCtx.ResManString.GetString("RES_CATPAGE")}
            Dim ctrlItemsCont As Elegant.Ui.NavigationBarGroupItemsContainer = New Elegant.Ui.NavigationBarGroupItemsContainer
            ' Every group's ContentControl must be a NavigationBarGroupItemsContainer, because
            ' UpdateMenu and GetRibbonElementRecords cast it to that type and read its Items.
            grpPage.ContentControl = ctrlItemsCont
            ctrlItemsCont.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.SmallImageAndText
            ctrlItemsCont.Items.AddRange({NavigationBarGroupCommon.ribObjPage, NavigationBarGroupLayout.ribObjHeader, NavigationBarGroupLayout.ribObjFooter, NavigationBarGroupLayout.ribObjPanel, NavigationBarGroupCommon.ribObjImage, NavigationBarGroupMultimedia.ribObjDiaporama})
            Me.ribNavBarObjets.Groups.Add(grpPage)

            grpPage = New Elegant.Ui.NavigationBarGroup With {.Title = CoreCtx.ResManString.GetString("RES_CATBASE")}
            ctrlItemsCont = New Elegant.Ui.NavigationBarGroupItemsContainer
            grpPage.ContentControl = ctrlItemsCont
            ctrlItemsCont.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.SmallImageAndText
            ctrlItemsCont.Items.AddRange({NavigationBarGroupCommon.ribObjButton, NavigationBarGroupCommon.ribObjText, NavigationBarGroupCommon.ribObjLabel, NavigationBarGroupLayout.ribObjLine, NavigationBarGroupLayout.ribObjIFrame})
            Me.ribNavBarObjets.Groups.Add(grpPage)

            grpPage = New Elegant.Ui.NavigationBarGroup With {.Title = CoreCtx.ResManString.GetString("RES_CATNAV")}
            ctrlItemsCont = New Elegant.Ui.NavigationBarGroupItemsContainer
            grpPage.ContentControl = ctrlItemsCont
            ctrlItemsCont.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.SmallImageAndText
            ctrlItemsCont.Items.AddRange({NavigationBarGroupCommon.ribObjNavBar, NavigationBarGroupLayout.ribObjListView})
            Me.ribNavBarObjets.Groups.Add(grpPage)

            grpPage = New Elegant.Ui.NavigationBarGroup With {.Title = CoreCtx.ResManString.GetString("RES_CATMULTIMEDIA")}
            ctrlItemsCont = New Elegant.Ui.NavigationBarGroupItemsContainer
            grpPage.ContentControl = ctrlItemsCont
            ctrlItemsCont.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.SmallImageAndText
            ctrlItemsCont.Items.AddRange({NavigationBarGroupMultimedia.ribObjYoutube, NavigationBarGroupMultimedia.ribObjGallery, NavigationBarGroupMultimedia.ribObjVideo, NavigationBarGroupMultimedia.ribObjSound})
            Me.ribNavBarObjets.Groups.Add(grpPage)

            grpPage = New Elegant.Ui.NavigationBarGroup With {.Title = CoreCtx.ResManString.GetString("RES_CATSOCIAL")}
            ctrlItemsCont = New Elegant.Ui.NavigationBarGroupItemsContainer
            grpPage.ContentControl = ctrlItemsCont
            ctrlItemsCont.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.SmallImageAndText
            ctrlItemsCont.Items.AddRange({NavigationBarGroupSocial.ribObjBlog, NavigationBarGroupSocial.ribObjFacebook, NavigationBarGroupSocial.ribObjTwitter})
            Me.ribNavBarObjets.Groups.Add(grpPage)

            grpPage = New Elegant.Ui.NavigationBarGroup With {.Title = CoreCtx.ResManString.GetString("RES_CATINTERACTIVITY")}
            ctrlItemsCont = New Elegant.Ui.NavigationBarGroupItemsContainer
            grpPage.ContentControl = ctrlItemsCont
            ctrlItemsCont.ItemDisplayMode = Elegant.Ui.GroupedNavigationBarItemDisplayMode.SmallImageAndText
            ctrlItemsCont.Items.AddRange({NavigationBarGroupMultimedia.ribObjGoogleMap, NavigationBarGroupData.ribObjPaypal, NavigationBarGroupData.ribObjWeb, NavigationBarGroupData.ribObjForm, NavigationBarGroupData.ribObjCloudElement})
            Me.ribNavBarObjets.Groups.Add(grpPage)
        End Sub

        ''' <summary>
        ''' Titles come from the string resources, so this must run after the resource manager is
        ''' ready and again whenever the UI language changes.
        ''' </summary>
        Public Sub LocalizeNavBar()
            With CoreCtx.ResManString
                Me.NavigationBarGroupCommon.Title = .GetString("RES_NB_GRP_COMMON")
                Me.NavigationBarGroupLayout.Title = .GetString("RES_NB_GRP_LAYOUT")
                Me.NavigationBarGroupMultimedia.Title = .GetString("RES_NB_GRP_MULTIMEDIA")
                Me.NavigationBarGroupData.Title = .GetString("RES_NB_GRP_DATA")
                Me.NavigationBarGroupSocial.Title = .GetString("RES_NB_GRP_SOCIAL")
                Me.NavigationBarGroupDeprecated.Title = .GetString("RES_NB_GRP_DEPRECATED")
            End With
        End Sub

        ''' <summary>
        ''' Switches each item in each current group on or off together. When gotProject is True
        ''' this also re-enables items that LocalizeDesktopApp disabled.
        ''' </summary>
        Friend Sub UpdateMenu(ByVal gotProject As Boolean)
            For Each grp As Elegant.Ui.NavigationBarGroup In Me.ribNavBarObjets.Groups
                Dim grpCont As Elegant.Ui.NavigationBarGroupItemsContainer = grp.ContentControl
                For Each i As Elegant.Ui.NavigationBarItem In grpCont.Items
                    i.Enabled = gotProject
                Next
            Next
            ' Set on its own so the page item follows gotProject even when it is not one of the
            ' items reached through the group containers.
            Me.NavigationBarGroupCommon.ribObjPage.Enabled = gotProject
        End Sub

        ''' <summary>
        ''' Flat copy of one bar item; Key is the lookup value for InvokeRibbonElement.
        ''' </summary>
        Friend Class RibbonElementItemRecord
            Public Property Key As String
            Public Property Text As String
            Public Property Image As Image
        End Class

        ''' <summary>
        ''' One bar group with its exported items, kept in bar order.
        ''' </summary>
        Friend Class RibbonElementCategoryRecord
            Public Property Title As String
            Public Property Items As List(Of RibbonElementItemRecord)
        End Class

        ''' <summary>
        ''' Keys run on across groups instead of restarting per group: with skipHidden and two
        ''' visible groups holding three and two enabled items, the keys are "1" to "5". A visible
        ''' group whose items are all disabled is still returned, with an empty Items list. With
        ''' skipHidden False, every group and item is exported and numbered.
        ''' </summary>
        Friend Function GetRibbonElementRecords(ByVal skipHidden As Boolean) As List(Of RibbonElementCategoryRecord)
            Dim lResult As New List(Of RibbonElementCategoryRecord)
            m_ribbonElementItemsByKey.Clear()
            Dim intIndex As Integer = 0
            For Each grp As Elegant.Ui.NavigationBarGroup In Me.ribNavBarObjets.Groups
                If Not skipHidden OrElse grp.Visible Then
                    Dim rec As New RibbonElementCategoryRecord With {.Title = grp.Title, .Items = New List(Of RibbonElementItemRecord)}
                    Dim grpCont As Elegant.Ui.NavigationBarGroupItemsContainer = grp.ContentControl
                    For Each i As Elegant.Ui.NavigationBarItem In grpCont.Items
                        If Not skipHidden OrElse i.Enabled Then
                            intIndex += 1
                            Dim key As String = intIndex.ToString
                            m_ribbonElementItemsByKey(key) = i
                            ' The exported image is the item's large image, not the small one the
                            ' bar shows.
                            rec.Items.Add(New RibbonElementItemRecord With {.Key = key, .Text = i.Text, .Image = i.DefaultLargeImage})
                        End If
                    Next
                    lResult.Add(rec)
                End If
            Next
            Return lResult
        End Function

        Friend Sub InvokeRibbonElement(key As String)
            ' Empty or unknown keys are ignored, which includes every key when
            ' GetRibbonElementRecords has not been called yet.
            If String.IsNullOrEmpty(key) OrElse Not m_ribbonElementItemsByKey.ContainsKey(key) Then Return
            ' Raises the item's click as if the user had clicked it; EventArgs is Nothing, so
            ' click handlers must not read it.
            Me.InvokeOnClick(m_ribbonElementItemsByKey(key), Nothing)
        End Sub

    End Class

End Namespace
