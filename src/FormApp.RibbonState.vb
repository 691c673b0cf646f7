' Keeps the main window's ribbon in step with the application and the current selection: it runs
' the one-time startup sequence when the form is first shown, fills gallery controls from library
' collections and palette styles, and recomputes the contextual ribbon groups. The UpdateToolbar
' methods share one pattern. Each reads the active document kernel's selection as a list of names
' and resolves each name to a CLMObject. It folds their flags into a few booleans, then writes
' visibility, enabled and pressed states, holding m_updatetoolbar True while it does so. The
' content alignment, dimensions, relative alignment, docking and parent alignment groups are
' computed only in mobile mode and end hidden otherwise. OnIdle throttles how often UpdateMenu
' runs.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Elegant.Ui
Imports LMHypKernelWrp11
Imports LMWebCreatorCommon
Imports LMWebCreatorKernelRes11

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form

    Private Sub FormApp_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Shown can fire more than once, so m_shown makes the startup sequence below run only the
        ' first time.
        If m_shown = False Then
            m_shown = True
            ' Activated is invoked directly here only while m_initialise is False, so its work is
            ' not skipped on first display.
            If Not m_initialise Then FormApp_Activated(sender, e)

            FormApp_MdiChildActivate(sender, e)


            Dim installerName As String = m_preference.InstallerName


            ' Startup chooses one source in priority order: files passed in AppCtx.FileNames
            ' first, then a template named in the installer name (desktop only), then the most
            ' recent history file if the features/openRecentProjectOnStartup switch returns 1.
            If AppCtx.FileNames.Any() Then

                If CoreCtx.IsMobile Then
                    OpenDocumentsMobile(AppCtx.FileNames.ToArray)
                Else
                    OpenDocuments(AppCtx.FileNames.ToArray)
                End If


                ' The backstage is hidden only if opening actually produced a FormDocument; a
                ' failed open leaves it as it was.
                If FormDocument IsNot Nothing Then
                    ribFormApp.BackstageViewVisible = False
                End If

            ElseIf CoreCtx.IsMobile = False And installerName <> "" Then

                ' A marquee on the loading panel shows progress of unknown length while the
                ' download runs in the background.
                panelLoading.Visible = True
                LoadingProgress.Value = 100
                LoadingProgress.Style = ProgressBarStyle.Marquee

                ' The greedy group captures everything between the first and last marker, e.g.
                ' "a--WC--x--WC--y--WC--" yields "x--WC--y", while "setup--WC--shop.zip--WC--"
                ' yields "shop.zip".
                Dim regexPattern As String = "--WC--(.*)--WC--"
                Dim fileName As String = Regex.Match(installerName, regexPattern, RegexOptions.IgnoreCase).Groups(1).Value

                Dim projectfolder As String = Nothing
                ' The kernel fills projectfolder by reference with the initial directory stored
                ' under "Path_Projects"; the archive is extracted to a subfolder of it named after
                ' the template.
                KernelCtx.BidonKernel.GetOpenFileInitialDirectory("Path_Projects", projectfolder)

                Dim dc As New WebDownloader()
                ' The call returns at once; TemplateDownloadCompleted is the continuation that
                ' runs when the download and extraction finish.
                dc.DownloadAndExtractAsync($"https://templates.example/upload/download/{fileName}", $"{projectfolder}\{fileName}", AddressOf TemplateDownloadCompleted, Nothing, Nothing)

            ElseIf m_preference.GetNbHistoryFiles() > 0 AndAlso
                    KernelCtx.BidonKernel.GetAppSwitch("features", "openRecentProjectOnStartup", 1) = 1 Then

                ' Index 0 of the history is read as the most recent file; the count check above
                ' guarantees it exists.
                Dim filepath As String = m_preference.GetHistoryFile(0)
                If File.Exists(filepath) Then
                    Dim fic() As String = {filepath}

                    If CoreCtx.IsMobile Then
                        OpenDocumentsMobile(fic)
                    Else
                        OpenDocuments(fic)
                    End If

                Else
                    ' When the remembered file is gone, the backstage opens on the Recent page so
                    ' the user can choose another project.
                    ribFormApp.BackstageViewVisible = True
                    ribTabControlOpen.SelectedTabPage = ribTabPageRecent
                End If

                If (FormDocument IsNot Nothing) Then

                    ribFormApp.BackstageViewVisible = False

                End If
            End If


            ' Preference values are integers where any non-zero value means on, so 2 presses the
            ' button just as 1 does.
            ribHomeGridVisible.Pressed = (m_preference.GridVisible <> 0)
            ribHomeGridActive.Pressed = (m_preference.GridActive <> 0)
            ribHomeGridWidth.Text = m_preference.GridW.ToString()
            ribHomeGridHeight.Text = m_preference.GridH.ToString()

            ribSelectionNestingModeActive.Pressed = (m_preference.NestingModeActive <> 0)

            ' The ribbon visits accueilTab, then pageTab, and ends on accueilTab, which is the tab
            ' left selected.
            ribFormApp.CurrentTabPage = accueilTab

            ribFormApp.CurrentTabPage = pageTab


            ribFormApp.CurrentTabPage = accueilTab


            ' Only a stored value of 1 maximizes; any other value restores the normal window state
            ' before Left is applied.
            If globalmax = 1 Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
            Me.Left = gformAppLeft
            Me.Visible = True

            ' The announcement and update checks are started on thread-pool tasks and not awaited,
            ' so the startup sequence finishes without waiting for them.
            formAnnouncement = New FormAnnouncement(KernelCtx.BidonKernel, m_preference)
            Task.Run(Sub()
                         formAnnouncement.checkNewAnnouncement()
                     End Sub)


            formUpdateService = New FormUpdateService(KernelCtx.BidonKernel, m_preference)
            Task.Run(Sub()
                         formUpdateService.checkNewUpdate()

                     End Sub)

            ' The loading screen is hidden last, after the main window has been made visible.
            AppCtx.HideLoadingScreen()

        End If

    End Sub


    ''' <summary>
    ''' Each navigation bar group title is read from the string resources, so the titles follow the
    ''' current UI language.
    ''' </summary>
    Private Sub LocalizeRibbon()
        NavigationBarGroupCommon.Title = AppCtx.ResManString.GetString("RES_NB_GRP_COMMON")
        NavigationBarGroupLayout.Title = AppCtx.ResManString.GetString("RES_NB_GRP_LAYOUT")
        NavigationBarGroupMultimedia.Title = AppCtx.ResManString.GetString("RES_NB_GRP_MULTIMEDIA")
        NavigationBarGroupData.Title = AppCtx.ResManString.GetString("RES_NB_GRP_DATA")
        NavigationBarGroupSocial.Title = AppCtx.ResManString.GetString("RES_NB_GRP_SOCIAL")
        NavigationBarGroupDeprecated.Title = AppCtx.ResManString.GetString("RES_NB_GRP_DEPRECATED")

    End Sub

    ''' <summary>
    ''' UpdateMenu runs only when the form is not closing, no idle update is already running, and at
    ''' least IdleUpdateMinIntervalMs have passed since the previous run started, because Restart is
    ''' called before the update.
    ''' </summary>
    Private Sub OnIdle(sender As Object, e As EventArgs)
        If (m_closing = False AndAlso m_idleUpdateInProgress = False AndAlso m_idleUpdateStopwatch.ElapsedMilliseconds >= IdleUpdateMinIntervalMs) Then
            m_idleUpdateInProgress = True
            m_idleUpdateStopwatch.Restart()
            Me.InIdle = True
            m_updatingMenu = True
            ' The Finally block clears every flag even if UpdateMenu throws; otherwise
            ' m_idleUpdateInProgress would stay True and all later idle updates would be skipped.
            Try
                UpdateMenu()
            Finally
                m_updatingMenu = False
                Me.InIdle = False
                m_idleUpdateInProgress = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each library becomes a gallery category named after it, and each image is filed under that
    ''' category name with the library object in Data. Items are appended without clearing, so a
    ''' second call adds duplicates.
    ''' </summary>
    Public Sub FillRibGalerieImages(listlml As Collection)
        If listlml Is Nothing OrElse listlml.Count = 0 Then
            Exit Sub
        End If

        Dim cat As GalleryItemCategory
        Dim lml As ClassLibraries.LML
        Dim limg As ClassLibraries.LibImage

        For Each lml In listlml
            ' The library name serves as both the category key and its displayed title, so items
            ' must use exactly the same string to land in it.
            cat = New GalleryItemCategory(lml.name, lml.name, True, False)
            Me.GalleryImages.ItemCategories.Add(cat)
            For Each limg In lml.listObjects
                Dim ii As New GalleryItem(Nothing, limg.Description, lml.name)
                ii.Data = limg
                GalleryImages.Items.Add(ii)
            Next
        Next
    End Sub


    ''' <summary>
    ''' Flash objects from every library go into one flat gallery with no categories and no item
    ''' image; Data carries the library object for the click handler to read.
    ''' </summary>
    Public Sub FillRibGalerieFlashs(listlml As Collection)
        If listlml Is Nothing OrElse listlml.Count = 0 Then
            Exit Sub
        End If


        Dim lml As ClassLibraries.LML
        Dim lflash As ClassLibraries.LibFlash

        For Each lml In listlml
            For Each lflash In lml.listObjects
                Dim ii As New GalleryItem(Nothing, lflash.Description)
                ii.Data = lflash
                GalleryFlashs.Items.Add(ii)
            Next
        Next
    End Sub


    ''' <summary>
    ''' Same flat fill as the flash gallery, for animation objects in GalleryVideos.
    ''' </summary>
    Public Sub FillRibGalerieVideos(listlml As Collection)
        If listlml Is Nothing OrElse listlml.Count = 0 Then
            Exit Sub
        End If

        Dim lml As ClassLibraries.LML
        Dim [lib] As ClassLibraries.LibAnim

        For Each lml In listlml
            For Each [lib] In lml.listObjects

                Dim ii As New GalleryItem(Nothing, [lib].Description)
                ii.Data = [lib]
                GalleryVideos.Items.Add(ii)

            Next
        Next
    End Sub


    ''' <summary>
    ''' Same flat fill as the flash gallery, for sound objects in GallerySounds.
    ''' </summary>
    Public Sub FillRibGalerieSounds(listlml As Collection)
        If listlml Is Nothing OrElse listlml.Count = 0 Then
            Exit Sub
        End If

        Dim lml As ClassLibraries.LML
        Dim [lib] As ClassLibraries.LibSound

        For Each lml In listlml
            For Each [lib] In lml.listObjects

                Dim ii As New GalleryItem(Nothing, [lib].Description)
                ii.Data = [lib]
                GallerySounds.Items.Add(ii)

            Next
        Next
    End Sub


    ''' <summary>
    ''' Palette styles are reloaded into a new ClassPalettes on every call; the gallery is filled
    ''' only when styles exist and a document with a kernel is open.
    ''' </summary>
    Public Sub FillRibPalette()
        m_palettes = New ClassPalettes
        If Not (m_palettes Is Nothing) AndAlso m_palettes.m_paletteStyles.Count <> 0 Then
            If Not (Me.FormDocument Is Nothing) Then

                If Not (Me.FormDocument.m_kernel Is Nothing) Then

                    ' The disabled palette image is built once from the first style (Collection is
                    ' 1-based) and reused on later calls.
                    If m_disabledPalette Is Nothing Then
                        m_disabledPalette = CreateDisabledPaletteImage32x32(m_palettes.m_paletteStyles.Item(1))
                    End If

                    If CoreCtx.IsMobile Then
                        ' In mobile mode, styles whose three colours are identical in every
                        ' channel are removed. The loop runs backwards so a removal does not shift
                        ' the indices still to be visited: with 5 styles, removing item 3 moves
                        ' only 4 and 5, which were already checked.
                        For i = m_palettes.m_paletteStyles.Count To 1 Step -1
                            Dim paletteCos As ClassPalettes.PaletteStyle = m_palettes.m_paletteStyles.Item(i)
                            If paletteCos.r(0) = paletteCos.r(1) And paletteCos.r(1) = paletteCos.r(2) And
                               paletteCos.g(0) = paletteCos.g(1) And paletteCos.g(1) = paletteCos.g(2) And
                               paletteCos.b(0) = paletteCos.b(1) And paletteCos.b(1) = paletteCos.b(2) Then
                                m_palettes.m_paletteStyles.Remove(i)
                            End If
                        Next
                    End If

                    'Ajout Des groupes (Category)
                    Dim categories = New Collection
                    Dim categoryName = ""
                    ' Each section name is added once, in first-seen order; for sections A, B, A
                    ' this yields categories A then B. The inner scan stops on a match, leaving
                    ' categoryName equal to the section.
                    For Each paletteStyle As ClassPalettes.PaletteStyle In m_palettes.m_paletteStyles
                        For Each c In categories
                            categoryName = c
                            If categoryName = paletteStyle.m_section Then
                                Exit For
                            End If
                        Next
                        If categoryName <> paletteStyle.m_section Then
                            categories.Add(paletteStyle.m_section)
                        End If
                    Next

                    ' Categories must exist in the gallery before items refer to them by section
                    ' name.
                    For Each c In categories
                        categoryName = c
                        Dim cat1 As New GalleryItemCategory(categoryName, categoryName, True, True)
                        GalleryPalette.ItemCategories.Add(cat1)
                    Next

                    Dim bmp As Image
                    For Each paletteStyle As ClassPalettes.PaletteStyle In m_palettes.m_paletteStyles
                        ' Each style gets a 32x32 preview image and is filed under its section,
                        ' with the style itself in Data.
                        bmp = CreateImageFromPaletteStye32x32(paletteStyle)

                        Dim ii As New GalleryItem(bmp, paletteStyle.m_styleName, paletteStyle.m_section)
                        ii.Data = paletteStyle
                        GalleryPalette.Items.Add(ii)
                    Next


                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' On desktop, the navigation bar's groups and items are mirrored into GalleryElements, each
    ''' item keeping its large image and holding the source NavigationBarItem in Data.
    ''' </summary>
    Public Sub FillRibElements(ByVal skipHidden As Boolean)
        If CoreCtx.IsMobile = False Then
            For Each grp As NavigationBarGroup In ribNavBarObjets.Groups
                ' With skipHidden set, invisible groups are left out, and so are disabled items in
                ' the loop below.
                If skipHidden And (Not grp.Visible) Then
                    Continue For
                End If

                Dim cat As New GalleryItemCategory(grp.Title, grp.Title, True, True)
                GalleryElements.ItemCategories.Add(cat)

                ' CType throws InvalidCastException if a group's content control is not a
                ' NavigationBarGroupItemsContainer.
                Dim nbg = CType(grp.ContentControl, NavigationBarGroupItemsContainer)
                For Each nbi As NavigationBarItem In nbg.Items
                    If skipHidden And (Not nbi.Enabled) Then
                        Continue For
                    End If

                    Dim ii As New GalleryItem(nbi.DefaultLargeImage, nbi.Text, grp.Title)
                    ii.Data = nbi
                    GalleryElements.Items.Add(ii)
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' RibbonGroup7 is shown only when something is selected, no selected object comes from
    ''' "LMPAGE.DLL", and at least one selected object has HeaderFooter = 0. With no document, ok
    ''' stays True but the second flag stays True too, so the group hides.
    ''' </summary>
    Public Sub UpdateToolbarAddToParent()

        Dim ok As Boolean = True
        Dim hasAmentberToSelectedNS As Boolean = True

        m_updatetoolbar = True

        If Not (Me.FormDocument Is Nothing) Then

            If Not (Me.FormDocument.m_kernel Is Nothing) Then

                Dim listNameSelectString As String()

                Me.FormDocument.m_kernel.GetListNameSelect(listNameSelectString)
                If listNameSelectString Is Nothing OrElse listNameSelectString.Length = 0 Then
                    ok = False
                Else
                    Dim [cobj] As CLMObject

                    For Each sss As String In listNameSelectString

                        Me.FormDocument.m_kernel.GetObjectFromName(sss, [cobj])

                        ' A single page object in the selection hides the group, so the scan stops
                        ' at once.
                        If [cobj] IsNot Nothing AndAlso [cobj].dllname = "LMPAGE.DLL" Then
                            ok = False
                            Exit For
                        End If

                        ' The flag starts True and one object with HeaderFooter 0 clears it; e.g.
                        ' HeaderFooter values 1 and 0 make the group visible, while 1 and 1 keep
                        ' it hidden.
                        If [cobj] IsNot Nothing AndAlso [cobj].HeaderFooter = 0 Then
                            hasAmentberToSelectedNS = False
                        End If

                    Next

                End If
            End If

        End If

        ok = ok AndAlso Not hasAmentberToSelectedNS
        Me.RibbonGroup7.Visible = ok
        m_updatetoolbar = False


    End Sub


    Public Sub UpdateToolbarContentAlignment()
        ' Recomputation is skipped while m_InEventContentAlignmentToolbar is set, so button states
        ' are not rewritten while that flag is on.
        If m_InEventContentAlignmentToolbar Then
            Exit Sub
        End If

        m_updatetoolbar = True

        Dim ok As Boolean = False '// la barre outil
        Dim hasAmmenberToSelectedNS = False
        Dim allChildAlign As Integer = -1
        Dim i = 0
        If Not (Me.FormDocument Is Nothing) Then
            If Not (Me.FormDocument.m_kernel Is Nothing) Then
                If CoreCtx.IsMobile Then
                    Dim listNameSelectString As String()

                    Me.FormDocument.m_kernel.GetListNameSelect(listNameSelectString)
                    If listNameSelectString Is Nothing OrElse listNameSelectString.Length = 0 Then
                        hasAmmenberToSelectedNS = False
                    Else


                        Dim [cobj] As CLMObject

                        For Each sss As String In listNameSelectString

                            Me.FormDocument.m_kernel.GetObjectFromName(sss, [cobj])

                            If [cobj] IsNot Nothing Then
                                ' Only objects that need the content alignment toolbar and can be
                                ' parents count toward the group and toward allChildAlign.
                                If [cobj].NeedContentAlignmentToolbar = 1 AndAlso [cobj].IsCanBeParent Then
                                    hasAmmenberToSelectedNS = True
                                    i += 1
                                    ' allChildAlign takes the first counted object's value and
                                    ' becomes -1 as soon as another counted object differs. Once
                                    ' it is -1, later objects keep it there. Values 2, 2 give 2
                                    ' (Center pressed), while 2, 3 give -1 (nothing pressed).
                                    If allChildAlign < 0 And i = 1 Then
                                        allChildAlign = [cobj].IsChildsAlign
                                    ElseIf [cobj].IsChildsAlign <> allChildAlign Then
                                        allChildAlign = -1
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ok = hasAmmenberToSelectedNS
                    RibbonGroupContentAlignment.Enabled = hasAmmenberToSelectedNS

                    If hasAmmenberToSelectedNS Then
                        ' The codes map as 1 left, 2 center, 3 right and 0 none; -1 leaves every
                        ' button unpressed.
                        ribContentAlignmentLeft.Pressed = allChildAlign = 1
                        ribContentAlignmentCenter.Pressed = allChildAlign = 2
                        ribContentAlignmentRight.Pressed = allChildAlign = 3
                        ribContentAlignmentNone.Pressed = allChildAlign = 0
                    End If
                End If
            End If
        End If
        ' Visibility is set outside the checks, so the group hides whenever there is no document,
        ' no kernel, desktop mode or no qualifying object.
        RibbonGroupContentAlignment.Visible = ok
        m_updatetoolbar = False
    End Sub

    Public Sub UpdateToolbarDimensions()
        ' Skipped while m_InEventDimensionsToolbar is set, as with the other toolbar updates.
        If m_InEventDimensionsToolbar Then
            Exit Sub
        End If
        m_updatetoolbar = True
        Dim hasAmmenberToSelectedNS = True
        Dim helloworld = False
        Dim fullwidthAllChild = True
        Dim allAutoheightChild = True
        Dim allFullWidth = True
        Dim allCheckAutoHeight_OK = True
        Dim cobj1 As CLMObject

        Dim allWidthResizableOK = True
        Dim allHeightResizableOK = True

        If Not (Me.FormDocument Is Nothing) Then

            If Not (Me.FormDocument.m_kernel Is Nothing) Then



                If CoreCtx.IsMobile Then

                    Dim listNameSelectString As String()

                    Me.FormDocument.m_kernel.GetListNameSelect(listNameSelectString)
                    ' The group needs every selected name to resolve; one missing object hides
                    ' both dimension groups.
                    If listNameSelectString Is Nothing OrElse listNameSelectString.Length = 0 Then
                        hasAmmenberToSelectedNS = False
                    Else

                        For Each sss As String In listNameSelectString
                            If hasAmmenberToSelectedNS = False Then
                                Exit For
                            End If
                            Me.FormDocument.m_kernel.GetObjectFromName(sss, cobj1)
                            If cobj1 Is Nothing Then
                                hasAmmenberToSelectedNS = False
                                Exit For
                            End If

                            ' Every flag starts True and a single object can clear it, so each
                            ' button reflects a condition shared by the whole selection.
                            If cobj1.HasAutoHeight <> 1 Then
                                allCheckAutoHeight_OK = False
                            End If

                            ' Full width can be toggled only when every object supports it and
                            ' none is docked in its parent.
                            If Not (cobj1.HasFullWidth = 1) Or cobj1.DockInParent <> 0 Then
                                allFullWidth = False
                            End If

                            ' Full width shows pressed only when every object supports it and
                            ' currently has it.
                            If Not (cobj1.HasFullWidth = 1) Or Not (cobj1.IsFullWidth = 1) Then
                                fullwidthAllChild = False
                            End If

                            If Not (cobj1.HasAutoHeight = 1) Or Not (cobj1.autoheight) Then
                                allAutoheightChild = False
                            End If

                            ' Only a result of 0 blocks resizing; any other value leaves the width
                            ' or height control enabled.
                            Dim wr As Integer = cobj1.IsWidthResizable()
                            Dim hr As Integer = cobj1.IsHeightResizable()
                            If wr = 0 Then
                                allWidthResizableOK = False
                            End If
                            If hr = 0 Then
                                allHeightResizableOK = False
                            End If

                        Next
                        If hasAmmenberToSelectedNS Then
                            ribDimensionsFullWidth.Pressed = fullwidthAllChild
                            ribDimensionsAutoHeight.Pressed = allAutoheightChild

                            ribDimensionsAutoHeight.Enabled = allCheckAutoHeight_OK
                            ribDimensionsFullWidth.Enabled = allFullWidth
                            ribWidth.Enabled = allWidthResizableOK
                            ribHeight.Enabled = allHeightResizableOK

                            ' After the loop, cobj1 is the last selected object, so its size is
                            ' shown; selecting A (w 100) then B (w 200) shows 200.
                            ribWidth.Value = cobj1.w
                            ribHeight.Value = cobj1.h

                        End If
                    End If
                    helloworld = hasAmmenberToSelectedNS
                    RibbonGroupDimensions.Enabled = hasAmmenberToSelectedNS
                    RibbonGroupDimensionsAuto.Enabled = hasAmmenberToSelectedNS
                End If
            End If

        End If
        RibbonGroupDimensions.Visible = helloworld
        RibbonGroupDimensionsAuto.Visible = helloworld
        m_updatetoolbar = False
    End Sub


    Public Sub UpdateToolbarRelativeAlignment()
        ' Skipped while m_InEventRelativeAlignmentToolbar is set.
        If m_InEventRelativeAlignmentToolbar Then
            Exit Sub
        End If


        m_updatetoolbar = True
        Dim helloworld = False

        Dim obj As CLMObject
        Dim parentObj As CLMObject

        If Not (Me.FormDocument Is Nothing) Then

            If Not (Me.FormDocument.m_kernel Is Nothing) Then

                If CoreCtx.IsMobile Then

                    Dim listNameSelectString As String()

                    Me.FormDocument.m_kernel.GetListNameSelect(listNameSelectString)
                    If listNameSelectString IsNot Nothing AndAlso listNameSelectString.Length <> 0 Then
                        Dim isFirstTextPhoto As Boolean = False
                        Dim isOk As Boolean = True
                        Dim LeftAligment As Boolean = True
                        Dim AlignChangeEnabled As Boolean = True
                        Dim rightAligment As Boolean = True
                        Dim lineBreakAligmen As Boolean = True
                        Dim centerAlignment As Boolean = True
                        parentObj = Nothing
                        For Each sss As String In listNameSelectString

                            ' The loop stops once isOk is False, or once the flags named in the
                            ' condition have reached values that no later object can reverse,
                            ' since they only ever move one way.
                            If isOk = False Or (AlignChangeEnabled = False AndAlso isFirstTextPhoto = True AndAlso LeftAligment = False AndAlso rightAligment = False AndAlso lineBreakAligmen = False) Then
                                Exit For
                            End If

                            Me.FormDocument.m_kernel.GetObjectFromName(sss, obj)
                            parentObj = obj.GetParentObject()
                            ' Any selected object that does not need the relative alignment
                            ' toolbar hides the whole group.
                            If obj.NeedRelativeAlignmentToolbar = 0 Then
                                isOk = False
                            End If
                            ' isFirstTextPhoto becomes True when at least one selected object does
                            ' not need the text toolbar; the group is shown only then.
                            If Not obj.NeedTextToolbar Then
                                isFirstTextPhoto = True
                            End If
                            ' Left shows pressed only if every object floats left (1) and has a
                            ' parent whose children are not centered (2).
                            If Not (obj.floating = 1 And (parentObj IsNot Nothing AndAlso parentObj.IsChildsAlign <> 2)) Then
                                LeftAligment = False
                            End If
                            ' Right shows pressed only if every object has floating = 2; line
                            ' break only if every object has a non-zero clear.
                            If obj.floating <> 2 Then
                                rightAligment = False
                            End If
                            If obj.clear = 0 Then
                                lineBreakAligmen = False
                            End If
                            ' One docked or full-width object disables the group, though the
                            ' pressed states are still shown.
                            If obj.DockInParent <> 0 OrElse obj.IsFullWidth <> 0 Then
                                AlignChangeEnabled = False
                            End If

                            ' Center shows pressed only if every object's parent centers its
                            ' children.
                            If parentObj Is Nothing OrElse parentObj.IsChildsAlign <> 2 Then
                                centerAlignment = False
                            End If

                        Next
                        If isOk Then
                            If isFirstTextPhoto Then
                                helloworld = isOk
                                RibbonGroupRelativeAlignment.Enabled = isOk
                                If isOk Then
                                    RibbonGroupRelativeAlignment.Enabled = AlignChangeEnabled
                                    ribRelativeAlignmentLeft.Pressed = LeftAligment
                                    ribRelativeAlignmentRight.Pressed = rightAligment
                                    ribRelativeAlignmentLineBreak.Pressed = lineBreakAligmen
                                    ribRelativeAlignmentCenter.Pressed = centerAlignment
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        End If
        RibbonGroupRelativeAlignment.Visible = helloworld
        m_updatetoolbar = False

    End Sub

    Public Sub UpdateToolbarDocking()

        ' Skipped while m_InEventDockingToolbar is set.
        If m_InEventDockingToolbar Then
            Exit Sub
        End If

        m_updatetoolbar = True

        Dim hasAmentberToSelectedNS = False
        Dim helloworld = False

        If Not (Me.FormDocument Is Nothing) Then

            If Not (Me.FormDocument.m_kernel Is Nothing) Then


                ' Docking applies only to a single selected object, and only in mobile mode.
                If Me.FormDocument.m_kernel.GetNSelect() = 1 AndAlso CoreCtx.IsMobile Then

                    Dim listNameSelectString As String()

                    Me.FormDocument.m_kernel.GetListNameSelect(listNameSelectString)
                    If listNameSelectString Is Nothing OrElse listNameSelectString.Length = 0 Then
                        hasAmentberToSelectedNS = False
                    Else
                        Dim [cobj] As CLMObject, cobj1 As CLMObject

                        Me.FormDocument.m_kernel.GetObjectFromName(listNameSelectString(0), [cobj])
                        If [cobj] Is Nothing Then
                            hasAmentberToSelectedNS = False
                        Else
                            cobj1 = [cobj].GetParentObject()
                            ' The integer converts to Boolean, so any non-zero value shows the
                            ' group, but only exactly 1 enables it; a value of 2 gives a visible
                            ' but disabled group.
                            hasAmentberToSelectedNS = [cobj].IsDockInParentAllowed
                        End If
                        helloworld = hasAmentberToSelectedNS
                        If hasAmentberToSelectedNS Then
                            Dim isDockInParentCanSet = ([cobj].IsDockInParentAllowed = 1)
                            RibbonGroupDocking.Enabled = isDockInParentCanSet
                            ' DockInParent codes map as 1 top, 2 bottom and 0 none.
                            ribRelativeAlignmentTop.Pressed = [cobj].DockInParent = 1
                            ribRelativeAlignmentBottom.Pressed = [cobj].DockInParent = 2
                            ribRelativeAlignmentNone.Pressed = [cobj].DockInParent = 0


                        End If
                    End If
                End If
            End If
        End If
        RibbonGroupDocking.Visible = helloworld
        m_updatetoolbar = False

    End Sub

    Public Sub UpdateToolbarParentAlignment()

        ' Skipped while m_InEventParentAlignmentToolbar is set.
        If m_InEventParentAlignmentToolbar Then
            Exit Sub
        End If

        m_updatetoolbar = True


        Dim hasAllHasSameParent = True
        Dim helloworld = False
        If Not (Me.FormDocument Is Nothing) Then

            If Not (Me.FormDocument.m_kernel Is Nothing) Then

                If CoreCtx.IsMobile Then

                    Dim listNameSelectString As String()

                    Me.FormDocument.m_kernel.GetListNameSelect(listNameSelectString)
                    If listNameSelectString Is Nothing OrElse listNameSelectString.Length = 0 Then
                        hasAllHasSameParent = False
                    Else

                        'On recupere le 1er
                        Dim m_firstobj As CLMObject

                        ' The first selected object's parent is the reference parent that every
                        ' other selection member is compared against.
                        Me.FormDocument.m_kernel.GetObjectFromName(listNameSelectString(0), m_firstobj)
                        Dim m_firstParentCLMObject As CLMObject = Nothing

                        If m_firstobj Is Nothing Then
                            hasAllHasSameParent = False
                        Else
                            m_firstParentCLMObject = m_firstobj.GetParentObject()
                            Dim hasTextObject As Boolean = False
                            Dim obj As CLMObject = Nothing
                            ' The group is considered only when at least one selected object does
                            ' not need the text toolbar; otherwise it hides.
                            For Each sss As String In listNameSelectString
                                Me.FormDocument.m_kernel.GetObjectFromName(sss, obj)
                                If Not obj.NeedTextToolbar Then
                                    hasTextObject = True
                                    Exit For
                                End If
                            Next

                            If hasTextObject Then

                                Dim parent As CLMObject = Nothing
                                For Each sss As String In listNameSelectString
                                    Me.FormDocument.m_kernel.GetObjectFromName(sss, obj)
                                    parent = obj.GetParentObject()
                                    ' Parents are compared by objectname, so the group shows only
                                    ' when all selected objects sit in the same named parent.
                                    If parent Is Nothing OrElse parent.objectname <> m_firstParentCLMObject.objectname Then
                                        hasAllHasSameParent = False
                                        Exit For
                                    End If
                                Next


                            Else
                                hasAllHasSameParent = False
                            End If


                        End If
                        helloworld = hasAllHasSameParent

                        If hasAllHasSameParent Then
                            ' The pressed buttons mirror the shared parent's IsChildsAlign code: 1
                            ' left, 2 center, 3 right, 0 none.
                            ribParentAlignmentLeft.Pressed = ((m_firstParentCLMObject IsNot Nothing) AndAlso m_firstParentCLMObject.IsChildsAlign = 1)
                            ribParentAlignmentCenter.Pressed = ((m_firstParentCLMObject IsNot Nothing) AndAlso m_firstParentCLMObject.IsChildsAlign = 2)
                            ribParentAlignmentRight.Pressed = ((m_firstParentCLMObject IsNot Nothing) AndAlso m_firstParentCLMObject.IsChildsAlign = 3)
                            ribParentAlignmentNone.Pressed = ((m_firstParentCLMObject IsNot Nothing) AndAlso m_firstParentCLMObject.IsChildsAlign = 0)

                            If m_firstParentCLMObject IsNot Nothing Then
                                ' The label shows which parent the alignment applies to, and is
                                ' blank when there is no parent.
                                m_parentAlignLabelManager.Text = m_firstParentCLMObject.objectname
                            Else
                                m_parentAlignLabelManager.Text = ""
                            End If
                        End If
                    End If

                End If
            End If
        End If


        ' Visibility is assigned unconditionally, so the group hides in every case that did not
        ' set helloworld.
        RibbonGroupParentAlignment.Visible = helloworld
        m_updatetoolbar = False

    End Sub

End Class
