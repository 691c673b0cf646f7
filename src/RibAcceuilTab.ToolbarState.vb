' Keeps the home ribbon tab in step with the current selection, and writes margin, padding and
' parent-alignment edits from the tab back to the selected objects. The UpdateToolbar* refresh
' methods read each selected object's Need* properties and toolbar states, then show, hide, press
' or enable ribbon controls. Each of them runs inside a StartUpContext.UpdateToolbar.Start()
' scope. The setters UpdateMargin, UpdatePadding and UpdateParentAlignment return early while
' UpdateToolbar.IsProcessing is true, act only when CoreCtx.IsMobile, and wrap their changes in
' one undo mark. While a setter works it raises a matching FormApp m_InEvent*Toolbar flag, and the
' refresh method for that group returns at once while the flag is set.
Imports Elegant.Ui
Imports LMWebCreatorCommon.Context
Imports Microsoft.VisualBasic.ApplicationServices


Partial Public Class RibAcceuilTab
    Inherits RibbonTabPage


    ''' <summary>
    ''' Writes one margin side to every selected object whose NeedMarginToolbar is nonzero and skips
    ''' the others. marginType picks the field: MARGIN_TYPE.TOP with value 10 sets margin_top = 10
    ''' on each eligible object. All writes and the final placement pass sit between one
    ''' UndoPropertyMarkBegin and UndoPropertyMarkEnd pair.
    ''' </summary>
    Private Sub UpdateMargin(marginType As FormApp.MARGIN_TYPE, value As Integer)
        ' Returns while StartUpContext.UpdateToolbar reports processing; the refresh methods below
        ' run inside UpdateToolbar.Start() scopes.
        If StartUpContext.UpdateToolbar.IsProcessing Then Return
        If m_context Is Nothing Then Return
        If m_context.Kernel Is Nothing Then Return
        ' Margin edits apply only in the mobile layout; otherwise the call does nothing.
        If Not CoreCtx.IsMobile Then Exit Sub
        Dim lstObjName() As String
        ' GetListNameSelect fills lstObjName through its argument. A Nothing result ends the call
        ' before any undo mark is opened.
        m_context.Kernel.Inner.GetListNameSelect(lstObjName)
        If lstObjName Is Nothing Then Return
        ' Opened once for the whole selection and closed only after the document-wide
        ' PlaceFloatingBoxs, so every object change and the layout pass lie inside the same mark.
        m_context.Kernel.Inner.UndoPropertyMarkBegin(False)
        For Each objName In lstObjName
            Dim clmobj As LMHypKernelWrp11.CLMObject
            m_context.Kernel.Inner.GetObjectFromName(objName, clmobj)

            ' Objects that do not take margins keep their values and get no undo entry.
            If clmobj.NeedMarginToolbar = 0 Then Continue For

            ' Set inside the loop, so it stays False when no selected object needs margins; it is
            ' cleared after the loop either way. While it is True, UpdateToolbarMargin returns
            ' immediately.
            StartUpContext.FormApp.m_InEventMarginToolbar = True
            ' Recorded before any margin field of this object changes.
            m_context.Kernel.Inner.PushUndoModifyObject(clmobj, True)
            Try
                ' Only the side named by marginType changes; the other three sides keep their
                ' values.
                Select Case marginType
                    Case FormApp.MARGIN_TYPE.LEFT
                        clmobj.margin_left = value
                    Case FormApp.MARGIN_TYPE.RIGHT
                        clmobj.margin_right = value
                    Case FormApp.MARGIN_TYPE.TOP
                        clmobj.margin_top = value
                    Case FormApp.MARGIN_TYPE.BOTTOM
                        clmobj.margin_bottom = value
                End Select
                ' After the new value is set, the size change is reflected by object name. For a
                ' nonzero floating flag, the object's own PlaceFloatingBoxs is then called
                ' late-bound through CObj.
                m_context.Kernel.Inner.ReflectSizeChange(clmobj.objectname)
                If Not clmobj.floating = 0 Then
                    CObj(clmobj).PlaceFloatingBoxs()
                End If
            Catch
            End Try
            ' Runs whether or not the Try block threw, because the empty Catch swallows any
            ' failure. The size change is therefore reflected even when the margin write failed.
            m_context.Kernel.Inner.ReflectSizeChange(clmobj.objectname)
        Next
        ' One document-wide placement pass after all objects have changed, still inside the undo
        ' mark.
        m_context.Kernel.Inner.PlaceFloatingBoxs()
        m_context.Kernel.Inner.UndoPropertyMarkEnd(False)
        ' Cleared after the mark closes, which lets UpdateToolbarMargin refresh the margin group
        ' again.
        StartUpContext.FormApp.m_InEventMarginToolbar = False
    End Sub

    ''' <summary>
    ''' Same flow as UpdateMargin, applied to padding. Each selected object with a nonzero
    ''' NeedPaddingToolbar gets the side chosen by paddingType set to value; PADDING_TYPE.LEFT with
    ''' 4 sets padding_left = 4. Names come from the Kernel.GetListNameSelect() function rather than
    ''' the Inner overload.
    ''' </summary>
    Private Sub UpdatePadding(paddingType As FormApp.PADDING_TYPE, value As Integer)
        If StartUpContext.UpdateToolbar.IsProcessing Then Return
        If m_context Is Nothing Then Return
        If m_context.Kernel Is Nothing Then Return
        If Not CoreCtx.IsMobile Then Exit Sub
        Dim lstObjName() As String = m_context.Kernel.GetListNameSelect()
        If lstObjName Is Nothing Then Return
        Dim clmobj As LMHypKernelWrp11.CLMObject
        m_context.Kernel.Inner.UndoPropertyMarkBegin(False)
        ' Raised before the loop, unlike the margin flag, so it is True for the whole pass even
        ' when no object needs padding. UpdateToolbarPadding returns while it is set.
        StartUpContext.FormApp.m_InEventPaddingToolbar = True
        For Each objName In lstObjName
            m_context.Kernel.Inner.GetObjectFromName(objName, clmobj)
            ' Objects without padding support are left untouched and get no undo entry.
            If clmobj.NeedPaddingToolbar = 0 Then Continue For

            m_context.Kernel.Inner.PushUndoModifyObject(clmobj, True)
            Try
                Select Case paddingType
                    Case FormApp.PADDING_TYPE.LEFT
                        clmobj.padding_left = value
                    Case FormApp.PADDING_TYPE.RIGHT
                        clmobj.padding_right = value
                    Case FormApp.PADDING_TYPE.TOP
                        clmobj.padding_top = value
                    Case FormApp.PADDING_TYPE.BOTTOM
                        clmobj.padding_bottom = value
                End Select
                m_context.Kernel.Inner.ReflectSizeChange(clmobj.objectname)
                If Not clmobj.floating = 0 Then
                    CObj(clmobj).PlaceFloatingBoxs()
                End If
            Catch
            End Try
            ' Reflected again after the Try, including when the write threw and the empty Catch
            ' swallowed the error.
            m_context.Kernel.Inner.ReflectSizeChange(clmobj.objectname)
        Next
        m_context.Kernel.Inner.PlaceFloatingBoxs()
        m_context.Kernel.Inner.UndoPropertyMarkEnd(False)
        StartUpContext.FormApp.m_InEventPaddingToolbar = False
    End Sub

    ''' <summary>
    ''' Passes position to SetContentAlignment for the parent of each selected object, inside one
    ''' undo mark. While m_InEventParentAlignmentToolbar is set, UpdateToolbarParentAlignment stays
    ''' out of the way.
    ''' </summary>
    Private Sub UpdateParentAlignment(position As Integer)
        If StartUpContext.UpdateToolbar.IsProcessing Then Return
        If m_context Is Nothing OrElse m_context.Kernel Is Nothing Then Return
        If Not CoreCtx.IsMobile Then Exit Sub
        Dim lstObjName() As String = m_context.Kernel.GetListNameSelect()
        If lstObjName Is Nothing Then Return
        StartUpContext.FormApp.m_InEventParentAlignmentToolbar = True
        Dim clmobj As LMHypKernelWrp11.CLMObject
        Dim clmparent As LMHypKernelWrp11.CLMObject
        m_context.Kernel.Inner.UndoPropertyMarkBegin(False)
        For Each objName In lstObjName
            m_context.Kernel.Inner.GetObjectFromName(objName, clmobj)
            clmparent = clmobj.GetParentObject
            ' Objects without a parent are skipped. Two selected siblings cause two calls on the
            ' same parent with the same position.
            If clmparent Is Nothing Then Continue For
            SetContentAlignment(clmparent, position)
        Next
        m_context.Kernel.Inner.UndoPropertyMarkEnd(False)
        StartUpContext.FormApp.m_InEventParentAlignmentToolbar = False
    End Sub

    ''' <summary>
    ''' Copies the text formatting of a single selected text object into the text controls and
    ''' enables them; with any other selection it clears and disables them. activeTextObject is
    ''' decided inside the first AppCtx.Call and read after it to choose between the fill-in and
    ''' reset branches.
    ''' </summary>
    Private Sub UpdateToolbarEditText()
        ' Returns while TextContext.EventTextToolbar is processing.
        If TextContext.EventTextToolbar.IsProcessing Then Return
        Using StartUpContext.UpdateToolbar.Start()
            Dim activeTextObject As Boolean = False
            LMWebCreatorCommon.Context.AppCtx.Call(
            Sub(doc)
                If m_context.Kernel.Inner Is Nothing Then Exit Sub
                ' Only a selection of exactly one object fills the controls. Zero or several
                ' selected objects leave activeTextObject False and lead to the reset branch
                ' below.
                If m_context.Kernel.Inner.GetNSelect <> 1 Then Exit Sub
                Dim txtlist() As String = LMWebCreatorCommon.Context.AppCtx.Doc.GetListNameSelect()
                If txtlist Is Nothing OrElse txtlist.Length = 0 Then
                    activeTextObject = False
                    Exit Sub
                End If
                Dim clmobj As LMHypKernelWrp11.CLMObject = LMWebCreatorCommon.Context.AppCtx.Doc.GetObjectFromName(txtlist(0))
                If clmobj Is Nothing Then
                    activeTextObject = False
                Else
                    ' A Nothing object or a False NeedTextToolbar both send the controls to the
                    ' reset branch.
                    activeTextObject = clmobj.NeedTextToolbar
                End If
                If Not activeTextObject Then Exit Sub

                ribTextNextLink.Visible = True
                Separator5.Visible = True
                ribTextStripEncoding.Visible = True
                ' The ribbon switches to this tab only when the selected object differs from the
                ' one remembered in lastobj, so repeated refreshes for the same object do not keep
                ' switching tabs.
                If lastobj <> clmobj.objectname Then
                    lastobj = clmobj.objectname
                    m_ribFormApp.CurrentTabPage = Me
                End If
                Dim sState As String = Nothing

                ' Each state comes back as a string in sState; for bold, italic and underline "1"
                ' means on. A button is assigned only when its Pressed value differs from the
                ' state.
                clmobj.GetTextToolbarState(EditToolbarCode.SET_TEXT_BOLD, sState)
                If ribTextBold.Pressed <> (sState = "1") Then ribTextBold.Pressed = sState = "1"

                clmobj.GetTextToolbarState(EditToolbarCode.SET_TEXT_ITALIC, sState)
                If ribTextItalic.Pressed <> (sState = "1") Then ribTextItalic.Pressed = sState = "1"

                clmobj.GetTextToolbarState(EditToolbarCode.SET_TEXT_UNDERLINE, sState)
                If ribTextUnderline.Pressed <> (sState = "1") Then ribTextUnderline.Pressed = sState = "1"

                ' Font face, size and colour are refreshed only while FormApp.InIdle is False.
                ' Bullets, numbering and alignment below are refreshed in either case.
                If Not StartUpContext.FormApp.InIdle Then

                    clmobj.GetTextToolbarState(EditToolbarCode.SET_TEXT_FACE, sState)
                    Dim ls As String
                    ' The face name read from the object goes through ConvertToLogicalFontName
                    ' before it is compared with the combo text.
                    ls = ConvertToLogicalFontName(sState)
                    If ribTextFontCombo.Text <> ls Then ribTextFontCombo.Text = ls

                    clmobj.GetTextToolbarState(EditToolbarCode.SET_TEXT_SIZE, sState)

                    ' If the combo rejects a size string, a message box shows that value and the
                    ' refresh carries on.
                    Try
                        If ribTextFontSizeCombo.Text <> sState Then ribTextFontSizeCombo.Text = sState
                    Catch ex As Exception
                        MsgBox("SIZE: " & sState)
                    End Try

                    ' The colour state is parsed as "r,g,b" with InStr and Mid. For "255,0,128"
                    ' the first comma is at 4, so pr gets 255; the remainder "0,128" then gives pg
                    ' = 0 and pb = 128.
                    clmobj.GetTextToolbarState(EditToolbarCode.SET_TEXT_COLOR, sState)
                    Dim l, i, bt, pr, pg, pb As Integer
                    l = InStr(sState, ",")
                    pr = Mid(sState, 1, l - 1)
                    sState = Mid(sState, l + 1)
                    l = InStr(sState, ",")
                    pg = Mid(sState, 1, l - 1)
                    sState = Mid(sState, l + 1)
                    pb = CInt(sState)
                    bt = False
                    ' Looks for a combo entry with the same r, g and b. Setting i to 1000 ends the
                    ' For loop after the first match.
                    For i = 0 To ribTextColorCombo.Items.Count - 1
                        Dim tc As TextColor = ribTextColorCombo.Items.Item(i)
                        If pr = tc.r And pg = tc.g And pb = tc.b Then
                            ribTextColorCombo.SelectedIndex = i
                            bt = True
                            i = 1000
                        End If
                    Next

                    ' With no match, entry 16 is reused for the colour: its r, g and b are
                    ' overwritten and it is selected. The combo therefore needs at least 17 items.
                    If bt = False Then
                        Dim tc As TextColor = ribTextColorCombo.Items.Item(16)
                        tc.r = pr
                        tc.g = pg
                        tc.b = pb
                        ribTextColorCombo.SelectedIndex = 16
                    End If
                    ' Repaints the combo so that a rewritten entry 16 shows its new colour.
                    ribTextColorCombo.Refresh()
                End If

                clmobj.GetTextToolbarState(EditToolbarCode.SET_TEXT_BULLET, sState)
                If sState = "1" Then
                    ribTextBullet.Pressed = True
                Else
                    ribTextBullet.Pressed = False
                End If
                clmobj.GetTextToolbarState(EditToolbarCode.SET_TEXT_NUMBERED, sState)
                If sState = "1" Then
                    ribTextNumbered.Pressed = True
                Else
                    ribTextNumbered.Pressed = False
                End If
                clmobj.GetTextToolbarState(EditToolbarCode.SET_TEXT_ALIGN, sState)
                ' Alignment codes are 0 left, 1 centre, 2 right and 3 justify. Any other value
                ' leaves all four buttons unpressed.
                ribTextAlignLeft.Pressed = sState = "0"
                ribTextAlignCenter.Pressed = sState = "1"
                ribTextAlignRight.Pressed = sState = "2"
                ribTextAlignJustify.Pressed = sState = "3"
            End Sub)

            ' Reset branch: it hides the link-related controls and clears every pressed state and
            ' combo value. It also clears lastobj, so the next text selection switches to this tab
            ' again.
            If Not activeTextObject Then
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
            ' Enabled state follows activeTextObject in both branches. This includes IndentLeft
            ' and IndentRight, which have no pressed state to fill.
            ribTextFontCombo.Enabled = activeTextObject
            ribTextFontSizeCombo.Enabled = activeTextObject
            ribTextColorCombo.Enabled = activeTextObject
            ribTextBold.Enabled = activeTextObject
            ribTextItalic.Enabled = activeTextObject
            ribTextUnderline.Enabled = activeTextObject
            ribTextBullet.Enabled = activeTextObject
            ribTextNumbered.Enabled = activeTextObject
            ribTextIndentLeft.Enabled = activeTextObject
            ribTextIndentRight.Enabled = activeTextObject
            ribTextAlignLeft.Enabled = activeTextObject
            ribTextAlignCenter.Enabled = activeTextObject
            ribTextAlignRight.Enabled = activeTextObject
            ribTextAlignJustify.Enabled = activeTextObject
            ribTextNextLink.Enabled = activeTextObject
            ribTextStripEncoding.Enabled = activeTextObject

            ' Group visibility and the document's context-menu reset option are set in a second
            ' AppCtx.Call, after the controls are filled or reset.
            LMWebCreatorCommon.Context.AppCtx.Call(
            Sub(doc)
                fontRbnGroup.Visible = activeTextObject
                RibbonGroup23.Visible = activeTextObject
                ribBulletGroup.Visible = activeTextObject
                RibbonGroup33.Visible = activeTextObject
                doc.SetContextMenuResetEnabled(activeTextObject)
            End Sub)
        End Using

    End Sub

    ''' <summary>
    ''' Shows the two dimension groups from the selection. Each selected object overwrites
    ''' activeParentAndSelf: it becomes True when NeedDimensionsPanel holds and False when it does
    ''' not, so the value after the loop is the one set for the last name in the list. With nothing
    ''' selected or no FormDocument, the default False hides both groups.
    ''' </summary>
    Private Sub UpdateToolbarDimensions()
        If StartUpContext.FormApp.m_InEventDimensionsToolbar Then Return
        Using StartUpContext.UpdateToolbar.Start()
            Dim activeParent As Boolean = True
            Dim activeParentOrSelf As Boolean = True
            Dim activeParentAndSelf As Boolean = False
            Dim selfAuto As Boolean = True
            Dim parentAuto As Boolean = True
            Dim selfMinimumSet As Boolean = True
            Dim parentMinimumSet As Boolean = True
            ' DoDoc runs the lambda only when a FormDocument exists; otherwise every flag keeps
            ' its initial value.
            DoDoc(
                Sub(doc)
                    If doc.Kernel.GetNSelect > 0 Then
                        Dim clmobj As LMHypKernelWrp11.CLMObject
                        Dim names() As String
                        doc.Kernel.GetListNameSelect(names)
                        For Each item As String In names
                            doc.Kernel.GetObjectFromName(item, clmobj)
                            If clmobj.NeedDimensionsPanel Then
                                activeParentAndSelf = True
                                If Not clmobj.SizeAXAuto Then selfAuto = False
                                If clmobj.selfappearance And Not clmobj.AppearanceBorderBackground_left = clmobj.AppearanceBorderBackground_right Or clmobj.AppearanceBorderBackground_top = clmobj.AppearanceBorderBackground_bottom Then selfMinimumSet = False
                                Dim clmparent As LMHypKernelWrp11.CLMObject = clmobj.GetParentObject
                                If clmparent IsNot Nothing Then
                                    If clmparent.NeedDimensionsPanel Then
                                        If Not clmparent.SizeAXAuto Then parentAuto = False
                                        If (clmparent.selfappearance) And Not clmparent.AppearanceBorderBackground_left = clmparent.AppearanceBorderBackground_right Or clmparent.AppearanceBorderBackground_top = clmparent.AppearanceBorderBackground_bottom Then parentMinimumSet = False
                                    Else
                                        activeParentOrSelf = False
                                    End If
                                Else
                                    activeParent = False
                                    parentMinimumSet = False
                                End If
                            Else
                                activeParent = False
                                activeParentOrSelf = False
                                activeParentAndSelf = False
                                selfMinimumSet = False
                                parentMinimumSet = False
                            End If
                        Next
                    End If
                End Sub)
            RibbonGroupDimensions.Visible = activeParentAndSelf
            RibbonGroupDimensionsAuto.Visible = activeParentAndSelf
        End Using
    End Sub

    ''' <summary>
    ''' Shows the relative-alignment group when at least one selected object needs other-object
    ''' alignment. The scan stops at the first such object, and an empty selection leaves the group
    ''' hidden.
    ''' </summary>
    Private Sub UpdateToolbarRelativeAlignment()
        If StartUpContext.FormApp.m_InEventRelativeAlignmentToolbar Then Return
        Using StartUpContext.UpdateToolbar.Start()
            Dim activeTextObject As Boolean = False
            DoDoc(
                Sub(doc)
                    If doc.Kernel.GetNSelect > 0 Then
                        Dim clmobj As LMHypKernelWrp11.CLMObject
                        Dim names() As String
                        doc.Kernel.GetListNameSelect(names)
                        For Each item As String In names
                            doc.Kernel.GetObjectFromName(item, clmobj)
                            If clmobj.NeedOtherObjectAlignmentToolbar Then 'Alignment relation options
                                activeTextObject = True
                                Exit For
                            End If
                        Next
                    End If
                End Sub)
            RibbonGroupRelativeAlignment.Visible = activeTextObject
        End Using

    End Sub

    ''' <summary>
    ''' Shows the docking group when any selected object has NeedSelfDockingToolbar set.
    ''' </summary>
    Private Sub UpdateToolbarDocking()
        If StartUpContext.FormApp.m_InEventDockingToolbar Then Return
        Using StartUpContext.UpdateToolbar.Start()
            Dim activeSelfDocking As Boolean = False
            Dim activeOtherDocking As Boolean = False
            DoDoc(
                Sub(doc)
                    If doc.Kernel.GetNSelect > 0 Then
                        Dim clmobj As LMHypKernelWrp11.CLMObject
                        Dim names() As String
                        doc.Kernel.GetListNameSelect(names)
                        For Each item As String In names
                            doc.Kernel.GetObjectFromName(item, clmobj)
                            If clmobj.NeedSelfDockingToolbar Then 'Docking options
                                activeSelfDocking = True
                            End If
                            If clmobj.NeedOtherDockingToolbar Then 'Docking relative to other object
                                activeOtherDocking = True
                            End If
                        Next
                    End If
                End Sub)
            RibbonGroupDocking.Visible = activeSelfDocking
        End Using
    End Sub

    ''' <summary>
    ''' Shows the content-alignment group when a selected object needs content alignment. The scan
    ''' stops at the first object that needs margin alignment, so the names after it are not
    ''' examined. For names A, B, C where only B needs margin alignment and only C needs content
    ''' alignment, the group stays hidden.
    ''' </summary>
    Private Sub UpdateToolbarContentAlignment()
        If StartUpContext.FormApp.m_InEventContentAlignmentToolbar Then Return
        Using StartUpContext.UpdateToolbar.Start()
            Dim activeContentAlignment As Boolean = False
            Dim activeMarginAlignment As Boolean = False
            Dim activeDimensionSelf As Boolean = False
            Dim activeDimensionParent As Boolean = False
            DoDoc(
                   Sub(doc)
                       If doc.Kernel.GetNSelect > 0 Then
                           Dim clmobj As LMHypKernelWrp11.CLMObject
                           Dim clmparent As LMHypKernelWrp11.CLMObject
                           Dim names() As String
                           doc.Kernel.GetListNameSelect(names)
                           For Each item As String In names
                               doc.Kernel.GetObjectFromName(item, clmobj)
                               If clmobj.NeedContentAlignmentToolbar Then 'Content alignment options
                                   activeContentAlignment = True
                               End If

                               If clmobj.NeedMargenAlignmentToolbar Then 'Content margin options
                                   activeMarginAlignment = True
                                   Exit For
                               End If
                           Next
                       End If
                   End Sub)
            RibbonGroupContentAlignment.Visible = activeContentAlignment
        End Using
    End Sub

    ''' <summary>
    ''' Public refresh that shows the parent-alignment group when at least one selected object has a
    ''' parent whose NeedContentAlignmentToolbar holds. Objects without a parent are passed over,
    ''' and the scan stops at the first match.
    ''' </summary>
    Public Sub UpdateToolbarParentAlignment()
        If StartUpContext.FormApp.m_InEventParentAlignmentToolbar Then Return
        Using StartUpContext.UpdateToolbar.Start()
            Dim activeParentAlignment As Boolean = False
            Dim activeParentObject As Boolean = True
            DoDoc(
                   Sub(doc)
                       If doc.Kernel.GetNSelect > 0 Then
                           Dim clmobj As LMHypKernelWrp11.CLMObject
                           Dim clmparent As LMHypKernelWrp11.CLMObject
                           Dim names() As String
                           doc.Kernel.GetListNameSelect(names)
                           For Each item As String In names
                               doc.Kernel.GetObjectFromName(item, clmobj)
                               clmparent = clmobj.GetParentObject
                               If clmparent Is Nothing Then
                                   activeParentObject = False
                               Else
                                   If clmparent.NeedContentAlignmentToolbar Then 'Alignment relation options
                                       activeParentAlignment = True
                                       Exit For
                                   End If
                               End If
                           Next
                       End If
                   End Sub)
            RibbonGroupParentAlignment.Visible = activeParentAlignment
        End Using
    End Sub

    ''' <summary>
    ''' Shows the margin group only when every selected name resolves to an object that needs
    ''' margins. The first missing object, or the first object without margin support, hides the
    ''' group and ends the scan. An empty selection also leaves it hidden.
    ''' </summary>
    Private Sub UpdateToolbarMargin()
        If StartUpContext.FormApp.m_InEventMarginToolbar Then Return
        Using StartUpContext.UpdateToolbar.Start()
            Dim activeMargin As Boolean = False
            DoDoc(
                Sub(doc)
                    If doc.Kernel.GetNSelect > 0 Then
                        Dim clmobj As LMHypKernelWrp11.CLMObject
                        Dim names() As String
                        doc.Kernel.GetListNameSelect(names)
                        For Each item As String In names
                            doc.Kernel.GetObjectFromName(item, clmobj)
                            If clmobj IsNot Nothing Then
                                If clmobj.NeedMarginToolbar Then
                                    activeMargin = True
                                Else
                                    activeMargin = False
                                    Exit For
                                End If
                            Else
                                activeMargin = False
                                Exit For
                            End If
                        Next
                    End If
                End Sub
           )
            RibbonGroupMargin.Visible = activeMargin
        End Using
    End Sub

    ''' <summary>
    ''' Same all-or-nothing rule as UpdateToolbarMargin, applied to the padding group and run
    ''' through AppCtx.Call instead of DoDoc.
    ''' </summary>
    Private Sub UpdateToolbarPadding()
        If StartUpContext.FormApp.m_InEventPaddingToolbar Then Return
        Using StartUpContext.UpdateToolbar.Start()
            Dim activePadding As Boolean = False
            LMWebCreatorCommon.Context.AppCtx.Call(
                        Sub(doc)
                            If doc.Kernel.GetNSelect > 0 Then
                                Dim clmobj As LMHypKernelWrp11.CLMObject
                                Dim names() As String
                                doc.Kernel.GetListNameSelect(names)
                                For Each item As String In names
                                    doc.Kernel.GetObjectFromName(item, clmobj)
                                    If clmobj IsNot Nothing Then
                                        If clmobj.NeedPaddingToolbar Then
                                            activePadding = True
                                        Else
                                            activePadding = False
                                            Exit For
                                        End If
                                    Else
                                        activePadding = False
                                        Exit For
                                    End If
                                Next
                            End If
                        End Sub
           )
            RibbonGroupPadding.Visible = activePadding
        End Using
    End Sub

    ''' <summary>
    ''' Bring-to-front and send-to-back need a selection, ngroup of zero, and not a lone page.
    ''' nselect = 1 with pageselected True disables them, while a page plus another object keeps
    ''' them enabled. The group and parent buttons need only nselect &gt; 0 and ngroup = 0. The call
    ''' then forwards the same arguments to ribGrpActions and refreshes the add-to-parent group.
    ''' </summary>
    Public Sub UpdateEnabled(ByVal nselect As Integer, ByVal ngroup As Integer, ByVal gotProject As Boolean, pageselected As Boolean)
        ribSelectBringToFront.Enabled = nselect > 0 And ngroup = 0 AndAlso Not (pageselected And nselect = 1)
        ribSelectSendToBack.Enabled = nselect > 0 And ngroup = 0 AndAlso Not (pageselected And nselect = 1)
        ribSelectAddToGroup.Enabled = nselect > 0 And ngroup = 0
        ribSelectRemoveFromGroup.Enabled = nselect > 0 And ngroup = 0
        ribSelectAddToParent.Enabled = nselect > 0 And ngroup = 0
        ribGrpActions.UpdateEnabled(nselect, ngroup, gotProject, pageselected)
        UpdateToolbarAddToParent()
    End Sub

    Public Sub SetHomeLinkEnabled(ByVal enabled As Boolean)
        ribHomeLink.Enabled = enabled
    End Sub

    Public Function GetTextStripEncodingLabel() As String
        Return ribTextStripEncoding.Text
    End Function

    ''' <summary>
    ''' Any nonzero NestingModeActive presses the nesting-mode button.
    ''' </summary>
    Friend Sub ApplyPreferences(preference As LMHypAppWRP11.CLMPreference)
        ribSelectionNestingModeActive.Pressed = preference.NestingModeActive <> 0
    End Sub

    ''' <summary>
    ''' Shows RibbonGroup7 only when the selection is non-empty, contains no page object, and at
    ''' least one object has HeaderFooter = 0. activeHeaderFooter stays True only when every object
    ''' has a nonzero HeaderFooter, and that case hides the group.
    ''' </summary>
    Private Sub UpdateToolbarAddToParent()
        Using StartUpContext.UpdateToolbar.Start()
            LMWebCreatorCommon.Context.AppCtx.Call(
            Sub(ctx)
                Dim activeParentOrSelf As Boolean = True
                Dim activeHeaderFooter As Boolean = True
                Dim names As String() = ctx.Kernel.GetListNameSelect()
                If names Is Nothing OrElse names.Length = 0 Then
                    activeParentOrSelf = False
                Else
                    For Each item In names
                        Dim obj = ctx.Kernel.GetObjectFromName(item)
                        ' Finding a page ends the scan with the group hidden, whatever the
                        ' header/footer test would give.
                        If obj IsNot Nothing AndAlso obj.dllname = "LMPAGE.DLL" Then
                            'Ce bouton n'est pas utilisable pour une page.
                            activeParentOrSelf = False
                            Exit For
                        End If
                        If obj.HeaderFooter = 0 Then
                            activeHeaderFooter = False
                        End If

                    Next
                End If
                ' Both flags True means every selected object has a nonzero HeaderFooter.
                If activeParentOrSelf AndAlso activeHeaderFooter Then
                    activeParentOrSelf = False
                End If
                RibbonGroup7.Visible = activeParentOrSelf
            End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Runs action against StartUpContext.FormApp.FormDocument and does nothing when there is no
    ''' document. In that case the callers' default flag values decide what is shown.
    ''' </summary>
    Private Sub DoDoc(action As Action(Of FormDocument))
        If StartUpContext.FormApp.FormDocument Is Nothing Then Exit Sub
        action.Invoke(StartUpContext.FormApp.FormDocument)
    End Sub


End Class
