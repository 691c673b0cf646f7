' Implements a ribbon tab for a page-based editor: page buttons, a gallery of the project's pages,
' a gallery of insertable elements, and grid settings. Most actions run inside AppCtx.Call, which
' passes a context carrying the kernel, form and project. Initialize must run first because it is
' the only place m_formApp is set, and most handlers use it. Grid handlers all follow the same
' order: write AppCtx.Preference, save it, push it to the kernel with SetKenelPreference, then
' repaint panelPlay. Picks in the element gallery go into m_GalleryItemSelect and are acted on 400
' ms later by GalleryElementsClick.
Imports LMHypAppWRP11
Imports LMUtilRes11
Imports LMWebCreatorCommon
Imports LMWebCreatorPageRes11.Common
Imports LMWebCreatorCommon.Context
Imports LMWebCreatorCommon.Context.Pages
Imports LMWebCreatorCommon.RegistryConfig
Imports KernelManageObject
Imports LMWebCreatorCommon.Context.CoreCtx
Imports LMWebCreatorCommon.Context.Pages.ClassPages
Imports QuaroTor.Controls.NavigationBars
Public Class RibPageTab
    Inherits Elegant.Ui.RibbonTabPage

    ''' <summary>
    ''' Element gallery item waiting for the delayed GalleryElementsClick. That method sets it back
    ''' to Nothing, so of several pending calls only the first one acts.
    ''' </summary>
    Public m_GalleryItemSelect As Elegant.Ui.GalleryItem = Nothing
    ''' <summary>
    ''' Pages bar that UpdateRibPages asks to reload its list. Nothing in this class assigns it, so
    ''' it must be set before UpdateRibPages is called.
    ''' </summary>
    Public m_FormBarPages As FormToolPages
    ''' <summary>
    ''' Owning application form, assigned only in Initialize; every handler that reaches it needs
    ''' Initialize to have run.
    ''' </summary>
    Private m_formApp As FormApp
    Private Sub ButtonNewPage_Click(sender As Object, e As EventArgs) Handles ButtonNewPage.Click
        AppCtx.Call(Sub(ctx)
                        m_formApp.CreateNewPage(ctx)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Regenerates the kernel's objects, then refreshes the thumbnails of all visible object-tree
    ''' nodes so the tree shows the regenerated state.
    ''' </summary>
    Private Sub ribHomeRefresh_Click(sender As Object, e As EventArgs) Handles ribHomeRefresh.Click
        AppCtx.Call(Sub(ctx)
                        ctx.Kernel.Inner.RegenerateObjects()
                        m_formApp.m_FormBarListElements.UcObjectTree1.RefreshVisibleNodes(ThumbnailRefreshOptions.AllItems, False)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Reload runs the full RefreshMenuItem sequence: page reload, regeneration, palette update and
    ''' display of the load log.
    ''' </summary>
    Private Sub ribHomeReload_Click(sender As Object, e As EventArgs) Handles ribHomeReload.Click
        RefreshMenuItem()
    End Sub

    ''' <summary>
    ''' The editor is shown modally and then disposed explicitly, because WinForms does not dispose
    ''' a form closed after ShowDialog.
    ''' </summary>
    Private Sub ribHomeCustomCode_ButtonClick(sender As Object, e As EventArgs) Handles ribHomeCustomCode.Click
        AppCtx.Call(Sub(ctx)
                        Dim formDlg As New FormEditCode(ctx.Kernel.Inner)

                        formDlg.ShowDialog()
                        formDlg.Dispose()
                    End Sub)
    End Sub

    ''' <summary>
    ''' The preference stores the flag as -1 for on and 0 for off. ApplyPreferences treats any
    ''' non-zero value as pressed. Saving happens before the kernel receives the values, and the
    ''' repaint of panelPlay shows the result.
    ''' </summary>
    Private Sub ribHomeGridVisible_PressedChanged(sender As Object, e As System.EventArgs) Handles ribHomeGridVisible.PressedChanged
        If (ribHomeGridVisible.Pressed) Then
            AppCtx.Preference.GridVisible = -1
        Else
            AppCtx.Preference.GridVisible = 0
        End If
        AppCtx.Preference.Save()
        AppCtx.Call(Sub(ctx)
                        AppCtx.Preference.SetKenelPreference(ctx.Kernel.Inner)
                        ctx.Form.panelPlay.Refresh()
                    End Sub)
    End Sub

    ''' <summary>
    ''' Same -1/0 encoding and the same save, push and repaint order as grid visibility, applied to
    ''' GridActive.
    ''' </summary>
    Private Sub ribHomeGridActive_PressedChanged(sender As Object, e As System.EventArgs) Handles ribHomeGridActive.PressedChanged
        If (ribHomeGridActive.Pressed) Then
            AppCtx.Preference.GridActive = -1
        Else
            AppCtx.Preference.GridActive = 0
        End If
        AppCtx.Preference.Save()
        AppCtx.Call(Sub(ctx)
                        AppCtx.Preference.SetKenelPreference(ctx.Kernel.Inner)
                        ctx.Form.panelPlay.Refresh()
                    End Sub)
    End Sub


    ''' <summary>
    ''' Width is checked only when the field loses focus, not on every keystroke.
    ''' </summary>
    Private Sub ribHomeGridWidth_LostFocus(sender As Object, e As System.EventArgs) Handles ribHomeGridWidth.LostFocus
        ribHomeGridWidth_TextChanged()
    End Sub

    ''' <summary>
    ''' Despite its name, this is not wired to an event. Only the LostFocus handler calls it.
    ''' </summary>
    Private Sub ribHomeGridWidth_TextChanged()
        Dim width As Integer

        ' TryParse leaves width at 0 when it fails, so the width < 1 test also rejects text that
        ' is not a number. For example, "abc" and "0" both restore the saved GridW, while "12" is
        ' accepted. The field therefore always ends up holding a valid width.
        If (Not Integer.TryParse(ribHomeGridWidth.Text, width) Or (width < 1)) Then
            Me.ribHomeGridWidth.Text = AppCtx.Preference.GridW().ToString()
            Return
        End If
        AppCtx.Preference.GridW = width
        AppCtx.Preference.Save()
        AppCtx.Call(Sub(ctx)
                        AppCtx.Preference.SetKenelPreference(ctx.Kernel.Inner)
                        ctx.Form.panelPlay.Refresh()
                    End Sub)
    End Sub

    Private Sub ribHomeGridHeight_LostFocus(sender As Object, e As System.EventArgs) Handles ribHomeGridHeight.LostFocus
        ribHomeGridHeight_TextChanged()
    End Sub

    ''' <summary>
    ''' Mirror of the width check for GridH: text that is not a positive integer is replaced with
    ''' the saved height.
    ''' </summary>
    Private Sub ribHomeGridHeight_TextChanged()
        Dim height As Integer

        If (Not Integer.TryParse(ribHomeGridHeight.Text, height) Or (height < 1)) Then
            Me.ribHomeGridHeight.Text = AppCtx.Preference.GridH().ToString()
            Return
        End If
        AppCtx.Preference.GridH = height
        AppCtx.Preference.Save()
        AppCtx.Call(Sub(ctx)
                        AppCtx.Preference.SetKenelPreference(ctx.Kernel.Inner)
                        ctx.Form.panelPlay.Refresh()
                    End Sub)
    End Sub


    ''' <summary>
    ''' Draws each dropdown entry as a colour swatch. A 30x13 black rectangle is filled first and a
    ''' 28x11 fill is inset by one pixel, leaving a one-pixel black border. Items are the TextColor
    ''' objects added in Initialize. Any error is shown in a message box instead of escaping the
    ''' draw event.
    ''' </summary>
    Private Sub ribHomeGridColor_DrawItem(sender As Object, e As Elegant.Ui.DrawComboBoxItemEventArgs) Handles ribHomeGridColor.DrawItem
        Try
            Dim gridColor As TextColor
            Dim sbrush As SolidBrush
            Dim gr As Graphics

            gr = e.Graphics()

            If (e.IsSelected) Then
                e.PaintSelectedBackground()
            Else
                e.PaintNormalBackground()
            End If

            gridColor = ribHomeGridColor.Items(e.ItemIndex)

            sbrush = New SolidBrush(Color.FromArgb(gridColor.r, gridColor.g, gridColor.b))

            gr.FillRectangle(Brushes.Black, e.Bounds.X + 1, e.Bounds.Y + 1, 30, 13)
            gr.FillRectangle(sbrush, e.Bounds.X + 2, e.Bounds.Y + 2, 28, 11)
            sbrush.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the closed combo box. The background covers the width minus 15 pixels and minus the
    ''' left padding. For example, width 80 with left padding 2 gives a rectangle at x=3 that is 63
    ''' wide.
    ''' </summary>
    Private Sub ribHomeGridColor_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles ribHomeGridColor.Paint
        Try
            Dim gr As Graphics
            Dim r As Rectangle
            Dim selectedColor As SolidBrush
            Dim selected As TextColor

            r = New Rectangle(1 + ribHomeGridColor.Padding().Left, 1, ribHomeGridColor.Width() - 15 - ribHomeGridColor.Padding().Left, ribHomeGridColor.Height() - 2)
            gr = e.Graphics()
            If (ribHomeGridColor.Enabled()) Then
                gr.FillRectangle(Brushes.AliceBlue, r)
            Else
                Using disabledBrush As New SolidBrush(Color.FromArgb(255, 229, 239, 250))
                    gr.FillRectangle(disabledBrush, r)
                End Using
            End If
            selected = ribHomeGridColor.SelectedItem()
            ' With no selection, only the background is painted.
            If (selected Is Nothing) Then Return
            If (ribHomeGridColor.Enabled) Then
                selectedColor = New SolidBrush(Color.FromArgb(selected.r, selected.g, selected.b))
            Else
                selectedColor = Brushes.Gray
            End If
            ' The swatch spans r.X+4 to r.X+18 (15 pixels). DrawRectangle at r.X+3 with width 16
            ' puts its lines at r.X+3 and r.X+19, framing the fill exactly. The same holds
            ' vertically with r.Height-8 for the fill and r.Height-7 for the frame.
            gr.FillRectangle(selectedColor, r.X + 4, r.Y + 4, 15, r.Height - 8)
            If selectedColor IsNot Brushes.Gray Then selectedColor.Dispose()
            gr.DrawRectangle(Pens.Black, r.X + 3, r.Y + 3, 16, r.Height - 7)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ribHomeGridColor_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ribHomeGridColor.SelectedIndexChanged
        Dim selected As TextColor

        ' Changes made while the toolbar is being updated are ignored, so they do not write back
        ' into the preferences. Index -1 means the selection was cleared, so there is no colour to
        ' store.
        If StartUpContext.UpdateToolbar.IsProcessing Then Return
        If (ribHomeGridColor.SelectedIndex = -1) Then Return
        selected = ribHomeGridColor.SelectedItem()
        AppCtx.Preference.GridColorR = selected.r
        AppCtx.Preference.GridColorG = selected.g
        AppCtx.Preference.GridColorB = selected.b
        AppCtx.Preference.Save()
        AppCtx.Call(Sub(ctx)
                        AppCtx.Preference.SetKenelPreference(ctx.Kernel.Inner)
                        ctx.Form.panelPlay.Refresh()
                    End Sub)
    End Sub

   
    ''' <summary>
    ''' Draws an element gallery item: a 32x32 icon centred horizontally, with the caption below it.
    ''' The text box starts 38 pixels below the item top (32 + 3 + 3) and is lineHeight - 41 tall.
    ''' For example, an item height of 70 leaves 29 pixels for text.
    ''' </summary>
    Private Sub GalleryElements_DrawItem(sender As Object, e As Elegant.Ui.GalleryDrawItemEventArgs) Handles GalleryElements.DrawItem
        Dim itemImageWidth As Integer = 32
        Dim itemImageHeight As Integer = 32
        Dim borderMargin As Integer = 5
        Dim middleMargin As Integer = 5
        Dim imageMarginTop As Integer = 3
        Dim textMarginBottom As Integer = 3
        Dim textMarginTop As Integer = 3
        Dim textFormatFlags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak

        Dim font As Font = DirectCast(sender, Elegant.Ui.Gallery).Font()
        Dim lineHeight As Integer = (DirectCast(sender, Elegant.Ui.Gallery)).ItemHeight()
        Dim item As Elegant.Ui.GalleryItem = CType(e.Item(), Elegant.Ui.GalleryItem)
        Dim textRect As Rectangle

        If Not item.Image Is Nothing Then
            ' The centring offset is a Double and CInt rounds half to even. For example, a width
            ' of 81 gives (81-32)/2 = 24.5, which becomes 24.
            e.Graphics.DrawImage(item.Image, e.Bounds.X + CInt((e.Bounds.Width() - itemImageWidth) / 2), e.Bounds.Y + imageMarginTop, itemImageWidth, itemImageHeight)
        End If

        textRect = New Rectangle(e.RelativeBounds.X + borderMargin, e.RelativeBounds.Y + itemImageHeight + imageMarginTop + textMarginTop, e.RelativeBounds.Width() - (borderMargin + middleMargin), lineHeight - itemImageHeight - (imageMarginTop + textMarginTop + textMarginBottom))
        TextRenderer.DrawText(e.Graphics, item.TooltipText, font, textRect, Color.Black, Color.Transparent, textFormatFlags)

    End Sub

    ''' <summary>
    ''' Draws a page gallery item. The thumbnail is drawn at a fixed 250x250 size, offset 12,3. Two
    ''' text lines are placed using itemImageHeight = bounds height - 35. For example, a height of
    ''' 300 puts the tooltip text at Y+256 and the logical name 15 pixels lower, at Y+271.
    ''' </summary>
    Private Sub GallerySelectPage_DrawItem(sender As Object, e As Elegant.Ui.GalleryDrawItemEventArgs) Handles GallerySelectPage.DrawItem
        Dim itemImageWidth As Integer = e.Bounds().Width - 25
        Dim itemImageHeight As Integer = e.Bounds().Height - 35
        Dim borderMargin As Integer = 5
        Dim middleMargin As Integer = 5
        Dim imageMarginTop As Integer = 3
        Dim textMarginBottom As Integer = 3
        Dim textMarginTop As Integer = 3
        Dim textFormatFlags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak

        Dim font As Font = DirectCast(sender, Elegant.Ui.Gallery).Font()
        Dim lineHeight As Integer = (DirectCast(sender, Elegant.Ui.Gallery)).ItemHeight()
        Dim item As Elegant.Ui.GalleryItem = CType(e.Item(), Elegant.Ui.GalleryItem)
        Dim textRect As Rectangle

        ' Data is expected to hold the PageInfo stored by UpdateRibPages.
        Dim pageInfo As PageInfo = item.Data

        ' The thumbnail is drawn only when its file exists and CreateThumbnail returns a bitmap.
        ' Otherwise only the two text lines appear.
        If (IO.File.Exists(pageInfo.m_thumbnail)) Then
            Dim bmp As CBmp = pageInfo.CreateThumbnail()
            If Not bmp Is Nothing Then
                bmp.Draw(e.Graphics, e.Bounds().X + 12, e.Bounds().Y + 3, 250, 250)
            End If
        End If
        textRect = New Rectangle(e.RelativeBounds.X + borderMargin, e.RelativeBounds.Y + itemImageHeight + textMarginTop + imageMarginTop - 15, e.RelativeBounds.Width() - (borderMargin + middleMargin), lineHeight - itemImageHeight - (imageMarginTop + textMarginTop + textMarginBottom))
        TextRenderer.DrawText(e.Graphics, item.TooltipText, font, textRect, Color.Black, Color.Transparent, textFormatFlags)
        textRect = New Rectangle(e.RelativeBounds.X + borderMargin, e.RelativeBounds.Y + itemImageHeight + textMarginTop + imageMarginTop, e.RelativeBounds.Width() - (borderMargin + middleMargin), lineHeight - itemImageHeight - (imageMarginTop + textMarginTop + textMarginBottom))
        TextRenderer.DrawText(e.Graphics, pageInfo.m_logicalname, font, textRect, Color.Black, Color.Transparent, textFormatFlags)
    End Sub

    ''' <summary>
    ''' Runs the pending element command. Data holds the key that FillRibElements stored. The field
    ''' is cleared before the command runs, so a second delayed call does nothing. If m_formApp is
    ''' Nothing, the field stays set.
    ''' </summary>
    Private Sub GalleryElementsClick()

        If Not m_GalleryItemSelect Is Nothing Then
            Dim strcommand As String = TryCast(m_GalleryItemSelect.Data, String)
            If Not m_formApp Is Nothing Then
                m_GalleryItemSelect = Nothing
                m_formApp.NavbarObjectsPanel.InvokeRibbonElement(strcommand)
                ' Clearing the selection lets the same element be picked again. The
                ' SelectedItemChanged this raises is ignored because that handler skips Nothing.
                GalleryElements.SelectedItem = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both a click and a selection change record the item and schedule GalleryElementsClick 400 ms
    ''' later. The shared field makes the command run once.
    ''' </summary>
    Private Async Sub GalleryElements_ItemClick(sender As Object, e As Elegant.Ui.GalleryItemClickEventArgs) Handles GalleryElements.ItemClick
        m_GalleryItemSelect = e.Item
        Await AppCtx.CallAfter(400, Function(ctx)
                                        GalleryElementsClick()
                                        Return Task.CompletedTask
                                    End Function)
    End Sub

    Private Async Sub GalleryElements_SelectedItemChanged(sender As Object, e As Elegant.Ui.GallerySelectedItemChangedEventArgs) Handles GalleryElements.SelectedItemChanged
        ' Only real selections are scheduled. The Nothing set by GalleryElementsClick does not
        ' start another call.
        If Not GalleryElements.SelectedItem Is Nothing Then
            m_GalleryItemSelect = GalleryElements.SelectedItem
            Await AppCtx.CallAfter(400, Function(ctx)
                                            GalleryElementsClick()
                                            Return Task.CompletedTask
                                        End Function)
        End If
    End Sub

    ''' <summary>
    ''' Hides the gallery popup first, then switches to the chosen page by its physical name,
    ''' passing 0 as the second argument.
    ''' </summary>
    Private Sub GallerySelectPage_SelectedItemChanged(sender As Object, e As Elegant.Ui.GallerySelectedItemChangedEventArgs) Handles GallerySelectPage.SelectedItemChanged
        AppCtx.Call(Sub(ctx)
                        GallerySelectPage.Popup.Hide(False)

                        If Not GallerySelectPage.SelectedItem Is Nothing Then
                            Dim pageInfo As PageInfo

                            pageInfo = CType(GallerySelectPage.SelectedItem, Elegant.Ui.GalleryItem).Data()
                            m_formApp.SwitchToPage(pageInfo.m_physiquename, 0)
                        End If
                    End Sub)
    End Sub

    ''' <summary>
    ''' Opens the page manager modally. Afterwards it refreshes the form's page list, this tab's
    ''' page gallery and the project ribbon, so all three reflect what the dialog left.
    ''' </summary>
    Private Sub ButtonManagePage_Click(sender As Object, e As EventArgs) Handles ButtonManagePage.Click
        AppCtx.Call(Sub(ctx)
                        Dim formPages As New FormPages2

                        formPages.ShowDialog(Me)
                        ctx.Form.UpdateListPages()
                        Call UpdateRibPages()
                        m_formApp.ribFormApp.UpdateProjectRibbon()
                    End Sub)
    End Sub

    ''' <summary>
    ''' Opens the password dialog for the kernel's current page object.
    ''' </summary>
    Private Sub ButPassword_Click(sender As Object, e As EventArgs) Handles ButPassword.Click
        AppCtx.Call(Sub(ctx)
                        Dim FormDialog As New LMWebCreatorPageRes11.FormPassword(ctx.Kernel.GetPageObject())

                        FormDialog.ShowDialog(Me)
                    End Sub)
    End Sub

    ''' <summary>
    ''' On mobile, an information form is shown and the method returns before the detection dialog
    ''' is created.
    ''' </summary>
    Private Sub ButDeviceDetection_Click(sender As Object, e As EventArgs) Handles ButDeviceDetection.Click
        AppCtx.Call(Sub(ctx)
                        If (CoreCtx.IsMobile()) Then
                            Dim formExplication As New LMFTP.FormMobileInfo(GetBuyNowUrl()(300))

                            formExplication.ShowDialog()
                            Return
                        End If
                        Dim FormMedium As New LMWebCreatorPageRes11.FormMediumDetection(ctx, ctx.Kernel.GetPageObject())

                        FormMedium.ShowDialog(Me)
                    End Sub)
    End Sub

    Private Sub ButPageProperties_Click(sender As Object, e As EventArgs) Handles ButPageProperties.Click
        AppCtx.Call(Sub(ctx)
                        ctx.Form.ShowPageProperties()


                    End Sub)
    End Sub

    ''' <summary>
    ''' Only the designer's InitializeComponent runs here. Real setup happens in Initialize.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub
   
    ''' <summary>
    ''' Rebuilds the page gallery from FolderPages.m_folders_files: one category per folder, with
    ''' each item carrying its PageInfo in Data. The item whose physical name equals the current
    ''' page filename is selected; if several match, the last one wins. LoadPagesList runs before
    ''' the folders are read, and the gallery is cleared before the empty-folder check, so with no
    ''' folders it stays empty.
    ''' </summary>
    Public Sub UpdateRibPages()
        Dim nCmpteGroups As Integer
        Dim groupinfo As FolderInfo
        Dim FirstGroup As Boolean
        Dim pageInfo As PageInfo
        Dim pageCurrent As String

        If (AppCtx.Doc?.Form Is Nothing) Then Return

        Call m_FormBarPages.LoadPagesList()

        GallerySelectPage.Items.Clear()
        GallerySelectPage.ItemCategories.Clear()
        GallerySelectPage.InvalidateItems()

        nCmpteGroups = AppCtx.Doc.Form.FolderPages.m_folders_files.Count

        If (nCmpteGroups <= 0) Then Return

        pageCurrent = AppCtx.Kernel.GetCurrentPageFilename()

        ' With several folders, only the first category gets the folder's m_path as its second
        ' argument; later ones get m_name. Items always reference m_name. The single-folder branch
        ' below matches the first pass of this loop.
        If (nCmpteGroups <> 1) Then
            FirstGroup = True
            For Each groupinfo In AppCtx.Doc.Form.FolderPages.m_folders_files
                Dim category As Elegant.Ui.GalleryItemCategory
                If (FirstGroup) Then
                    category = New Elegant.Ui.GalleryItemCategory(groupinfo.m_name, groupinfo.m_path)
                    FirstGroup = False
                Else
                    category = New Elegant.Ui.GalleryItemCategory(groupinfo.m_name, groupinfo.m_name)
                End If
                GallerySelectPage.ItemCategories.Add(category)

                For Each pageInfo In groupinfo.m_pages
                    Dim item As New Elegant.Ui.GalleryItem(Nothing, pageInfo.m_name, groupinfo.m_name)
                    item.Data = pageInfo
                    GallerySelectPage.Items.Add(item)
                    If (pageCurrent = pageInfo.m_physiquename) Then
                        GallerySelectPage.SelectedItem = item
                    End If
                Next
            Next
        Else
            Dim category As Elegant.Ui.GalleryItemCategory

            groupinfo = AppCtx.Doc.Form.FolderPages.m_folders_files.First()
            category = New Elegant.Ui.GalleryItemCategory(groupinfo.m_name, groupinfo.m_path)
            GallerySelectPage.ItemCategories.Add(category)

            For Each pageInfo In groupinfo.m_pages
                Dim item As New Elegant.Ui.GalleryItem(Nothing, pageInfo.m_name, groupinfo.m_name)
                item.Data = pageInfo
                GallerySelectPage.Items.Add(item)
                If (pageCurrent = pageInfo.m_physiquename) Then
                    GallerySelectPage.SelectedItem = item
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Deletes any WC8LOAD.LOG in the project file's folder before reloading, so a log found
    ''' afterwards comes from this reload and is shown. For example, folder\site.ext gives
    ''' folder\WC8LOAD.LOG. The filename must contain a backslash; otherwise LastIndexOf returns -1
    ''' and Remove throws.
    ''' </summary>
    Public Sub RefreshMenuItem()
        AppCtx.Call(Sub(ctx)
                        Dim nomlog As String

                        nomlog = ctx.Project.Filename
                        nomlog = nomlog.Remove(nomlog.LastIndexOf("\")) + "\WC8LOAD.LOG"
                        If (IO.File.Exists(nomlog)) Then
                            IO.File.Delete(nomlog)
                        End If
                        ' Order matters here: the tree is emptied, the page is reloaded and
                        ' regenerated, the palette is updated, and only then is the tree bound to
                        ' the kernel again.
                        m_formApp.m_FormBarListElements.UcObjectTree1.ClearAll()
                        ctx.Kernel.Inner.ReLoadPage()
                        ctx.Kernel.Inner.RegenerateObjects()
                        m_formApp.ribFormApp.UpdateRibPalette()
                        m_formApp.m_FormBarListElements.UcObjectTree1.SetKernel(ctx.Kernel.Inner())
                        If (IO.File.Exists(nomlog)) Then
                            Dim formLoadLog As FormLoadLog

                            formLoadLog = New FormLoadLog(ctx.Kernel.Inner.GetCurrentPageFilename(), nomlog) With {.TopLevel = True}
                            formLoadLog.ShowDialog(Me)
                        End If
                    End Sub)
    End Sub

    ''' <summary>
    ''' Gallery height modes can only be set once the tab sits inside a ribbon, which is found as
    ''' the parent of the tab's parent. Page items are measured by text and element items by large
    ''' image.
    ''' </summary>
    Private Sub RibPageTab_ParentChanged(sender As Object, e As System.EventArgs) Handles MyBase.ParentChanged
        If Not Me.Parent Is Nothing Then
            Dim ribbonParent As Elegant.Ui.Ribbon

            ribbonParent = Me.Parent.Parent
            If Not ribbonParent Is Nothing Then
                ribbonParent.SetGalleryItemHeightMeasurementMode(Me.GallerySelectPage, Elegant.Ui.GalleryItemHeightMeasurementMode.TextOnly)
                ribbonParent.SetGalleryItemHeightMeasurementMode(Me.GalleryElements, Elegant.Ui.GalleryItemHeightMeasurementMode.LargeImage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Project buttons follow gotProject. Grid controls stay enabled in all cases because their
    ''' handlers only touch AppCtx.Preference. Without a project, the page gallery is emptied.
    ''' </summary>
    Friend Sub UpdateEnabled(gotProject As Boolean)
        ButtonNewPage.Enabled = gotProject
        ButtonManagePage.Enabled = gotProject
        ButPageProperties.Enabled = gotProject
        ButDeviceDetection.Enabled = gotProject
        ButPassword.Enabled = gotProject
        GalleryElements.Enabled = gotProject
        ribHomeRefresh.Enabled = gotProject
        ribHomeReload.Enabled = gotProject
        ribHomeGridActive.Enabled = True
        ribHomeGridVisible.Enabled = True
        ribHomeGridColor.Enabled = True
        ribHomeGridWidth.Enabled = True
        ribHomeGridHeight.Enabled = True

        If gotProject = False Then
            GallerySelectPage.ItemCategories.Clear()
            GallerySelectPage.Items.Clear()
        End If
    End Sub



    ''' <summary>
    ''' Stores the owning form, fills the 16 colour choices, and selects the one matching the saved
    ''' RGB. When no entry matches, index 5 (255,255,0) is used.
    ''' </summary>
    Friend Sub Initialize(formApp As FormApp)
        Dim i As Integer

        m_formApp = formApp
        ribHomeGridColor.Items.Add(New TextColor(0, 0, 0, CoreCtx.ResManString.GetString("COLBLACK")))    'noir
        ribHomeGridColor.Items.Add(New TextColor(255, 255, 255, CoreCtx.ResManString.GetString("COLWHITE")))    'blanc
        ribHomeGridColor.Items.Add(New TextColor(255, 0, 0, CoreCtx.ResManString.GetString("COLRED")))    'rouge
        ribHomeGridColor.Items.Add(New TextColor(0, 255, 0, CoreCtx.ResManString.GetString("COLGREEN")))    'vert
        ribHomeGridColor.Items.Add(New TextColor(0, 0, 255, CoreCtx.ResManString.GetString("COLBLUE")))    'bleu
        ribHomeGridColor.Items.Add(New TextColor(255, 255, 0, CoreCtx.ResManString.GetString("COLYELLOW")))    'jaune
        ribHomeGridColor.Items.Add(New TextColor(255, 0, 255, CoreCtx.ResManString.GetString("COLMAGENTA")))    'violet
        ribHomeGridColor.Items.Add(New TextColor(0, 255, 255, CoreCtx.ResManString.GetString("COLCYAN")))    'bleu ciel
        ribHomeGridColor.Items.Add(New TextColor(128, 0, 0, CoreCtx.ResManString.GetString("COLDARKRED")))    'rouge foncé
        ribHomeGridColor.Items.Add(New TextColor(0, 128, 0, CoreCtx.ResManString.GetString("COLDARKGREEN")))    'vert foncé
        ribHomeGridColor.Items.Add(New TextColor(0, 0, 128, CoreCtx.ResManString.GetString("COLDARKBLUE")))    'bleu foncé
        ribHomeGridColor.Items.Add(New TextColor(128, 128, 0, CoreCtx.ResManString.GetString("COLKAKI")))    'kaki
        ribHomeGridColor.Items.Add(New TextColor(128, 0, 128, CoreCtx.ResManString.GetString("COLPURPLE")))    'pourpre
        ribHomeGridColor.Items.Add(New TextColor(0, 128, 128, CoreCtx.ResManString.GetString("COLDARKCYAN")))    'vert d'eau
        ribHomeGridColor.Items.Add(New TextColor(192, 192, 192, CoreCtx.ResManString.GetString("COLGREY")))    'gris
        ribHomeGridColor.Items.Add(New TextColor(128, 128, 128, CoreCtx.ResManString.GetString("COLDARKGREY")))    'gris foncé
        For i = 0 To ribHomeGridColor.Items.Count() - 1 Step 1
            Dim currentColor As TextColor

            currentColor = ribHomeGridColor.Items(i)
            ' And does not short-circuit here, so all three components are compared before a match
            ' is accepted.
            If (currentColor.r = AppCtx.Preference.GridColorR And currentColor.g = AppCtx.Preference.GridColorG And currentColor.b = AppCtx.Preference.GridColorB) Then
                ribHomeGridColor.SelectedIndex = i
                Exit For
            End If
        Next i
        If (ribHomeGridColor.SelectedIndex = -1) Then
            ribHomeGridColor.SelectedIndex = 5  'Jaune par défaut
        End If
    End Sub


    ''' <summary>
    ''' Hides controls not used on mobile. FillRibElements likewise returns early on mobile.
    ''' </summary>
    Friend Sub ApplyMobile()
        ButPassword.Visible = False
        ribGridPanel.Visible = False
        Separator11.Visible = False
        GalleryElements.Visible = False
        ribHomeRefresh.Visible = False
        ribHomeReload.Visible = False
    End Sub

    ''' <summary>
    ''' Copies the saved grid flags and sizes into the controls. Any non-zero flag shows as pressed.
    ''' The grid colour is chosen in Initialize, not here.
    ''' </summary>
    Friend Sub ApplyPreferences(preference As CLMPreference)
        ribHomeGridVisible.Pressed = (preference.GridVisible() <> 0)
        ribHomeGridActive.Pressed = (preference.GridActive() <> 0)
        ribHomeGridWidth.Text = preference.GridW().ToString()
        ribHomeGridHeight.Text = preference.GridH().ToString()
    End Sub

    ''' <summary>
    ''' Fills the element gallery with one category per record group. Each item's Data holds its
    ''' Key, which GalleryElementsClick later passes to InvokeRibbonElement. Items are appended
    ''' without clearing the gallery first.
    ''' </summary>
    Public Sub FillRibElements()
        Dim ribListElmt As List(Of NavbarObjectsPanel.RibbonElementCategoryRecord)

        If (CoreCtx.IsMobile()) Then Return

        ribListElmt = m_formApp.NavbarObjectsPanel.GetRibbonElementRecords(True)
        For Each category As NavbarObjectsPanel.RibbonElementCategoryRecord In ribListElmt
            Dim newcat As Elegant.Ui.GalleryItemCategory

            newcat = New Elegant.Ui.GalleryItemCategory(category.Title, category.Title, True)
            GalleryElements.ItemCategories.Add(newcat)

            For Each item As NavbarObjectsPanel.RibbonElementItemRecord In category.Items()
                Dim galItem As Elegant.Ui.GalleryItem

                galItem = New Elegant.Ui.GalleryItem(item.Image, item.Text, category.Title)
                galItem.Data = item.Key()
                GalleryElements.Items.Add(galItem)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Flips the button state only. Saving and applying the setting are left to the PressedChanged
    ''' handler.
    ''' </summary>
    Public Sub ToggleGridVisible()
        ribHomeGridVisible.Pressed = Not ribHomeGridVisible.Pressed()
    End Sub


    Public Sub ToggleGridActive()
        ribHomeGridActive.Pressed = Not ribHomeGridActive.Pressed()
    End Sub

    ''' <summary>
    ''' Gives other code access to the page gallery.
    ''' </summary>
    Public ReadOnly Property ControlGallerySelectPage As Elegant.Ui.Gallery
        Get
            Return Me.GallerySelectPage
        End Get
    End Property
End Class
