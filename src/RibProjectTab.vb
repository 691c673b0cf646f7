' Provides the ribbon tab for project-wide settings: the home page, the server index file name,
' the page alignment and the colour palette gallery. UpdateEnabled switches these controls with
' the presence of a project, and UpdateProjectRibbon refills the combos and alignment buttons from
' the project. Their change handlers write the value back, save the project and push the new
' position to the kernel, unless AppCtx.m_updatingMenu is set. For the palette, FillRibPalette
' builds the gallery from ClassPalettes and UpdateRibPalette selects the item matching the
' kernel's current mask colours, adding one custom item when none matches. A user selection is
' applied to the kernel 400 ms later unless m_setpaletteindexmanually is set, and DoDoc runs
' palette work only while a document with a kernel is open.
Imports Elegant.Ui
Imports LMWebCreatorCommon
Imports LMWebCreatorCommon.Context
Imports LMWebCreatorCommon.Context.Pages

''' <summary>
''' Two flags guard against feedback loops: AppCtx.m_updatingMenu, held outside this class, for the
''' project controls, and m_setpaletteindexmanually for the palette gallery.
''' </summary>
Public Class RibProjectTab
    Inherits Elegant.Ui.RibbonTabPage

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Passing False disables every project control and drops the gallery selection. If that raises
    ''' SelectedItemChanged, the delayed GalleryPaletteClick finds no selected item and returns
    ''' without touching the kernel.
    ''' </summary>
    Public Sub UpdateEnabled(ByVal gotProject As Boolean)

        GalleryPalette.Enabled = gotProject
        ButModifyPaletteColors.Enabled = gotProject
        ButCookiesBanner.Enabled = gotProject
        If Not gotProject Then
            ' Only the gallery loses its selection here; the homepage and index combos keep their
            ' items until UpdateProjectRibbon refills them.
            GalleryPalette.SelectedItem = Nothing
        End If
        ribProjectBackupCreator.Enabled = gotProject

        ribProjectHomepageLABEL.Enabled = gotProject
        ribProjectHomepage.Enabled = gotProject

        ribProjectIndexLABEL.Enabled = gotProject
        ribProjectIndex.Enabled = gotProject

        ribProjectLeft.Enabled = gotProject
        ribProjectCenter.Enabled = gotProject
        ribProjectRight.Enabled = gotProject
        ribProjectFTP.Enabled = gotProject

    End Sub

    ''' <summary>
    ''' Rebuilds the homepage list from every page of every folder, the index list from eight fixed
    ''' names, and the alignment buttons from projectAlignment, all inside AppCtx.Call so ctx is the
    ''' current document context.
    ''' </summary>
    Public Sub UpdateProjectRibbon()
        LMWebCreatorCommon.Context.AppCtx.[Call](
            Sub(ctx As DocumentContext)
                ' Every SelectedIndex set in this routine raises the combo and toggle handlers.
                ' Those handlers save the project unless LMWebCreatorCommon.Context.AppCtx.m_updatingMenu is set, so callers
                ' that only want to refresh the display must set it first.
                ribProjectHomepage.Items.Clear()

                ' The list order is folder order, then page order within each folder; each entry
                ' shows only the upper-cased file name (see PageItem).
                For Each f In LMWebCreatorCommon.Context.AppCtx.Doc?.Form.FolderPages.m_folders_files
                    For Each PI As ClassPages.PageInfo In f.m_pages
                        Dim pageItem As New PageItem(PI.m_physiquename)
                        ribProjectHomepage.Items.Add(pageItem)
                        ' The comparison ignores case, so "pages\Home.htm" matches a
                        ' FirstPageFilename of "PAGES\HOME.HTM". If several pages match, the last
                        ' one stays selected. If none matches, nothing is selected by this loop.
                        If pageItem.GetFullname().ToUpper = ctx.Project.FirstPageFilename.ToUpper Then
                            ribProjectHomepage.SelectedIndex = ribProjectHomepage.Items.Count - 1
                        End If
                    Next
                Next

                ribProjectIndex.Items.Clear()
                ' The order matters: position 1, "index.html", is the fallback chosen below when
                ' startPage is not in the list.
                ribProjectIndex.Items.Add("index.htm")
                ribProjectIndex.Items.Add("index.html")
                ribProjectIndex.Items.Add("index.php")
                ribProjectIndex.Items.Add("index.asp")
                ribProjectIndex.Items.Add("default.htm")
                ribProjectIndex.Items.Add("default.html")
                ribProjectIndex.Items.Add("default.php")
                ribProjectIndex.Items.Add("default.asp")

                For i = 0 To ribProjectIndex.Items.Count - 1
                    ' Unlike the homepage match, this comparison is case-sensitive, so a stored
                    ' "INDEX.HTM" finds no entry and falls back to index 1.
                    If CStr(ribProjectIndex.Items(i)) = ctx.Project.startPage Then
                        ribProjectIndex.SelectedIndex = i
                        Exit For
                    End If
                Next
                ' When startPage matches none of the eight names, "index.html" (index 1) is shown.
                ' This raises SelectedIndexChanged, and unless LMWebCreatorCommon.Context.AppCtx.m_updatingMenu is set, that
                ' handler saves "index.html" as the start page.
                If ribProjectIndex.SelectedIndex = -1 Then
                    ribProjectIndex.SelectedIndex = 1
                End If

                ' Nine stored codes collapse onto three buttons: 0, 2 and 4 show Center; 1, 5 and
                ' 7 show Left; 3, 6 and 8 show Right; anything else shows Left. The handlers write
                ' back only 5, 2 or 6, so a project stored as 3 shows Right, and pressing Right
                ' then stores 6.
                Select Case ctx.Project.projectAlignment
                    Case 0
                        ribProjectCenter.Pressed = True

                    Case 1
                        ribProjectLeft.Pressed = True

                    Case 2
                        ribProjectCenter.Pressed = True

                    Case 3
                        ribProjectRight.Pressed = True

                    Case 4
                        ribProjectCenter.Pressed = True

                    Case 5
                        ribProjectLeft.Pressed = True

                    Case 6
                        ribProjectRight.Pressed = True

                    Case 7
                        ribProjectLeft.Pressed = True

                    Case 8
                        ribProjectRight.Pressed = True

                    Case Else
                        ribProjectLeft.Pressed = True
                End Select
            End Sub)
    End Sub

    ''' <summary>
    ''' Hides the browser alignment group and RibbonGroup16 for the mobile variant.
    ''' </summary>
    Friend Sub ApplyMobile()
        ribBrowserAlignGrp.Visible = False
        RibbonGroup16.Visible = False
    End Sub

    Private Sub ribProjectBackupCreator_Click(sender As Object, e As EventArgs) Handles ribProjectBackupCreator.Click

        MsgBox("TODO: Importer le dialogue de WC5 et terminer de coder la fonctionnalité")

    End Sub
    ''' <summary>
    ''' SelectedIndex is -1 while the list is being cleared, so that case is ignored. Otherwise it
    ''' stores the full path of the chosen page rather than its displayed name, saves, and sends the
    ''' kernel the start page, first page and current alignment, with the same fixed remaining
    ''' arguments every handler here passes.
    ''' </summary>
    Private Sub ribProjectHomepage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ribProjectHomepage.SelectedIndexChanged
        If ribProjectHomepage.SelectedIndex <> -1 Then
            If Not LMWebCreatorCommon.Context.AppCtx.m_updatingMenu Then
                LMWebCreatorCommon.Context.AppCtx.[Call](
                    Sub(ctx As DocumentContext)
                        Dim pageItem As PageItem = CType(ribProjectHomepage.SelectedItem, PageItem)
                        ctx.Project.FirstPageFilename = pageItem.GetFullname()
                        ctx.SaveProject()
                        ctx.Kernel.Inner.SetDHTMLProjectPosition(ctx.Project.startPage, ctx.Project.FirstPageFilename, "", False, 2, ctx.Project.projectAlignment, 1.0, 1.0)
                    End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen index file name as startPage, saves the project, and then pushes the
    ''' position to the kernel exactly as the homepage handler does.
    ''' </summary>
    Private Sub ribProjectIndex_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ribProjectIndex.SelectedIndexChanged
        If ribProjectIndex.SelectedIndex <> -1 Then
            If Not LMWebCreatorCommon.Context.AppCtx.m_updatingMenu Then
                LMWebCreatorCommon.Context.AppCtx.[Call](
                    Sub(ctx As DocumentContext)
                        ctx.Project.startPage = CStr(ribProjectIndex.SelectedItem)
                        ctx.SaveProject()
                        ctx.Kernel.Inner.SetDHTMLProjectPosition(ctx.Project.startPage, ctx.Project.FirstPageFilename, "", False, 2, ctx.Project.projectAlignment, 1.0, 1.0)
                    End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' PressedChanged fires when a button is pressed and when it is released; only the press is
    ''' acted on. Left stores code 5 and passes 5 straight to the kernel. It then rebuilds the core
    ''' JS bundle and replays the centre panel so the preview shows the new alignment.
    ''' </summary>
    Private Sub ribProjectLeft_PressedChanged(sender As Object, e As EventArgs) Handles ribProjectLeft.PressedChanged
        If ribProjectLeft.Pressed Then
            If Not LMWebCreatorCommon.Context.AppCtx.m_updatingMenu Then
                LMWebCreatorCommon.Context.AppCtx.[Call](Sub(ctx As DocumentContext)
                                  ctx.Project.projectAlignment = 5
                                  ctx.SaveProject()
                                  ctx.Kernel.Inner.SetDHTMLProjectPosition(ctx.Project.startPage, ctx.Project.FirstPageFilename, "", False, 2, 5, 1.0, 1.0)
                                  JSBundleManager.BuildCoreJS(ctx)
                                  ctx.Form.CenterPanelPlay()
                              End Sub)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as the Left button, with code 2; codes 0 and 4 also display as Center, but
    ''' only 2 is ever written.
    ''' </summary>
    Private Sub ribProjectCenter_PressedChanged(sender As Object, e As EventArgs) Handles ribProjectCenter.PressedChanged
        LMWebCreatorCommon.Context.AppCtx.[Call](Sub(ctx As DocumentContext)
                          If Not LMWebCreatorCommon.Context.AppCtx.m_updatingMenu Then
                              If ribProjectCenter.Pressed Then
                                  ctx.Project.projectAlignment = 2
                                  ctx.SaveProject()
                                  ctx.Kernel.Inner.SetDHTMLProjectPosition(ctx.Project.startPage, ctx.Project.FirstPageFilename, "", False, 2, 2, 1.0, 1.0)
                                  JSBundleManager.BuildCoreJS(ctx)
                                  ctx.Form.CenterPanelPlay()
                              End If
                          End If
                      End Sub)
    End Sub
    ''' <summary>
    ''' Same sequence as the Left button, with code 6; codes 3 and 8 also display as Right.
    ''' </summary>
    Private Sub ribProjectRight_PressedChanged(sender As Object, e As EventArgs) Handles ribProjectRight.PressedChanged
        LMWebCreatorCommon.Context.AppCtx.[Call](Sub(ctx As DocumentContext)
                          If Not LMWebCreatorCommon.Context.AppCtx.m_updatingMenu Then
                              If ribProjectRight.Pressed Then
                                  ctx.Project.projectAlignment = 6
                                  ctx.SaveProject()
                                  ctx.Kernel.Inner.SetDHTMLProjectPosition(ctx.Project.startPage, ctx.Project.FirstPageFilename, "", False, 2, 6, 1.0, 1.0)
                                  JSBundleManager.BuildCoreJS(ctx)
                                  ctx.Form.CenterPanelPlay()
                              End If
                          End If
                      End Sub)
    End Sub

    ''' <summary>
    ''' Does nothing while the kernel reports no mask colours. Before FillRibPalette has run,
    ''' m_palettes is Nothing, so no item is chosen either. The gallery holds the built-in styles
    ''' followed by at most one custom item at the end; this method keeps that shape while selecting
    ''' the entry whose colours equal the kernel's.
    ''' </summary>
    Public Sub UpdateRibPalette()
        Me.DoDoc(Sub(doc As FormDocument)
                     Dim kernel As LMHypKernelWrp11.CLMKernel = doc.m_kernel
                     If kernel.GetNMaskColor() <> 0 Then
                         Dim curItem As Elegant.Ui.GalleryItem = Nothing

                         If m_palettes IsNot Nothing Then
                             Dim i As Integer
                             Dim foundPalette As Boolean = False
                             For Each item As Elegant.Ui.GalleryItem In Me.GalleryPalette.Items
                                 Dim ps As ClassPalettes.PaletteStyle = CType(item.Data, ClassPalettes.PaletteStyle)
                                 If ps.IsSameAsKernel(kernel) Then
                                     curItem = item
                                     foundPalette = True
                                     Exit For
                                 End If
                             Next
                             If Not foundPalette Then
                                 ' Keeps a single custom entry. With 20 built-in styles and 21
                                 ' items, the old custom item at position 20 is removed before the
                                 ' new one is added, leaving 21 items.
                                 If Me.GalleryPalette.Items.Count > m_palettes.m_paletteStyles.Count Then
                                     'Remove the latest palette
                                     Me.GalleryPalette.Items.RemoveAt(Me.GalleryPalette.Items.Count - 1)
                                 End If
                                 'Add a fake palette if missing
                                 Dim newps As New ClassPalettes.PaletteStyle
                                 ' The custom entry carries no section, so it is not placed in any
                                 ' category.
                                 newps.m_styleName = CoreCtx.ResManString.GetString("RES_CUSTOM_STYLE")
                                 Dim img32 As Image = Nothing
                                 ' Copies kernel mask colours 0 through 9 (red, green, blue, t and
                                 ' colour name) into the new style, so a later click on this item
                                 ' can write the same ten entries back.
                                 For i = 0 To 9
                                     kernel.GetMaskColorAt(i, newps.r(i), newps.g(i), newps.b(i), newps.t(i), newps.colorName(i))
                                 Next
                                 img32 = CreateImageFromPaletteStye32x32(newps)
                                 Dim gi As New Elegant.Ui.GalleryItem(img32, newps.m_styleName, Nothing)
                                 gi.Data = newps
                                 Me.GalleryPalette.Items.Add(gi)

                                 curItem = gi
                             Else
                                 ' A built-in style matched, so a leftover custom item at the end
                                 ' is removed unless that last item is itself the match.
                                 If Me.GalleryPalette.Items.Count <> m_palettes.m_paletteStyles.Count AndAlso
                                    Me.GalleryPalette.Items(Me.GalleryPalette.Items.Count - 1) IsNot curItem Then
                                     'Remove the latest palette
                                     Me.GalleryPalette.Items.RemoveAt(Me.GalleryPalette.Items.Count - 1)
                                 End If
                             End If

                         End If

                         If curItem IsNot Nothing Then
                             ' Raising the flag around the programmatic selection makes
                             ' GalleryPalette_SelectedItemChanged return at once. This keeps the
                             ' palette from being written back to the kernel and an undo step from
                             ' being pushed for a selection the kernel already has.
                             m_setpaletteindexmanually = True
                             Me.GalleryPalette.SelectedItem = curItem
                             Me.GalleryPalette.EnsureItemVisible(curItem)

                             m_setpaletteindexmanually = False
                         End If
                     End If
                 End Sub)
    End Sub

    ''' <summary>
    ''' Set by FillRibPalette; UpdateRibPalette uses its style count to tell built-in gallery items
    ''' from the appended custom one.
    ''' </summary>
    Private m_palettes As ClassPalettes
    ''' <summary>
    ''' A new ClassPalettes is loaded on each call, and its categories and items are appended to the
    ''' gallery. On mobile the style collection is pruned before anything is added, so the item
    ''' count stays equal to m_paletteStyles.Count, as UpdateRibPalette expects.
    ''' </summary>
    Public Sub FillRibPalette()
        Me.DoDoc(Sub(doc As FormDocument)
                     'Fill the palette classPalettes
                     m_palettes = New ClassPalettes()
                     If m_palettes IsNot Nothing AndAlso m_palettes.m_paletteStyles.Count <> 0 Then
                         Dim kernel As LMHypKernelWrp11.CLMKernel = doc.m_kernel
                         Dim ps As ClassPalettes.PaletteStyle

                         'Disable palette image
                         If m_disabledPalette Is Nothing Then
                             ' Collection indexing starts at 1, so this is the first style. The
                             ' grey image is built once and reused for every disabled item drawn.
                             m_disabledPalette = CreateDisabledPaletteImage32x32(CType(m_palettes.m_paletteStyles.Item(1), ClassPalettes.PaletteStyle))
                         End If

                         If CoreCtx.IsMobile = True Then
                             ' Walks from the end because Remove(i) shifts every later 1-based
                             ' index down. On mobile, styles whose first three colours are
                             ' identical are dropped.
                             For i As Integer = m_palettes.m_paletteStyles.Count To 1 Step -1
                                 ps = CType(m_palettes.m_paletteStyles.Item(i), ClassPalettes.PaletteStyle)
                                 If ps.r(0) = ps.r(1) And ps.r(1) = ps.r(2) And
                                    ps.g(0) = ps.g(1) And ps.g(1) = ps.g(2) And
                                    ps.b(0) = ps.b(1) And ps.b(1) = ps.b(2) Then
                                     m_palettes.m_paletteStyles.Remove(i)
                                 End If
                             Next
                         End If

                         ' Collects the distinct section names in the order they first appear. For
                         ' sections A, B, A, the inner loop ends on A and adds B, then exits on
                         ' the second A and adds nothing, giving A, B.
                         Dim colCats As New Collection
                         Dim ctname As String = ""
                         For Each ps In m_palettes.m_paletteStyles
                             For Each ctname In colCats
                                 If ctname = ps.m_section Then Exit For
                             Next
                             If ctname <> ps.m_section Then colCats.Add(ps.m_section)
                         Next
                         For Each ctname In colCats
                             ' The section name serves as both category key and caption; the items
                             ' added below name their category with the same ps.m_section.
                             Dim newCat As New Elegant.Ui.GalleryItemCategory(ctname, ctname, True, True)
                             Me.GalleryPalette.ItemCategories.Add(newCat)
                         Next

                         For Each ps In m_palettes.m_paletteStyles
                             Dim img32 As Image = CreateImageFromPaletteStye32x32(ps)
                             Dim item As New Elegant.Ui.GalleryItem(img32, ps.m_styleName, ps.m_section)
                             item.Data = ps
                             Me.GalleryPalette.Items.Add(item)
                         Next
                     End If
                 End Sub)
    End Sub

    ''' <summary>
    ''' Shows the first four colours. Colour 0 fills the left 21x32 block and colour 1 the right
    ''' 10x21 block. Colours 2 and 3 are 10x5 strips at y 22 and 27. The column at x 21 and the row
    ''' at y 21 stay transparent as separators.
    ''' </summary>
    Private Function CreateImageFromPaletteStye32x32(ps As ClassPalettes.PaletteStyle) As Image
        Dim bmp32x32 As New Bitmap(32, 32, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Dim gg As Graphics = Graphics.FromImage(bmp32x32)
        Dim brush As New SolidBrush(Color.FromArgb(ps.r(0), ps.g(0), ps.b(0)))
        gg.FillRectangle(brush, 0, 0, 21, 32)
        brush.Dispose()

        brush = New SolidBrush(Color.FromArgb(ps.r(1), ps.g(1), ps.b(1)))

        gg.FillRectangle(brush, 22, 0, 10, 21)
        brush.Dispose()

        brush = New SolidBrush(Color.FromArgb(ps.r(2), ps.g(2), ps.b(2)))
        gg.FillRectangle(brush, 22, 22, 10, 5)
        brush.Dispose()

        brush = New SolidBrush(Color.FromArgb(ps.r(3), ps.g(3), ps.b(3)))
        gg.FillRectangle(brush, 22, 27, 10, 5)
        brush.Dispose()
        gg.Dispose()

        Return bmp32x32
    End Function

    Private m_disabledPalette As Image = Nothing
    ''' <summary>
    ''' Same layout as the coloured swatch, but each block is the luminance grey 0.3R + 0.59G +
    ''' 0.11B. Pure blue (0,0,255) gives 28.05, which CInt rounds to 28.
    ''' </summary>
    Private Function CreateDisabledPaletteImage32x32(ps As ClassPalettes.PaletteStyle) As Image
        Dim bmp32x32 As New Bitmap(32, 32, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Dim gg As Graphics = Graphics.FromImage(bmp32x32)

        Dim t As Int32 = CInt((ps.r(0) * 0.3 + ps.g(0) * 0.59 + ps.b(0) * 0.11))
        Dim brush As New SolidBrush(Color.FromArgb(t, t, t))
        gg.FillRectangle(brush, 0, 0, 21, 32)

        t = CInt((ps.r(1) * 0.3 + ps.g(1) * 0.59 + ps.b(1) * 0.11))
        brush = New SolidBrush(Color.FromArgb(t, t, t))
        gg.FillRectangle(brush, 22, 0, 10, 21)

        t = CInt((ps.r(2) * 0.3 + ps.g(2) * 0.59 + ps.b(2) * 0.11))
        brush = New SolidBrush(Color.FromArgb(t, t, t))
        gg.FillRectangle(brush, 22, 22, 10, 5)

        t = CInt((ps.r(3) * 0.3 + ps.g(3) * 0.59 + ps.b(3) * 0.11))
        brush = New SolidBrush(Color.FromArgb(t, t, t))
        gg.FillRectangle(brush, 22, 27, 10, 5)

        Return bmp32x32
    End Function

    ''' <summary>
    ''' Same four-block layout at 48x48: a 32-wide left block, a 15x32 right block and two 15x7
    ''' strips at y 33 and 41.
    ''' </summary>
    Private Function CreateImageFromPaletteStye48x48(ps As ClassPalettes.PaletteStyle) As Image
        Dim bmp48x48 As New Bitmap(48, 48, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Dim gg As Graphics = Graphics.FromImage(bmp48x48)
        Dim brush As New SolidBrush(Color.FromArgb(ps.r(0), ps.g(0), ps.b(0)))
        gg.FillRectangle(brush, 0, 0, 32, 48)

        brush = New SolidBrush(Color.FromArgb(ps.r(1), ps.g(1), ps.b(1)))

        gg.FillRectangle(brush, 33, 0, 15, 32)

        brush = New SolidBrush(Color.FromArgb(ps.r(2), ps.g(2), ps.b(2)))
        gg.FillRectangle(brush, 33, 33, 15, 7)

        brush = New SolidBrush(Color.FromArgb(ps.r(3), ps.g(3), ps.b(3)))
        gg.FillRectangle(brush, 33, 41, 15, 7)

        Return bmp48x48
    End Function

    ''' <summary>
    ''' Same four-block layout at 100x100, with a 66-wide left block and a 31x66 right block. The
    ''' two 31x15 strips sit at y 67 and 85.
    ''' </summary>
    Private Function CreateImageFromPaletteStye100x100(ps As ClassPalettes.PaletteStyle) As Image
        Dim bmp100x100 As New Bitmap(100, 100, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Dim gg As Graphics = Graphics.FromImage(bmp100x100)
        Dim brush As New SolidBrush(Color.FromArgb(ps.r(0), ps.g(0), ps.b(0)))
        gg.FillRectangle(brush, 0, 0, 66, 100)

        brush = New SolidBrush(Color.FromArgb(ps.r(1), ps.g(1), ps.b(1)))

        gg.FillRectangle(brush, 67, 0, 31, 66)

        brush = New SolidBrush(Color.FromArgb(ps.r(2), ps.g(2), ps.b(2)))
        gg.FillRectangle(brush, 67, 67, 31, 15)

        brush = New SolidBrush(Color.FromArgb(ps.r(3), ps.g(3), ps.b(3)))
        gg.FillRectangle(brush, 67, 85, 31, 15)

        Return bmp100x100
    End Function

    ''' <summary>
    ''' Owner-draws each gallery cell: a 32x32 swatch centred horizontally 3 px below the top, with
    ''' word-wrapped centred text underneath. A disabled gallery or an item without an image gets
    ''' the shared grey swatch.
    ''' </summary>
    Private Sub Gallery32x32_DrawItem(sender As Object, e As Elegant.Ui.GalleryDrawItemEventArgs) Handles GalleryPalette.DrawItem
        Dim mySmallImageSize As Integer = 32
        Dim mySmallImageHeight As Integer = 32
        Dim myPaddingLeft As Integer = 5
        Dim myPaddingRight As Integer = 5
        Dim myPaddingTop As Integer = 3
        Dim myPaddingBottom As Integer = 3
        Dim myTextTopPadding As Integer = 3
        Dim textFlags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak
        Dim item As Elegant.Ui.GalleryItem = CType(e.Item, Elegant.Ui.GalleryItem)

        If Me.GalleryPalette.Enabled AndAlso item.Image IsNot Nothing Then
            ' Centring example: a 60 px wide cell puts the swatch at X + (60 - 32) / 2 = X + 14.
            e.Graphics.DrawImage(item.Image, e.Bounds.X + CInt((e.Bounds.Width - mySmallImageSize) / 2),
                                  e.Bounds.Y + myPaddingTop, mySmallImageSize, mySmallImageHeight)
        Else
            e.Graphics.DrawImage(m_disabledPalette, e.Bounds.X + CInt((e.Bounds.Width - mySmallImageSize) / 2),
                                 e.Bounds.Y + myPaddingTop, mySmallImageSize, mySmallImageHeight)
        End If


        Dim itemTextColor As Color = Color.Black
        If Not Me.GalleryPalette.Enabled Then
            itemTextColor = Color.Gray
        End If

        Dim relativeBounds As Rectangle = e.RelativeBounds

        ' The text box starts 32 + 3 + 3 = 38 px below the cell's relative top and is 10 px
        ' narrower than the cell. Its height is ItemHeight minus 41, so an ItemHeight of 70 leaves
        ' 29 px. ItemHeight is read late-bound from sender.
        Dim leftoverBounds As New Rectangle(relativeBounds.X + myPaddingLeft,
                                            relativeBounds.Y + mySmallImageHeight + myPaddingTop + myTextTopPadding,
                                            relativeBounds.Width - (myPaddingLeft + myPaddingRight),
                                            sender.ItemHeight - mySmallImageHeight - (myPaddingTop + myTextTopPadding + myPaddingBottom))

        TextRenderer.DrawText(e.Graphics, item.TooltipText, Me.GalleryPalette.Font, leftoverBounds, itemTextColor, Color.Transparent, textFlags)

    End Sub

    ''' <summary>
    ''' Every palette action goes through here, so with no application form, no document or no
    ''' kernel the action is silently skipped.
    ''' </summary>
    Private Sub DoDoc(action As Action(Of FormDocument))
        If StartUpContext.FormApp?.FormDocument?.m_kernel IsNot Nothing Then
            action.Invoke(StartUpContext.FormApp.FormDocument)
        End If
    End Sub
    ''' <summary>
    ''' True only while UpdateRibPalette selects an item in code; checked first thing by
    ''' GalleryPalette_SelectedItemChanged.
    ''' </summary>
    Private m_setpaletteindexmanually As Boolean = False

    ''' <summary>
    ''' Waits 400 ms on a worker thread, then marshals GalleryPaletteClick back to the UI thread
    ''' with BeginInvoke. The selection is read when that call runs, not when the event fired, so
    ''' several quick changes each queue a call that applies whatever is selected by then.
    ''' </summary>
    Private Sub GalleryPalette_SelectedItemChanged(sender As Object, e As GallerySelectedItemChangedEventArgs) Handles GalleryPalette.SelectedItemChanged
        If m_setpaletteindexmanually Then Exit Sub
        Task.Run(Async Function()

                     Await Task.Delay(400)

                     Me.BeginInvoke(New MethodInvoker(AddressOf GalleryPaletteClick))
                 End Function)
    End Sub

    ''' <summary>
    ''' Pushes an undo step before overwriting all ten mask colours, so one undo restores the
    ''' previous palette. It then regenerates objects and reloads the object tree and the element
    ''' panel so they show the new colours.
    ''' </summary>
    Private Sub GalleryPaletteClick()
        If Me.GalleryPalette.SelectedItem IsNot Nothing Then
            Dim item As Elegant.Ui.GalleryItem = CType(Me.GalleryPalette.SelectedItem, Elegant.Ui.GalleryItem)
            Dim newps As ClassPalettes.PaletteStyle = CType(item.Data, ClassPalettes.PaletteStyle)

            Me.DoDoc(Sub(doc As FormDocument)
                         Dim kernel As LMHypKernelWrp11.CLMKernel = doc.m_kernel
                         kernel.PushUndoPalette(False)
                         For i As Integer = 0 To 9
                             kernel.SetMaskColorAt(i, newps.r(i), newps.g(i), newps.b(i), newps.t(i), newps.colorName(i))
                         Next
                         kernel.RegenerateObjects()

                         StartUpContext.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()
                         StartUpContext.FormApp.m_UcElement.TabControl1_Reset(True)
                     End Sub)
        End If
    End Sub
    ''' <summary>
    ''' On OK, UpdateRibPalette matches the edited kernel colours against the gallery; colours that
    ''' fit no built-in style appear as the custom item.
    ''' </summary>
    Private Sub ButModifyPaletteColors_Click(sender As Object, e As EventArgs) Handles ButModifyPaletteColors.Click
        Me.DoDoc(Sub(doc As FormDocument)
                     Using res As New FormPalettes(doc.m_kernel, StartUpContext.FormApp.m_FormBarListElements)
                         res.ShowDialog(Me)
                         If res.DialogResult = System.Windows.Forms.DialogResult.OK Then
                             Me.UpdateRibPalette()
                         End If
                     End Using
                 End Sub)
    End Sub

    ''' <summary>
    ''' Shows the cookie banner dialog for the current document context; its result is not inspected
    ''' here.
    ''' </summary>
    Private Sub ButCookiesBanner_Click(sender As Object, e As EventArgs) Handles ButCookiesBanner.Click
        Me.DoDoc(Sub(doc As FormDocument)
                     Using res = New FormCookiesBanner(doc.Context)
                         res.ShowDialog(Me)
                     End Using
                 End Sub)
    End Sub

    ''' <summary>
    ''' On OK, pushes an undo step, switches the kernel to the chosen palette file and regenerates
    ''' objects. It then refreshes all visible tree thumbnails and re-selects the matching gallery
    ''' item.
    ''' </summary>
    Private Sub ButManagePalette_Click(sender As Object, e As EventArgs) Handles ButManagePalette.Click
        Me.DoDoc(Sub(doc As FormDocument)
                     Using FormSelectPaletteInstance As New LMWebCreatorKernelRes11.FormSelectPalette
                         Dim kernel As LMHypKernelWrp11.CLMKernel = doc.m_kernel
                         FormSelectPaletteInstance.ShowDialog(Me)
                         If FormSelectPaletteInstance.DialogResult = DialogResult.OK Then
                             kernel.PushUndoPalette(False)
                             kernel.PaletteFilename = CStr(FormSelectPaletteInstance.ListBoxPalettes.SelectedItem)
                             kernel.RegenerateObjects()
                             StartUpContext.FormApp.m_FormBarListElements.UcObjectTree1.RefreshVisibleNodes(ThumbnailRefreshOptions.AllItems, False)
                             Me.UpdateRibPalette()
                         End If
                     End Using
                 End Sub)
    End Sub

    ''' <summary>
    ''' Removes gallery items only; categories added by FillRibPalette stay in place.
    ''' </summary>
    Friend Sub ClearGalleryPalette()
        Me.GalleryPalette.Items.Clear()
    End Sub

    ''' <summary>
    ''' A tab page sits inside a container whose parent is the ribbon, so the ribbon is two levels
    ''' up. Once it is reached, the gallery's item height is measured from its inner content, the
    ''' ItemHeight that DrawItem uses to size the text box.
    ''' </summary>
    Private Sub RibProjectTab_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Me.Parent IsNot Nothing Then
            Dim ribbon As Ribbon = CType(Me.Parent.Parent, Ribbon)
            If ribbon IsNot Nothing Then
                ribbon.SetGalleryItemHeightMeasurementMode(Me.GalleryPalette, GalleryItemHeightMeasurementMode.InnerContentHeight)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Combo entry that keeps a page's full path for saving but displays only the upper-cased file
    ''' name. "site\About.htm" shows as "ABOUT.HTM"; a path without a backslash gives LastIndexOf
    ''' -1, so the whole name is shown.
    ''' </summary>
    Private Class PageItem
        Private m_page As String
        Public Sub New(page As String)
            m_page = page
        End Sub
        Public Overrides Function ToString() As String
            Dim n = m_page.LastIndexOf("\")
            Return m_page.Substring(n + 1).ToUpper
        End Function
        Public Function GetFullname() As String
            Return m_page
        End Function
    End Class

End Class
