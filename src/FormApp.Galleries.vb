' Runs the main form's ribbon galleries: page thumbnails and page switching, element and
' media-library pickers, and colour palettes. Clicks in the element, library and palette galleries
' are acted on 400 ms later by a one-shot timer. Each timer's tick handler stops and disposes that
' timer, then reads shared state when it fires: m_GalleryItemSelect, or the palette gallery's
' SelectedItem. UpdateRibPages and UpdateRibPalette rebuild or resync galleries from the
' document's kernel. UpdateRibPalette raises m_setpaletteindexmanually so that its own selection
' does not re-apply a palette. SwitchToPage loads another page file through FormDocument, falls
' back to the previous page when loading fails, then rebuilds the pages gallery.
Imports System.ComponentModel
Imports System.Text
Imports LMHypAppWRP11
Imports LMHypKernelWrp11
Imports LMUtilRes11
Imports Elegant.Ui
Imports System.IO
Imports LMWebCreatorKernelRes11.Common.UI
Imports LMWebCreatorKernelRes11.Common.UserPrefs
Imports QuaroTor.Common.UI


Partial Public Class FormApp
    Inherits System.Windows.Forms.Form

    'Window message
    Private Const WM_SETCURSOR As Integer = &H20

    ''' <summary>
    ''' Draws one page tile: the thumbnail at absolute Bounds offset (12, 3), 250 x 250, then two
    ''' centred, word-wrapped text lines laid out in RelativeBounds. sender is used late-bound
    ''' (sender.ItemHeight, sender.font), which needs Option Strict Off and a sender exposing those
    ''' members. The text box is inset 5 px on the left and narrowed by 10 px, so a 275 px wide item
    ''' gives a 265 px wide box.
    ''' </summary>
    Private Sub GallerySelectPage_DrawItem(sender As Object, e As Elegant.Ui.GalleryDrawItemEventArgs) Handles GallerySelectPage.DrawItem
        Dim bound As Rectangle = e.Bounds
        Dim w_thumb As Object = bound.Width - 25
        Dim h_thumb As Object = bound.Height - 35

        Dim m_cellMarginX As Object = 5
        Dim m_cellMarginY As Object = 5
        Dim m_cellPaddingTextX As Object = 3
        Dim m_cellPaddingTextY As Object = 3
        Dim m_cellPaddingRoundCorn As Object = 3
        Dim flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak
        Dim item_gallery As GalleryItem = e.Item
        Dim pageinfo As ClassPages.PageInfo = item_gallery.Data
        ' The thumbnail is drawn only when its file exists and CreateThumbnail returns an image;
        ' both text lines are drawn either way.
        If System.IO.File.Exists(pageinfo.m_thumbnail) Then
            Dim bmp As CBmp = pageinfo.CreateThumbnail()
            If bmp IsNot Nothing Then
                bmp.Draw(e.Graphics, e.Bounds.X + 12, e.Bounds.Y + 3, 250, 250)
            End If
        End If
        ' The tooltip line sits 15 pixels above the name line. For example,
        ' with a relative Y of 0 and an item height of 285, h_thumb = 250, the name box starts
        ' at 256 with a height of 26, and the tooltip box starts at 241.
        Dim rect As New Rectangle(e.RelativeBounds.X + m_cellMarginX, e.RelativeBounds.Y + h_thumb + m_cellPaddingTextX + m_cellPaddingRoundCorn - 15, e.RelativeBounds.Width - (m_cellMarginX + m_cellMarginY), sender.ItemHeight - h_thumb - (m_cellPaddingTextX + m_cellPaddingRoundCorn + m_cellPaddingTextY))
        TextRenderer.DrawText(e.Graphics, item_gallery.TooltipText, CType(sender.font, Font), rect, Color.Black, Color.Transparent, flags)

        rect = New Rectangle(e.RelativeBounds.X + m_cellMarginX, e.RelativeBounds.Y + h_thumb + m_cellPaddingTextX + m_cellPaddingRoundCorn, e.RelativeBounds.Width - (m_cellMarginX + m_cellMarginY), sender.ItemHeight - h_thumb - (m_cellPaddingTextX + m_cellPaddingRoundCorn + m_cellPaddingTextY))
        TextRenderer.DrawText(e.Graphics, pageinfo.m_logicalname, CType(sender.font, Font), rect, Color.Black, Color.Transparent, flags)
    End Sub

    ''' <summary>
    ''' Tick handler for the timer started by GalleryElements_ItemClick. The timer is stopped,
    ''' detached and disposed first so it fires only once. The stored item's Data must be a
    ''' NavigationBarItem, and InvokeOnClick raises that control's Click event as if the user had
    ''' clicked it.
    ''' </summary>
    Private Sub GalleryElementsClick(sender As Object, e As EventArgs)
        Dim timer As Timer = DirectCast(sender, Timer)
        timer.[Stop]()
        RemoveHandler timer.Tick, AddressOf GalleryElementsClick
        timer.Dispose()
        ' A second click within 400 ms overwrites m_GalleryItemSelect. The first pending timer
        ' acts on the latest item and clears it, so the later timers do nothing.
        If m_GalleryItemSelect IsNot Nothing Then
            Dim item_nav As NavigationBarItem = CType(CType(m_GalleryItemSelect, GalleryItem).Data, NavigationBarItem)
            ' Cleared before invoking, so any later tick finds nothing to do.
            m_GalleryItemSelect = Nothing
            Me.InvokeOnClick(item_nav, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Delays the action by 400 ms. It records the clicked item in m_GalleryItemSelect, a field the
    ''' library galleries also use, and starts a new timer owned by components. Every click makes
    ''' its own timer. Nothing happens when no document is open.
    ''' </summary>
    Private Sub GalleryElements_ItemClick(sender As Object,
                                          e As Elegant.Ui.GalleryItemClickEventArgs) Handles GalleryElements.ItemClick
        If FormDocument IsNot Nothing Then
            m_GalleryItemSelect = e.Item
            Dim m_TimerGallerySelectElements As Timer = New Timer(components)
            m_TimerGallerySelectElements.Interval = 400 ' set the interval 
            m_TimerGallerySelectElements.Enabled = True 'enabling the timer
            AddHandler m_TimerGallerySelectElements.Tick, AddressOf GalleryElementsClick 'add the handler 
        End If
    End Sub

    ''' <summary>
    ''' Tick handler for the library galleries. It tears down its timer the same way as
    ''' GalleryElementsClick, then passes the stored item's Data to m_libraries.AddElemToPage
    ''' together with the document's kernel and kernel manager.
    ''' </summary>
    Private Sub GalleryLibrariesClick(sender As Object, e As EventArgs)
        Dim timer As Timer = DirectCast(sender, Timer)
        timer.[Stop]()
        RemoveHandler timer.Tick, AddressOf GalleryLibrariesClick
        timer.Dispose()
        If m_GalleryItemSelect IsNot Nothing Then
            Dim item As GalleryItem
            item = m_GalleryItemSelect
            m_GalleryItemSelect = Nothing
            m_libraries.AddElemToPage(FormDocument.m_kernel, FormDocument.m_kernelmanage, item.Data, True, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves the image, video, sound and flash galleries; only the tick handler it
    ''' attaches differs from GalleryElements_ItemClick.
    ''' </summary>
    Private Sub GalleryLibraries_ItemClick(sender As Object,
                                           e As Elegant.Ui.GalleryItemClickEventArgs) Handles _
        GalleryImages.ItemClick, GalleryVideos.ItemClick, GallerySounds.ItemClick, GalleryFlashs.ItemClick
        If FormDocument IsNot Nothing Then
            m_GalleryItemSelect = e.Item
            Dim m_TimerGallerySelectElements As Timer = New Timer(components)
            m_TimerGallerySelectElements.Interval = 400 ' set the interval 
            m_TimerGallerySelectElements.Enabled = True 'enabling the timer
            AddHandler m_TimerGallerySelectElements.Tick, AddressOf GalleryLibrariesClick 'add the handler 
        End If
    End Sub

    ''' <summary>
    ''' Applies the palette chosen in GalleryPalette 400 ms after the selection changed.
    ''' SelectedItem is read at tick time, so several quick changes each start a timer, and each
    ''' tick applies whichever item is selected when it fires.
    ''' </summary>
    Private Sub GalleryPaletteClick(sender As Object, e As EventArgs)
        Dim timer As Timer = DirectCast(sender, Timer)
        timer.[Stop]()
        RemoveHandler timer.Tick, AddressOf GalleryPaletteClick
        timer.Dispose()

        If GalleryPalette.SelectedItem IsNot Nothing Then
            Dim style As ClassPalettes.PaletteStyle = _
                CType(CType(GalleryPalette.SelectedItem, GalleryItem).Data, ClassPalettes.PaletteStyle)
            With FormDocument
                Dim kernel As CLMKernel = .m_kernel
                ' The undo point is pushed before any colour is changed.
                kernel.PushUndoPalette(False)
                ' Copies mask colours 0..9 (r, g, b, t and name) from the style into the kernel.
                ' It then regenerates objects and reloads the object tree and element tabs so they
                ' show the new colours.
                For i As Integer = 0 To 9
                    kernel.SetMaskColorAt(i, style.r(i), style.g(i), style.b(i), style.t(i), style.colorName(i))
                Next
                kernel.RegenerateObjects()
                m_FormBarListElements.UcObjectTree1.ReloadAll()
                m_UcElement.TabControl1_Reset(True)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Starts the delayed apply only when m_setpaletteindexmanually is False. UpdateRibPalette sets
    ''' that flag around its own selection, so syncing the gallery to the kernel does not apply a
    ''' palette again.
    ''' </summary>
    Private Sub GalleryPalette_SelectedItemChanged(sender As Object, e As Elegant.Ui.GallerySelectedItemChangedEventArgs) _
        Handles GalleryPalette.SelectedItemChanged
        Dim m_TimerGallerySelectPalette As Timer
        If FormDocument IsNot Nothing Then
            If m_setpaletteindexmanually = False Then
                m_TimerGallerySelectPalette = New Timer(components)
                m_TimerGallerySelectPalette.Interval = 400 ' set the interval 
                m_TimerGallerySelectPalette.Enabled = True 'enabling the timer
                AddHandler m_TimerGallerySelectPalette.Tick, AddressOf GalleryPaletteClick 'add the handler 
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the pages popup and switches to the selected page. If setting SelectedItem in
    ''' UpdateRibPages raises this event, SwitchToPage receives the current page's name and returns
    ''' at once.
    ''' </summary>
    Private Sub GallerySelectPage_SelectedItemChanged(sender As Object, e As Elegant.Ui.GallerySelectedItemChangedEventArgs) _
        Handles GallerySelectPage.SelectedItemChanged
        If FormDocument IsNot Nothing Then
            CType(Me.GallerySelectPage.Popup, Popup).Hide(False)
            If GallerySelectPage.SelectedItem IsNot Nothing Then
                Dim pageinfo As ClassPages.PageInfo = CType(CType(GallerySelectPage.SelectedItem, GalleryItem).Data, ClassPages.PageInfo)
                SwitchToPage(pageinfo.m_physiquename)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renders an image file into a new 250 x 250 32-bit ARGB bitmap through CBmp.DrawBestFit, and
    ''' returns Nothing when the file is missing. The caller owns the returned Bitmap.
    ''' </summary>
    Public Function CreatePageThumbnailForRib(filename As String) As System.Drawing.Image
        If Not System.IO.File.Exists(filename) Then
            Return Nothing
        End If
        Dim bmp As New CBmp(filename)
        Dim thumb As New System.Drawing.Bitmap(250, 250, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(thumb)

        bmp.DrawBestFit(g, 0, 0, 250, 250)
        g.Dispose()

        bmp.Clear()
        Return thumb
    End Function

    ''' <summary>
    ''' Rebuilds the pages gallery from FormDocument.m_folder_pages: one category per folder and one
    ''' item per page, each holding its PageInfo in Data. It selects the item whose m_physiquename
    ''' equals the kernel's current page file.
    ''' </summary>
    Public Sub UpdateRibPages()
        If FormDocument Is Nothing Then
            Exit Sub
        End If

        m_FormBarPages.LoadPagesList()
        GallerySelectPage.Items.Clear()
        GallerySelectPage.ItemCategories.Clear()
        GallerySelectPage.InvalidateItems()

        Dim nbfolders As Integer = FormDocument.m_folder_pages.m_folders_files.Count
        Dim pageinfo As ClassPages.PageInfo
        Dim folderinfo As ClassPages.FolderInfo

        ' The gallery is left empty when there are no folders.
        If nbfolders <= 0 Then
            Exit Sub
        End If

        Dim filename_currentpage As String
        filename_currentpage = FormDocument.m_kernel.GetCurrentPageFilename()
        ' Only the first category gets folderinfo.m_path as its second argument; later ones reuse
        ' m_name. For folders A and B the categories are (A, A.m_path) and (B, B.m_name). The
        ' single-folder branch builds the same thing as the first pass of this loop.
        If nbfolders <> 1 Then
            Dim first As Boolean
            first = True
            For Each folderinfo In FormDocument.m_folder_pages.m_folders_files
                Dim curCategory As GalleryItemCategory
                If first Then
                    curCategory = New GalleryItemCategory(folderinfo.m_name, folderinfo.m_path, True, True)
                    first = False
                Else
                    curCategory = New GalleryItemCategory(folderinfo.m_name, folderinfo.m_name, True, True)
                End If
                GallerySelectPage.ItemCategories.Add(curCategory)
                For Each pageinfo In folderinfo.m_pages
                    ' The third argument is the folder's m_name, the same value passed first to
                    ' its category.
                    Dim gallit As GalleryItem = New GalleryItem(Nothing, pageinfo.m_name, folderinfo.m_name)
                    gallit.Data = pageinfo
                    GallerySelectPage.Items.Add(gallit)
                    ' Exact string match. If several pages match, the last one stays selected; if
                    ' none matches, nothing is selected.
                    If filename_currentpage = pageinfo.m_physiquename Then
                        GallerySelectPage.SelectedItem = gallit
                    End If
                Next
            Next
        Else
            folderinfo = FormDocument.m_folder_pages.m_folders_files.First()
            Dim curCategory = New GalleryItemCategory(folderinfo.m_name, folderinfo.m_path, True, True)
            GallerySelectPage.ItemCategories.Add(curCategory)
            For Each pageinfo In folderinfo.m_pages
                Dim gallit As GalleryItem = New GalleryItem(Nothing, pageinfo.m_name, folderinfo.m_name)
                gallit.Data = pageinfo
                GallerySelectPage.Items.Add(gallit)
                If filename_currentpage = pageinfo.m_physiquename Then
                    GallerySelectPage.SelectedItem = gallit
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Makes the palette gallery reflect the kernel's current mask colours. The code treats any
    ''' items beyond m_paletteStyles.Count as one trailing custom entry, which it adds, keeps or
    ''' removes.
    ''' </summary>
    Public Sub UpdateRibPalette()
        If FormDocument Is Nothing Then
            Exit Sub
        End If
        Dim kernel As CLMKernel = FormDocument.m_kernel
        ' The gallery is filled on first use. The method returns without selecting anything when
        ' the kernel has no mask colours.
        If GalleryPalette.Items.Count = 0 Then FillRibPalette()
        If kernel.GetNMaskColor() = 0 Then
            Exit Sub
        End If


        Dim item_gallery_select As GalleryItem
        If m_palettes IsNot Nothing Then
            Dim found As Boolean
            Dim i1 As Integer
            found = False
            Dim gallery_item_cur As GalleryItem
            ' The first item whose style matches the kernel wins, and the custom entry counts too.
            For Each gallery_item_cur In GalleryPalette.Items
                Dim pstyle As ClassPalettes.PaletteStyle
                pstyle = gallery_item_cur.Data
                If pstyle.IsSameAsKernel(kernel) Then
                    item_gallery_select = gallery_item_cur
                    found = True
                    Exit For
                End If
            Next
            ' With no match, any trailing custom entry is removed and a new one is appended, built
            ' from the kernel's ten mask colours under the localised custom name. With 12 stock
            ' styles and 13 items, item 13 is removed and a fresh one added, leaving 13.
            If found = False Then
                If GalleryPalette.Items.Count > m_palettes.m_paletteStyles.Count Then
                    GalleryPalette.Items.RemoveAt(GalleryPalette.Items.Count - 1) 'remove custom palette if needed
                End If
                Dim curStyle = New ClassPalettes.PaletteStyle
                curStyle.m_styleName = AppCtx.ResManString.GetString("RES_CUSTOM_STYLE")
                For i1 = 0 To 10 - 1
                    kernel.GetMaskColorAt(i1, curStyle.r(i1), curStyle.g(i1), curStyle.b(i1), curStyle.t(i1),
                                          curStyle.colorName(i1))
                Next
                Dim gallerity As New GalleryItem(CreateImageFromPaletteStye32x32(curStyle), curStyle.m_styleName, Nothing)
                gallerity.Data = curStyle
                GalleryPalette.Items.Add(gallerity)
                item_gallery_select = gallerity
            Else
                ' delete custom palette if it is not custom palette
                If GalleryPalette.Items.Count <> m_palettes.m_paletteStyles.Count AndAlso
                   GalleryPalette.Items(GalleryPalette.Items.Count - 1) IsNot item_gallery_select Then
                    ' With 12 stock styles and 13 items, a match on stock item 4 drops the custom
                    ' item, while a match on item 13 itself keeps it.
                    GalleryPalette.Items.RemoveAt(GalleryPalette.Items.Count - 1) 'remove custom palette if needed
                End If
            End If
        End If
        ' item_gallery_select stays Nothing when m_palettes is Nothing, so no selection is made.
        ' The flag is set around the assignment so that GalleryPalette_SelectedItemChanged starts
        ' no timer.
        If item_gallery_select IsNot Nothing Then
            m_setpaletteindexmanually = True
            GalleryPalette.SelectedItem = item_gallery_select
            GalleryPalette.EnsureItemVisible(item_gallery_select)
            m_setpaletteindexmanually = False
        End If
    End Sub

    Public Function CreateImageFromPaletteStye32x32(ps As ClassPalettes.PaletteStyle) As Image
        ' The image is 32 x 32. Colour 0 fills the left 21 columns.
        ' Colours 1 to 3 fill x 22..31, with colour 1 in rows 0..20, colour 2 in rows 22..26
        ' and colour 3 in rows 27..31. Column 21 and row 21 stay transparent. Only the first
        ' four colours are drawn.
        Dim bmp As New Bitmap(32, 32, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' Color.FromArgb with three arguments makes an opaque colour and throws ArgumentException
        ' for a component outside 0..255; the t values are not used.
        Dim brush As New SolidBrush(Color.FromArgb(ps.r(0), ps.g(0), ps.b(0)))
        g.FillRectangle(brush, 0, 0, 21, 32)
        brush.Dispose()
        brush = New SolidBrush(Color.FromArgb(ps.r(1), ps.g(1), ps.b(1)))
        g.FillRectangle(brush, 22, 0, 10, 21)
        brush.Dispose()
        brush = New SolidBrush(Color.FromArgb(ps.r(2), ps.g(2), ps.b(2)))
        g.FillRectangle(brush, 22, 22, 10, 5)
        brush.Dispose()
        brush = New SolidBrush(Color.FromArgb(ps.r(3), ps.g(3), ps.b(3)))
        g.FillRectangle(brush, 22, 27, 10, 5)
        brush.Dispose()
        g.Dispose()
        Return bmp
    End Function

    ''' <summary>
    ''' Grey copy of the 32 x 32 swatch with the same layout. Each of colours 0..3 becomes c = 0.3 R
    ''' + 0.59 G + 0.11 B. For pure red (255, 0, 0) that is 76.5, which CInt rounds to even, giving
    ''' 76.
    ''' </summary>
    Public Function CreateDisabledPaletteImage32x32(ps As ClassPalettes.PaletteStyle) As Image
        Dim bmp As New Bitmap(32, 32, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim c As Integer
        c = CInt(ps.r(0) * 0.3 + ps.g(0) * 0.59 + ps.b(0) * 0.11)
        Dim curColor As Color
        curColor = Color.FromArgb(c, c, c)
        Dim brush As New SolidBrush(curColor)
        g.FillRectangle(brush, 0, 0, 21, 32)
        brush.Dispose()

        c = CInt(ps.r(1) * 0.3 + ps.g(1) * 0.59 + ps.b(1) * 0.11)
        curColor = Color.FromArgb(c, c, c)
        brush = New SolidBrush(curColor)
        g.FillRectangle(brush, 22, 0, 10, 21)
        brush.Dispose()

        c = CInt(ps.r(2) * 0.3 + ps.g(2) * 0.59 + ps.b(2) * 0.11)
        curColor = Color.FromArgb(c, c, c)
        brush = New SolidBrush(curColor)
        g.FillRectangle(brush, 22, 22, 10, 5)
        brush.Dispose()

        c = CInt(ps.r(3) * 0.3 + ps.g(3) * 0.59 + ps.b(3) * 0.11)
        curColor = Color.FromArgb(c, c, c)
        brush = New SolidBrush(curColor)
        g.FillRectangle(brush, 22, 27, 10, 5)
        brush.Dispose()
        g.Dispose()
        Return bmp
    End Function

    Public Function CreateImageFromPaletteStye48x48(ps As ClassPalettes.PaletteStyle) As Image
        ' Colour 0 is 32 wide and 48 high. Colours 1 to 3 sit at x 33, 15 px wide,
        ' at rows 0..31, 33..39 and 41..47.
        Dim bmp As New Bitmap(48, 48, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim brush As New SolidBrush(Color.FromArgb(ps.r(0), ps.g(0), ps.b(0)))
        g.FillRectangle(brush, 0, 0, 32, 48)
        brush.Dispose()
        brush = New SolidBrush(Color.FromArgb(ps.r(1), ps.g(1), ps.b(1)))
        g.FillRectangle(brush, 33, 0, 15, 32)
        brush.Dispose()
        brush = New SolidBrush(Color.FromArgb(ps.r(2), ps.g(2), ps.b(2)))
        g.FillRectangle(brush, 33, 33, 15, 7)
        brush.Dispose()
        brush = New SolidBrush(Color.FromArgb(ps.r(3), ps.g(3), ps.b(3)))
        g.FillRectangle(brush, 33, 41, 15, 7)
        brush.Dispose()
        g.Dispose()
        Return bmp
    End Function

    ''' <summary>
    ''' Same four-block layout at 100 x 100. Colour 0 fills columns 0..65. Colours 1 to 3 fill
    ''' columns 67..97 at rows 0..65, 67..81 and 85..99. Column 66, columns 98..99 and, on the right
    ''' side, rows 66 and 82..84 stay transparent.
    ''' </summary>
    Public Function CreateImageFromPaletteStye100x100(ps As ClassPalettes.PaletteStyle) As Image
        Dim bmp As New Bitmap(100, 100, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim brush As New SolidBrush(Color.FromArgb(ps.r(0), ps.g(0), ps.b(0)))
        g.FillRectangle(brush, 0, 0, 66, 100)
        brush.Dispose()
        brush = New SolidBrush(Color.FromArgb(ps.r(1), ps.g(1), ps.b(1)))
        g.FillRectangle(brush, 67, 0, 31, 66)
        brush.Dispose()
        brush = New SolidBrush(Color.FromArgb(ps.r(2), ps.g(2), ps.b(2)))
        g.FillRectangle(brush, 67, 67, 31, 15)
        brush.Dispose()
        brush = New SolidBrush(Color.FromArgb(ps.r(3), ps.g(3), ps.b(3)))
        g.FillRectangle(brush, 67, 85, 31, 15)
        brush.Dispose()
        g.Dispose()
        Return bmp
    End Function

    ''' <summary>
    ''' Opens the palette colour editor as a modal dialog. On OK it resyncs the gallery, which may
    ''' add or replace the custom entry. The dialog is disposed whatever it returns.
    ''' </summary>
    Private Sub ButModifyPaletteColors_Click(sender As Object, e As EventArgs) Handles ButModifyPaletteColors.Click
        If FormDocument IsNot Nothing Then
            Dim popup As FormPalettes
            popup = New FormPalettes(FormDocument.m_kernel, m_FormBarListElements)
            popup.ShowDialog(Me)
            If (popup.DialogResult = Windows.Forms.DialogResult.OK) Then
                UpdateRibPalette()
            End If
            popup.Dispose()
        End If
    End Sub

    Private Sub ButCookiesBanner_Click(sender As Object, e As EventArgs) Handles ButCookiesBanner.Click
        ' Using disposes the banner dialog even if ShowDialog throws.
        Using fcb = New FormCookiesBanner(FormDocument.Context)
            fcb.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Lets the user pick a palette file. On OK it pushes an undo point, sets PaletteFilename to
    ''' the selected list entry, regenerates objects, refreshes every tree thumbnail and resyncs the
    ''' gallery. The Finally block disposes the dialog even when applying throws.
    ''' </summary>
    Private Sub ButManagePalette_Click(sender As Object, e As EventArgs) Handles ButManagePalette.Click
        Dim newfrmpalette As LMWebCreatorKernelRes11.FormSelectPalette
        If FormDocument IsNot Nothing Then
            Dim kernel As CLMKernel = FormDocument.m_kernel
            newfrmpalette = New LMWebCreatorKernelRes11.FormSelectPalette(FormDocument.m_kernel)
            Try
                Dim kernel_clone = kernel
                newfrmpalette.ShowDialog(Me)
                If (newfrmpalette.DialogResult = Windows.Forms.DialogResult.OK) Then
                    kernel_clone.PushUndoPalette(False)
                    kernel_clone.PaletteFilename = newfrmpalette.ListBoxPalettes.SelectedItem
                    kernel_clone.RegenerateObjects()
                    m_FormBarListElements.UcObjectTree1.RefreshVisibleNodes(ThumbnailRefreshOptions.AllItems, False)
                    UpdateRibPalette()
                End If
            Finally
                If newfrmpalette IsNot Nothing Then
                    newfrmpalette.Dispose()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads newPage into the open document. It returns early when newPage is already current, when
    ''' the current page is unsaved, or, after a warning, when the file is missing. The remaining
    ''' steps run inside the scope returned by StartLoading, whose Task is waited on through Result.
    ''' </summary>
    Public Sub SwitchToPage(newPage As String, Optional errorCnt As Integer = 0)
        If FormDocument IsNot Nothing Then
            Dim kernel As CLMKernel = FormDocument.m_kernel
            Dim physname As String = FormDocument.m_kernel.GetCurrentPageFilename()
            If physname = newPage Then
                Exit Sub
            End If
            If kernel.IsSave() = 0 Then 'if the page is not saved: do not switch
                Exit Sub
            End If

            If Not System.IO.File.Exists(newPage) Then
                MsgBox(AppCtx.ResManString.GetString("RES_PAGE_NOT_FOUND"), MsgBoxStyle.Exclamation, AppCtx.ResManString.GetString("RES_WARNING"))
                Exit Sub
            End If

            Using stl = LMWebCreatorKernelRes11.LoadingHelper.StartLoading().Result
                ' The selection, loaded file, object tree and element tabs are cleared before
                ' loading, so nothing still refers to the old page's objects.
                kernel.UnSelectAll()
                kernel.ClearLoadedFile()
                m_FormBarListElements.UcObjectTree1.ClearAll()
                m_UcElement.CleanObjectsNotManageTabelems()

                Dim log As String
                log = FormDocument.Context.Project.Filename
                ' The log lives next to the project file. For example, "dir\site.ext" becomes
                ' "dir\WC8LOAD.LOG". Deleting it first means a log that exists after loading
                ' was written by this load.
                log = IO.Path.Combine(IO.Path.GetDirectoryName(log), "WC8LOAD.LOG")
                If System.IO.File.Exists(log) Then
                    System.IO.File.Delete(log)
                End If

                Try
                    FormDocument.m_document.LoadFile(newPage)
                Catch ex As Exception
                    LMWebCreatorKernelRes11.VBHelpers.WriteLogMessage("WC8PageLoad", "Error loading page: " & ex.Message, False)
                    If errorCnt >= 5 Then
                        LMWebCreatorCommon.CoreCtx.ShowException(ex)
                        Exit Sub
                    End If
                    SwitchToPage(physname, errorCnt + 1)
                    Exit Sub
                End Try

                ' After a successful load, the page lists and gallery are rebuilt, "Page" is set
                ' as the kernel's selected list name, and the object tree is rebound to the
                ' kernel.
                FormDocument.UpdateListPages()
                UpdateRibPages()
                Dim liststr = {"Page"}
                kernel.SetListNameSelect(liststr)
                m_FormBarListElements.UcObjectTree1.SetKernel(kernel)
                ' A log present at this point was written by this load, because any earlier one
                ' was deleted.
                If System.IO.File.Exists(log) Then
                    Dim newfrm = New FormLoadLog(newPage, log) With {.TopLevel = True}
                    newfrm.ShowDialog(Me)
                    newfrm.Dispose()
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Opens the page manager. The page lists, pages gallery and project ribbon are refreshed
    ''' whatever the dialog returned.
    ''' </summary>
    Private Sub ButtonManagePage_Click(sender As Object, e As EventArgs) Handles ButtonManagePage.Click
        If FormDocument IsNot Nothing Then
            Dim kernel As CLMKernel = FormDocument.m_kernel
            Dim frmPage = New FormPages2(kernel)
            frmPage.ShowDialog(Me)
            frmPage.Dispose()
            FormDocument.UpdateListPages()
            UpdateRibPages()
            UpdateProjectRibbon()
        End If
    End Sub

    ''' <summary>
    ''' Every call adds another subscription, so calling it twice makes each command run its handler
    ''' twice.
    ''' </summary>
    Public Sub CreateAppCommands()
        AddHandler ApplicationCommands.Undo.Executed, AddressOf ribHomeUndo_Click
        AddHandler ApplicationCommands.Save.Executed, AddressOf ribFileSave_Click
        AddHandler ApplicationCommands.AutoSave.Executed, AddressOf ribAutoSave_CheckedChanged
    End Sub

    ''' <summary>
    ''' Looks up the current page object through the kernel's page object name and opens the
    ''' password dialog on it.
    ''' </summary>
    Private Sub ButPassword_Click(sender As Object, e As EventArgs) Handles ButPassword.Click
        Dim page As LMHypPageWRP11.CLMPage
        If FormDocument IsNot Nothing Then
            With FormDocument.m_kernel
                .GetObjectFromName(.GetPageObjectName(), page)
                Dim frmpassword = New LMWebCreatorPageRes11.FormPassword(page)
                frmpassword.ShowDialog(Me)
                frmpassword.Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Shared by two buttons. When CoreCtx.IsMobile is True it shows an info form with the buy-now
    ''' URL and no owner window; otherwise it opens the device detection dialog for the current
    ''' page.
    ''' </summary>
    Private Sub ButDeviceDetection_Click(sender As Object, e As EventArgs) Handles ButDeviceDetection.Click, ButDeviceDetection2.Click
        If FormDocument IsNot Nothing Then
            Dim kernel As LMHypKernelWrp11.CLMKernel
            Dim pagetodetect As LMHypPageWRP11.CLMPage
            kernel = FormDocument.m_kernel
            If LMWebCreatorCommon.CoreCtx.IsMobile Then
                Dim frmName As New LMFTP.FormMobileInfo(VBHelpers.GetBuyNowUrl())
                frmName.ShowDialog()
                frmName.Dispose()
            Else
                kernel.GetObjectFromName(kernel.GetPageObjectName, pagetodetect)
                Dim newdlg As New LMWebCreatorPageRes11.FormMediumDetection(pagetodetect)
                newdlg.ShowDialog(Me)
                newdlg.Dispose()
            End If
        End If
    End Sub

    Private Sub ButPageProperties_Click(sender As Object, e As EventArgs) Handles ButPageProperties.Click
        If FormDocument IsNot Nothing Then
            FormDocument.ShowPageProperties()
        End If
    End Sub

    ''' <summary>
    ''' Both ribbon buttons forward to FormDocument's link menu handler, passing no sender or event
    ''' args.
    ''' </summary>
    Private Sub ribSelectLink_Click(sender As Object, e As EventArgs) Handles ribHomeLink.Click, ribSelectLink.Click
        If FormDocument IsNot Nothing Then
            FormDocument.MenuItemLink_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The nav bar panel follows the toggle's state. That state is saved as "True" or "False" only
    ''' while m_initialise is True.
    ''' </summary>
    Private Sub ribToolsToggleNavbar_PressedChanged(sender As Object, e As EventArgs) Handles ribToolsToggleNavbar.PressedChanged
        Panel3.Visible = ribToolsToggleNavbar.Pressed
        If m_initialise Then
            m_preference.SaveSetting("NavBarVisible", ribToolsToggleNavbar.Pressed.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Saved on every change, with no m_initialise test.
    ''' </summary>
    Private Sub ribFormApp_MinimizedChanged(sender As Object, e As EventArgs) Handles ribFormApp.MinimizedChanged
        m_preference.SaveSetting("AutoHideRibbon", ribFormApp.Minimized.ToString)
    End Sub

End Class
