' Keeps the main form's ribbon, toolbars and context menus in step with the open document and its
' current selection, reading everything from the document's kernel. UpdateMenu is the central
' refresh: it counts the selected objects, treating those from LMPAGE.DLL as pages and those from
' LMGRP.DLL as groups. It enables commands from whether a document is open and from those counts,
' then calls each per-toolbar Update method and each side bar's CheckControlContext. The toolbar
' methods share the m_updatetoolbar flag, which is True while they write control values. Each of
' them returns at once when its own m_InEvent flag is set. OpenDocumentAfterCopyTemplate opens a
' project and leaves the backstage view when a document results.
Imports LMWebCreatorCommon

Imports LMHypKernelWrp11

Imports System.Security.Principal
Imports System.Data.SqlClient

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form
    Implements LMWebCreatorCommon.Forms.IFormWithLoading
#Region "MAJ menu & toolbars"


    ''' <summary>
    ''' Shows the margin group only in mobile mode, only when every selected object has
    ''' NeedMarginToolbar = 1 and at least one of them does not need the text toolbar. The four
    ''' values are then loaded from the first selected object.
    ''' </summary>
    Public Sub UpdateToolbarMargin()
        ' While m_InEventMarginToolbar is set the method returns at once, so the group's
        ' visibility and values stay as they were.
        If m_InEventMarginToolbar Then
            Exit Sub
        End If
        ' m_updatetoolbar stays True while the margin values below are written and is reset at the
        ' end.
        m_updatetoolbar = True

        Dim OK As Boolean = False

        If Not FormDocument Is Nothing Then
            If Not FormDocument.m_kernel Is Nothing Then
                ' Outside mobile mode OK stays False, so the group is hidden.
                If CoreCtx.IsMobile Then
                    OK = True
                    Dim bisokvalues As Boolean = False

                    Dim selNames() As String = Nothing
                    FormDocument.m_kernel.GetListNameSelect(selNames)
                    If selNames Is Nothing OrElse selNames.Length = 0 Then
                        OK = False
                    Else
                        For Each itname As String In selNames

                            Dim obj As CLMObject = Nothing
                            FormDocument.m_kernel.GetObjectFromName(itname, obj)
                            ' A single missing object, or one whose NeedMarginToolbar is not 1,
                            ' hides the whole group, and Exit For stops the scan there.
                            If obj Is Nothing OrElse obj.NeedMarginToolbar <> 1 Then
                                OK = False
                                Exit For
                            Else
                                ' bisokvalues turns True if any selected object does not need the
                                ' text toolbar, so a selection made only of text-toolbar objects
                                ' keeps the group hidden.
                                If Not obj.NeedTextToolbar Then
                                    bisokvalues = True
                                End If
                            End If
                        Next

                        Dim UserObj As CLMObject = Nothing
                        ' With several objects selected, the values shown come from the first name
                        ' only. For example, if a text object and a plain object are both
                        ' selected, the text object's margins are shown when it comes first.
                        FormDocument.m_kernel.GetObjectFromName(selNames(0), UserObj)

                        ' The empty branch keeps OK False when the scan above failed.
                        If OK = False Then
                        ElseIf bisokvalues = False Then
                            OK = False
                        Else
                            ribMarginLeft.Value = UserObj.margin_left
                            ribMarginRight.Value = UserObj.margin_right
                            ribMarginTop.Value = UserObj.margin_top
                            ribMarginBottom.Value = UserObj.margin_bottom

                            ' A docked object (DockInParent not 0) leaves the group visible but
                            ' disabled.
                            RibbonGroupMargin.Enabled = UserObj.DockInParent = 0

                        End If
                    End If
                End If


            End If
        End If

        ' Visibility is written on every path, including an empty selection or no document.
        RibbonGroupMargin.Visible = OK

        m_updatetoolbar = False
    End Sub

    ''' <summary>
    ''' Follows the same rules as UpdateToolbarMargin, with two differences. Each selected object
    ''' must also pass IsCanBeParent, and the group is never disabled by docking.
    ''' </summary>
    Public Sub UpdateToolbarPadding()
        If m_InEventPaddingToolbar Then
            Exit Sub
        End If
        m_updatetoolbar = True

        Dim OK As Boolean = False

        If Not FormDocument Is Nothing Then
            If Not FormDocument.m_kernel Is Nothing Then
                If CoreCtx.IsMobile Then

                    OK = True
                    Dim bisokvalues As Boolean = False

                    Dim selNames() As String = Nothing
                    FormDocument.m_kernel.GetListNameSelect(selNames)
                    If selNames Is Nothing OrElse selNames.Length = 0 Then
                        OK = False
                    Else
                        For Each itname As String In selNames

                            Dim obj As CLMObject = Nothing
                            FormDocument.m_kernel.GetObjectFromName(itname, obj)
                            ' Objects that cannot be parents hide the padding group even when
                            ' NeedPaddingToolbar is 1.
                            If obj Is Nothing OrElse obj.NeedPaddingToolbar <> 1 OrElse Not obj.IsCanBeParent Then
                                OK = False
                                Exit For
                            Else
                                If Not obj.NeedTextToolbar Then
                                    bisokvalues = True
                                End If
                            End If
                        Next

                        Dim UserObj As CLMObject = Nothing
                        FormDocument.m_kernel.GetObjectFromName(selNames(0), UserObj)

                        If OK = False Then
                        ElseIf bisokvalues = False Then
                            OK = False
                        Else
                            ribPaddingLeft.Value = UserObj.padding_left
                            ribPaddingRight.Value = UserObj.padding_right
                            ribPaddingTop.Value = UserObj.padding_top
                            ribPaddingBottom.Value = UserObj.padding_bottom

                        End If
                    End If
                End If
            End If
        End If

        RibbonGroupPadding.Visible = OK
        m_updatetoolbar = False
    End Sub

    ''' <summary>
    ''' Mirrors the formatting state of one selected object that needs the text toolbar into the
    ''' text ribbon controls. In every other case it clears and disables them.
    ''' </summary>
    Public Sub UpdateToolbarEditText()
        If m_InEventTextToolbar Then
            Exit Sub
        End If
        m_updatetoolbar = True
        Dim OK As Boolean = False

        If Not FormDocument Is Nothing Then
            If Not FormDocument.m_kernel Is Nothing Then
                ' Only a selection of exactly one object qualifies; with zero or several, OK stays
                ' False and the reset branch below runs.
                If FormDocument.m_kernel.GetNSelect = 1 Then

                    Dim selNames() As String = Nothing
                    FormDocument.m_kernel.GetListNameSelect(selNames)
                    If selNames Is Nothing OrElse selNames.Length = 0 Then
                        OK = False
                    Else
                        Dim TextObj As CLMObject = Nothing
                        FormDocument.m_kernel.GetObjectFromName(selNames(0), TextObj)
                        If TextObj Is Nothing Then
                            OK = False
                        Else
                            ' OK now depends only on the object's NeedTextToolbar.
                            OK = TextObj.NeedTextToolbar
                        End If
                        If OK Then

                            ribTextNextLink.Visible = True
                            Separator5.Visible = True
                            ribTextStripEncoding.Visible = True

                            ' lastobj holds the last text object shown, so the ribbon switches to
                            ' the home tab only when a different text object is selected. Repeated
                            ' refreshes for the same object leave the user's current tab alone.
                            If Not lastobj = TextObj.objectname Then
                                lastobj = TextObj.objectname

                                ribFormApp.CurrentTabPage = accueilTab

                            End If
                        End If

                        If OK Then
                            Dim propret As String

                            ' GetTextToolbarState takes a code per property, as the writes below
                            ' show: 1 bold, 2 italic, 3 underline, 4 colour, 5 font, 6 size, 7
                            ' bullets, 8 numbering, 9 alignment. Flags come back as "1" when on.
                            TextObj.GetTextToolbarState(1, propret)
                            ' Pressed is written only when it differs from the current state, so
                            ' unchanged buttons are not reassigned.
                            If ribTextBold.Pressed <> (propret = "1") Then
                                ribTextBold.Pressed = (propret = "1")
                            End If

                            TextObj.GetTextToolbarState(2, propret)
                            If ribTextItalic.Pressed <> (propret = "1") Then
                                ribTextItalic.Pressed = (propret = "1")
                            End If

                            TextObj.GetTextToolbarState(3, propret)
                            If ribTextUnderline.Pressed <> (propret = "1") Then
                                ribTextUnderline.Pressed = (propret = "1")
                            End If

                            ' Font, size and colour are skipped while InIdle is set; the bold,
                            ' italic, underline, list and alignment states are still refreshed.
                            If Not InIdle Then
                                TextObj.GetTextToolbarState(5, propret)
                                ' The kernel's font name is converted by
                                ' RibAcceuilTab.ConvertToLogicalFontName before it is compared
                                ' with the combo text.
                                Dim fontname As String = RibAcceuilTab.ConvertToLogicalFontName(propret)
                                If ribTextFontCombo.Text <> fontname Then
                                    ribTextFontCombo.Text = fontname
                                End If

                                TextObj.GetTextToolbarState(6, propret)
                                ' If assigning the size text throws, the value received is shown
                                ' in a message box prefixed "SIZE: " and the refresh goes on.
                                Try
                                    If ribTextFontSizeCombo.Text <> propret Then
                                        ribTextFontSizeCombo.Text = propret
                                    End If
                                Catch ex As Exception
                                    MsgBox("SIZE: " & propret)
                                End Try

                                Dim p As Object
                                Dim r As Integer
                                Dim g As Integer
                                Dim b As Integer
                                ' The colour comes back as "r,g,b". For "255,128,0", the first
                                ' comma is at 4, so r = 255 and the rest is "128,0". The next
                                ' comma is at 4 again, so g = 128, and the remaining "0" gives b =
                                ' 0.
                                TextObj.GetTextToolbarState(4, propret)
                                p = InStr(propret, ",")
                                r = CInt(Mid(propret, 1, p - 1))
                                propret = Mid(propret, p + 1)
                                p = InStr(propret, ",")
                                g = CInt(Mid(propret, 1, p - 1))
                                propret = Mid(propret, p + 1)
                                b = CInt(propret)

                                Dim ObjColor As TextColor
                                Dim inc As Integer
                                Dim trouve As Object
                                trouve = False
                                ' Searches the colour list for an exact r, g, b match. Setting inc
                                ' to 1000 ends the For loop after the first match.
                                For inc = 0 To ribTextColorCombo.Items.Count - 1
                                    ObjColor = ribTextColorCombo.Items(inc)
                                    If (r = ObjColor.r) And (g = ObjColor.g) And (b = ObjColor.b) Then
                                        ribTextColorCombo.SelectedIndex = inc
                                        trouve = True
                                        inc = 1000
                                    End If
                                Next
                                ' With no match, the components are assigned to the entry fetched
                                ' from index 16 and that index is selected, so the list needs at
                                ' least 17 entries.
                                If trouve = False Then
                                    ObjColor = ribTextColorCombo.Items(16)
                                    ObjColor.r = r
                                    ObjColor.g = g
                                    ObjColor.b = b
                                    ribTextColorCombo.SelectedIndex = 16
                                End If

                                ribTextColorCombo.Refresh()

                            End If

                            TextObj.GetTextToolbarState(7, propret)
                            ' The bullet and numbering buttons are written on every pass, not only
                            ' when they change.
                            If propret = "1" Then
                                ribTextBullet.Pressed = True
                            Else
                                ribTextBullet.Pressed = False
                            End If

                            TextObj.GetTextToolbarState(8, propret)
                            If propret = "1" Then
                                ribTextNumbered.Pressed = True
                            Else
                                ribTextNumbered.Pressed = False
                            End If


                            TextObj.GetTextToolbarState(9, propret)

                            ' Values 0 to 3 press exactly one alignment button; any other value
                            ' leaves all four released.
                            ribTextAlignLeft.Pressed = (propret = "0")
                            ribTextAlignCenter.Pressed = (propret = "1")
                            ribTextAlignRight.Pressed = (propret = "2")
                            ribTextAlignJustify.Pressed = (propret = "3")

                        End If
                    End If
                End If
            End If
        End If

        ' Without a qualifying object, the link and encoding buttons are hidden and every state is
        ' cleared. lastobj is also forgotten, so the next text selection switches to the home tab
        ' again.
        If Not OK Then
            ribTextNextLink.Visible = False
            Separator5.Visible = False
            ribTextStripEncoding.Visible = False

            lastobj = Nothing

            ribTextBold.Pressed = False
            ribTextItalic.Pressed = False
            ribTextUnderline.Pressed = False
            ribTextFontCombo.Text = ""
            ribTextFontSizeCombo.Text = ""
            ribTextColorCombo.SelectedIndex = -1

            ribTextBullet.Pressed = False
            ribTextNumbered.Pressed = False

            ribTextAlignLeft.Pressed = False
            ribTextAlignCenter.Pressed = False
            ribTextAlignRight.Pressed = False
            ribTextAlignJustify.Pressed = False

        End If

        ' Enabled states follow OK on every path, including the early exits when there is no
        ' document or no selection.
        ribTextFontCombo.Enabled = OK
        ribTextFontSizeCombo.Enabled = OK
        ribTextColorCombo.Enabled = OK

        ribTextBold.Enabled = OK
        ribTextItalic.Enabled = OK
        ribTextUnderline.Enabled = OK

        ribTextBullet.Enabled = OK
        ribTextNumbered.Enabled = OK
        ribTextIndentLeft.Enabled = OK
        ribTextIndentRight.Enabled = OK

        ribTextAlignLeft.Enabled = OK
        ribTextAlignCenter.Enabled = OK
        ribTextAlignRight.Enabled = OK
        ribTextAlignJustify.Enabled = OK

        ribTextNextLink.Enabled = OK
        ribTextStripEncoding.Enabled = OK

        ' Group visibility and the context-menu reset are updated only when a document kernel
        ' exists; otherwise the groups keep their previous visibility.
        If FormDocument IsNot Nothing AndAlso FormDocument.m_kernel IsNot Nothing Then
            fontRbnGroup.Visible = OK
            RibbonGroup23.Visible = OK
            ribBulletGroup.Visible = OK
            RibbonGroup33.Visible = OK

            FormDocument.m_contextMenus.SetResetEnabled(OK)
        End If

        m_updatetoolbar = False
    End Sub

    ''' <summary>
    ''' Full refresh of ribbon commands, galleries, toolbars, context menus and side bars, driven by
    ''' document presence and selection counts.
    ''' </summary>
    Public Sub UpdateMenu()
        ' With On Error Resume Next, a statement that raises an error is skipped and the rest of
        ' the refresh still runs.
        On Error Resume Next

        ' No refresh while the form is closing, before initialisation, or before the element bar
        ' exists.
        If m_closing Then
            Exit Sub
        End If

        If m_initialise = False Then
            Exit Sub
        End If

        If m_FormBarListElements Is Nothing Then
            Exit Sub
        End If

        Dim bIsFormDocument As Boolean = (Not FormDocument Is Nothing)

        Dim ker As CLMKernel = Nothing
        Dim nsel As Integer = 0
        Dim havepage As Boolean = False
        Dim nobj As Integer = 0
        If bIsFormDocument Then
            If Not FormDocument Is Nothing Then
                If Not FormDocument.m_kernel Is Nothing Then

                    ker = FormDocument.m_kernel
                    nsel = FormDocument.m_kernel.GetNSelect
                    Dim selNames() As String = Nothing
                    FormDocument.m_kernel.GetListNameSelect(selNames)
                    ' Walks the first nsel names. havepage is set if any object comes from
                    ' LMPAGE.DLL, and nobj counts objects from LMGRP.DLL.
                    For i As Integer = 0 To nsel - 1
                        Dim obj As CLMObject = Nothing
                        FormDocument.m_kernel.GetObjectFromName(selNames(i), obj)
                        If Not (obj Is Nothing) Then
                            If obj.dllname = "LMPAGE.DLL" Then
                                havepage = True
                            ElseIf obj.dllname = "LMGRP.DLL" Then
                                nobj = nobj + 1
                            End If
                        End If
                    Next
                End If
            End If
        End If

        ApplicationCommands.Save.Enabled = bIsFormDocument
        ' Undo needs a kernel whose IsUndoEnable is not 0.
        ApplicationCommands.Undo.Enabled = (Not ker Is Nothing AndAlso ker.IsUndoEnable <> 0)
        ApplicationCommands.PageList.Enabled = bIsFormDocument


        ribFileNewPage2.Enabled = bIsFormDocument
        ribObjPage.Enabled = bIsFormDocument
        ribFileClose2.Enabled = bIsFormDocument
        ribFileSave2.Enabled = bIsFormDocument
        ribFileSaveAs2.Enabled = bIsFormDocument
        ribFilePrint2.Enabled = bIsFormDocument


        ribProjectBackupCreator.Enabled = bIsFormDocument

        ribProjectHomepageLABEL.Enabled = bIsFormDocument
        ribProjectHomepage.Enabled = bIsFormDocument
        ribProjectIndexLABEL.Enabled = bIsFormDocument
        ribProjectIndex.Enabled = bIsFormDocument
        ribProjectLeft.Enabled = bIsFormDocument
        ribProjectCenter.Enabled = bIsFormDocument
        ribProjectRight.Enabled = bIsFormDocument

        ribProjectFTP.Enabled = bIsFormDocument
        ribProjectAdminEnabled.Enabled = bIsFormDocument
        ' The admin user and password fields are enabled only when a document is open and the
        ' admin checkbox is checked.
        ribProjectAdminUserLABEL.Enabled = (bIsFormDocument And ribProjectAdminEnabled.Checked)
        ribProjectAdminUser.Enabled = (bIsFormDocument And ribProjectAdminEnabled.Checked)
        ribProjectAdminPasswordLABEL.Enabled = (bIsFormDocument And ribProjectAdminEnabled.Checked)
        ribProjectAdminPassword.Enabled = (bIsFormDocument And ribProjectAdminEnabled.Checked)

        ' Enables or disables one browser control per configured browser, bounded by how many
        ' controls browserGrp actually holds.
        For i As Integer = 0 To m_preference.GetBrowserCount - 1
            If browserGrp.Controls.Count > i Then
                Dim ctrl As Control = browserGrp.Controls(i)
                ctrl.Enabled = bIsFormDocument
            End If
        Next

        ' Adding a browser is always possible; editing and removing need at least one configured
        ' browser.
        ribWebAddBrowser.Enabled = True
        ribWebEditBrowser.Enabled = m_preference.GetBrowserCount > 0
        ribWebRemoveBrowser.Enabled = m_preference.GetBrowserCount > 0

        ribWebMinify.Enabled = bIsFormDocument
        ribWebOptimize.Enabled = bIsFormDocument
        ribWebRebuild.Enabled = bIsFormDocument
        ribWebUpload.Enabled = bIsFormDocument

        ribWebMetatags.Enabled = bIsFormDocument
        ribWebHeaders.Enabled = bIsFormDocument
        ribWebGoogleAnalytics.Enabled = bIsFormDocument

        ribWebSitemap.Enabled = bIsFormDocument

        For Each grp As Elegant.Ui.NavigationBarGroup In ribNavBarObjets.Groups
            Dim grpitems As Elegant.Ui.NavigationBarGroupItemsContainer = grp.ContentControl
            For Each subitem As Elegant.Ui.NavigationBarItem In grpitems.Items
                subitem.Enabled = bIsFormDocument
            Next
        Next

        ' Refresh needs a selection that is not made only of group objects. For example, nsel = 2
        ' with nobj = 2 disables it, while nsel = 3 with nobj = 2 enables it.
        ribSelectRefresh.Enabled = (nsel > 0 AndAlso (Not (nsel = nobj)))
        ribSelectDelete.Enabled = (nsel > 0)

        ' The link commands apply only to a single selected object that supports links.
        ' Follow-link also needs the first branch's LinkTo to end in ".PAG", compared in upper
        ' case. If the single name is empty, the three buttons keep their previous state.
        If nsel = 1 Then
            Dim selNames() As String = Nothing
            ker.GetListNameSelect(selNames)
            If Not selNames(0) = "" Then

                Dim obj As CLMObject = Nothing
                ker.GetObjectFromName(selNames(0), obj)
                If Not obj Is Nothing AndAlso obj.SupportLink Then
                    ribSelectLink.Enabled = True
                    ribHomeLink.Enabled = True

                    Dim pbr As CLMBranch = Nothing
                    obj.GetBranch(0, pbr)

                    If Not pbr Is Nothing AndAlso pbr.LinkTo.ToUpper.EndsWith(".PAG") Then
                        ribSelectFollowLink.Enabled = True
                    Else
                        ribSelectFollowLink.Enabled = False
                    End If
                Else
                    ribSelectFollowLink.Enabled = False
                    ribSelectLink.Enabled = False
                    ribHomeLink.Enabled = False
                End If
            End If
        Else
            ribSelectFollowLink.Enabled = False
            ribSelectLink.Enabled = False
            ribHomeLink.Enabled = False
        End If


        ' Copy and cut are blocked whenever any group object is selected.
        ribSelectionCopy.Enabled = ((nsel > 0) And (nobj = 0))
        ribSelectionCut.Enabled = ((nsel > 0) And (nobj = 0))
        ribSelectDelete.Enabled = (nsel > 0)

        ' Aligning, sizing, spacing and enlarging need at least two selected objects and no group,
        ' so nsel = 1 disables them all.
        ribSelectAlignTop.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectAlignMiddle.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectAlignBottom.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectAlignLeft.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectAlignCenter.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectAlignRight.Enabled = ((nsel > 1) And (nobj = 0))

        ribSelectSameWidth.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectSameHeight.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectSameSizeBoth.Enabled = ((nsel > 1) And (nobj = 0))

        ' Centering works on one or more objects but not when a group or a page is among them.
        ribSelectCenterHorz.Enabled = (nsel > 0 And nobj = 0 AndAlso havepage = False)
        ribSelectCenterVert.Enabled = (nsel > 0 And nobj = 0 AndAlso havepage = False)

        ribSelectSpaceHorz.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectSpaceVert.Enabled = ((nsel > 1) And (nobj = 0))

        ribSelectEnlargeTop.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectEnlargeBottom.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectEnlargeLeft.Enabled = ((nsel > 1) And (nobj = 0))
        ribSelectEnlargeRight.Enabled = ((nsel > 1) And (nobj = 0))

        ' Z-order changes are blocked only when the sole selection is a page; a page selected
        ' together with other objects still allows them.
        ribSelectBringToFront.Enabled = ((nsel > 0) And (nobj = 0) AndAlso Not (havepage And nsel = 1))
        ribSelectSendToBack.Enabled = ((nsel > 0) And (nobj = 0) AndAlso Not (havepage And nsel = 1))

        ribSelectAddToGroup.Enabled = ((nsel > 0) And (nobj = 0))
        ribSelectRemoveFromGroup.Enabled = ((nsel > 0) And (nobj = 0))

        ribSelectAddToParent.Enabled = ((nsel > 0) And (nobj = 0))

        GalleryElements.Enabled = bIsFormDocument

        GalleryImages.Enabled = bIsFormDocument
        GalleryVideos.Enabled = bIsFormDocument
        GallerySounds.Enabled = bIsFormDocument
        GalleryFlashs.Enabled = bIsFormDocument

        ButtonNewPage.Enabled = bIsFormDocument
        ButtonManagePage.Enabled = bIsFormDocument
        ButPageProperties.Enabled = bIsFormDocument

        ButDeviceDetection.Enabled = bIsFormDocument
        ButPassword.Enabled = bIsFormDocument

        GalleryPalette.Enabled = bIsFormDocument
        ButModifyPaletteColors.Enabled = bIsFormDocument

        ButCookiesBanner.Enabled = bIsFormDocument

        ribHomeUndo.Enabled = (Not ker Is Nothing AndAlso ker.IsUndoEnable <> 0)
        ribHomeCut.Enabled = ((nsel > 0) And (nobj = 0))
        ribHomeCopy.Enabled = ((nsel > 0) And (nobj = 0))
        ' Paste needs an open document and clipboard content reported for m_clipboardFormatID.
        Dim pasteinfo As Object = VBHelpers.GetClipboardPasteInfo(m_clipboardFormatID)
        ribHomePaste.Enabled = (bIsFormDocument And pasteinfo)
        ' Delete accepts any selection except a page on its own; unlike cut and copy, group
        ' objects do not block it.
        ribHomeDelete.Enabled = ((nsel > 0) And Not (havepage And nsel = 1))

        ribHomeSelectAll.Enabled = bIsFormDocument
        ribHomeRefresh.Enabled = bIsFormDocument
        ribHomeReload.Enabled = bIsFormDocument

        ribHomePageWeight.Enabled = bIsFormDocument
        ribHomeCustomCode.Enabled = bIsFormDocument

        ' The grid settings stay enabled even without a document.
        ribHomeGridActive.Enabled = True
        ribHomeGridVisible.Enabled = True
        ribHomeGridColor.Enabled = True
        ribHomeGridWidth.Enabled = True
        ribHomeGridHeight.Enabled = True


        ' Closing the document clears the palette selection and empties the page gallery.
        If bIsFormDocument = False Then
            GalleryPalette.SelectedItem = Nothing
            GallerySelectPage.ItemCategories.Clear()
            GallerySelectPage.Items.Clear()
        End If

        ' Each toolbar method then sets its own group's visibility and values from the same
        ' selection.
        UpdateToolbarEditText()
        UpdateToolbarContentAlignment()
        UpdateToolbarRelativeAlignment()
        UpdateToolbarMargin()
        UpdateToolbarPadding()
        UpdateToolbarDimensions()
        UpdateToolbarDocking()
        UpdateToolbarParentAlignment()
        UpdateToolbarAddToParent()

        If Me.FormDocument Is Nothing Then
        Else
            ' b_selectpage is passed to the context menus as True on every call.
            Dim b_selectpage As Boolean = True
            Dim b_selectobj As Boolean = True

            Dim listnameselect() As String = Nothing
            ker.GetListNameSelect(listnameselect)

            Dim isselectpage As Object = False
            Dim isselectobj As Object = False

            If Not listnameselect Is Nothing Then

                If UBound(listnameselect) >= 0 Then
                    ' The page counts as selected when the first selected name equals the kernel's
                    ' page object name.
                    If listnameselect(0) = ker.GetPageObjectName Then
                        isselectpage = True
                    End If
                End If

                Dim inc As Object
                Dim objtemp As CLMObject = Nothing

                ' isselectobj ends True only if every selected object exists and supports links;
                ' the first failure stops the loop with False. An empty array leaves it False.
                For inc = 0 To UBound(listnameselect)
                    ker.GetObjectFromName(listnameselect(inc), objtemp)
                    If objtemp Is Nothing Then
                        isselectobj = False
                        Exit For
                    Else
                        If objtemp.SupportLink = False Then
                            isselectobj = False
                            Exit For
                        End If
                        isselectobj = True
                    End If
                Next
            End If

            Dim listnameselect2() As String = Nothing
            ker.GetListNameSelect(listnameselect2)

            ' supports_regen turns True as soon as any selected object supports regeneration.
            Dim supports_regen As Boolean = False
            If Not listnameselect2 Is Nothing Then
                Dim objtemp2 As CLMObject = Nothing
                For inc2 As Integer = 0 To UBound(listnameselect2)
                    ker.GetObjectFromName(listnameselect2(inc2), objtemp2)
                    If Not objtemp2 Is Nothing Then
                        If objtemp2.SupportsRegenerate Then
                            supports_regen = True
                            Exit For
                        End If
                    End If
                Next
            End If

            If Not FormDocument Is Nothing AndAlso Not FormDocument.m_kernel Is Nothing Then
                FormDocument.m_contextMenus.AdjustEnabled(nobj, b_selectpage, CBool(isselectpage), CBool(isselectobj), supports_regen)
            End If

        End If

        ' The side bars re-check their own context last; the blocs bar is skipped in mobile mode.
        m_FormBarListElements.CheckControlContext()
        m_FormBarPages.CheckControlContext()

        If Not CoreCtx.IsMobile Then
            m_FormBarBlocs.CheckControlContext()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Opens the project with no extra options and hides the backstage view only if a document was
    ''' actually opened. The cursor is reset either way.
    ''' </summary>
    Public Sub OpenDocumentAfterCopyTemplate(ProjetName As String)
        OpenDocument(ProjetName, VBHelpers.OpenDocumentOption.None)
        If Me.FormDocument IsNot Nothing Then
            ribFormApp.BackstageViewVisible = False
        End If
        ribFormApp.Cursor = Cursors.Default
        Me.Refresh()
    End Sub
End Class
