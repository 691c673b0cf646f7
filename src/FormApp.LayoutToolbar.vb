' Toolbar and ribbon handlers of the main form that rebuild the docked side panels, paint and
' apply the grid colour combo box, and edit layout properties (content, parent and relative
' alignment, margins and padding) of the objects selected in the active document. The layout edits
' all follow the same path: a click or value change calls an Update routine, which exits while
' m_updatetoolbar is set, when the active document has no kernel, or outside mobile mode.
' Otherwise it reads the selection names from the kernel, records undo for each changed object,
' writes the properties, and then asks the kernel to resize and re-place floating boxes.
#Region "Imports"

Imports Crownwood.Magic.Common
Imports Crownwood.Magic.Menus
Imports Elegant.Ui
Imports LMWebCreatorKernelRes11
Imports LMWebCreatorTxtRes11
Imports LMHypKernelWrp11
Imports LMHypKernelMsgIds11
Imports LMHypAppMsgIds11
Imports LMHypAppWRP11

#End Region

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form
    Implements LMWebCreatorCommon.Forms.IFormWithLoading

#Region "Attributes"

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Rebuilds the three docking panels from scratch: the element list, the blocs panel (desktop
    ''' only) and the page list. The list element is docked to the right and the other panels are
    ''' added into its window content, so all of them share one docked window.
    ''' </summary>
    Sub ribHomeResetToolbars_Click(sender As [Object], e As EventArgs) Handles ribHomeResetToolbars.Click

        ' The object tree is emptied before its form is dropped, and the new form is created
        ' further down.
        m_FormBarListElements.UcObjectTree1.ClearAll()

        ' Close all docking windows
        While m_manager.Contents.Count > 0
            ' Removes from index 0 until the collection is empty, so every docking content goes
            ' whatever the count was.
            m_manager.Contents.RemoveAt(0)
        End While

        ' Load kernel for new list selection from new kernel loaded in case of new link
        m_FormBarListElements = New FormListElements(KernelCtx.BidonKernel)
        m_UcElement = New UCElement()
        m_UcElement.Init(KernelCtx.BidonKernel)
        ' Caption text comes from resources, and the icon is index 0 of ImageList1; the blocs and
        ' page panels both use index 1.
        m_clistelements = m_manager.Contents.Add(m_FormBarListElements, AppCtx.ResManString.GetString("RES_BARELEMENTS"), ImageList1, 0)
        m_clistelements.DisplaySize = New Size(550, 500)
        m_clistelements.CaptionBar = False
        m_clistelements.CloseButton = True
        m_clistelements.Control.BackColor = System.Drawing.SystemColors.Control
        m_clistelements.Control.ForeColor = System.Drawing.SystemColors.ControlText
        m_clistelements.CloseButton = False
        m_clistelements.HideButton = False
        m_clistelements.AutoHideSize = New Size(0, 0)
        ' The view combo of the element list is hidden in mobile mode.
        m_FormBarListElements.cboView.Visible = Not LMWebCreatorCommon.CoreCtx.IsMobile
        SetUCtrlTabElementInFormBarListElements()

        ' The blocs panel is built only outside mobile mode, so m_cblocs and m_FormBarBlocs are
        ' used below only behind the same IsMobile test.
        If Not LMWebCreatorCommon.CoreCtx.IsMobile Then

            ' Load kernel for new list blocs
            m_FormBarBlocs = New FormBlocs
            m_cblocs = m_manager.Contents.Add(m_FormBarBlocs, AppCtx.ResManString.GetString("RES_BLOCS"), ImageList1, 1)
            m_cblocs.DisplaySize = New Size(550, 500)
            m_cblocs.AutoHideSize = New Size(550, 500)
            m_cblocs.CaptionBar = False
            m_cblocs.CloseButton = True
            m_cblocs.Control.BackColor = System.Drawing.SystemColors.Control
            m_cblocs.Control.ForeColor = System.Drawing.SystemColors.ControlText
            m_cblocs.CloseButton = False
            m_cblocs.HideButton = False
        End If

        ' Load kernel for new list pages
        m_FormBarPages = New FormToolPages(KernelCtx.BidonKernel)
        m_ctpages = m_manager.Contents.Add(m_FormBarPages, AppCtx.ResManString.GetString("RES_BARPAGES"), ImageList1, 1)
        m_ctpages.DisplaySize = New Size(550, 500)
        m_ctpages.AutoHideSize = New Size(550, 500)
        m_ctpages.CaptionBar = False
        m_ctpages.CloseButton = True
        m_ctpages.Control.BackColor = System.Drawing.SystemColors.Control
        m_ctpages.Control.ForeColor = System.Drawing.SystemColors.ControlText
        m_ctpages.CloseButton = False
        m_ctpages.HideButton = False

        ' With no active document the tree gets Nothing; otherwise it follows the kernel of the
        ' active document.
        If FormDocument Is Nothing Then
            m_FormBarListElements.UcObjectTree1.SetKernel(Nothing)
        Else
            m_FormBarListElements.UcObjectTree1.SetKernel(FormDocument.Context.Kernel)
        End If
        ' Panel contents are loaded only after the panels are registered with the manager.
        m_FormBarPages.LoadPagesList()
        If Not LMWebCreatorCommon.CoreCtx.IsMobile Then
            m_FormBarBlocs.Init()
        End If

        ' Mobile mode widens the element list from 550 to 750, gives it a zero auto-hide size, and
        ' applies the SetupForMC layout.
        If LMWebCreatorCommon.CoreCtx.IsMobile Then
            m_clistelements.DisplaySize = New Size(750, 500)
            m_clistelements.AutoHideSize = New Size(0, 0)
            m_FormBarListElements.SetupForMC()
        End If

        ' Docking the element list creates the right-hand window content m_wc, and RedockAllowed
        ' False keeps the user from moving it elsewhere.
        m_wc = m_manager.AddContentWithState(m_clistelements, Crownwood.Magic.Docking.State.DockRight)
        m_wc.RedockAllowed = False
        ' The page list, and outside mobile mode the blocs panel, join the same window content
        ' rather than opening windows of their own.
        m_manager.AddContentToWindowContent(m_ctpages, m_wc)
        If Not LMWebCreatorCommon.CoreCtx.IsMobile Then
            m_manager.AddContentToWindowContent(m_cblocs, m_wc)
        End If
        m_manager.ShowAllContents()

        'FIX bug initialise taille SplitterDistance
        If LMWebCreatorCommon.CoreCtx.IsMobile Then
            ' The splitter position is set after ShowAllContents, once the element list is on
            ' screen.
            m_FormBarListElements.SplitContainer1.SplitterDistance = 400
        End If
    End Sub

    ''' <summary>
    ''' Owner-draws each entry of the grid colour combo as a swatch built from the three fields of
    ''' its TextColor item, passed to Color.FromArgb.
    ''' </summary>
    Private Sub ribHomeGridColor_DrawItem(sender As System.Object, e As Elegant.Ui.DrawComboBoxItemEventArgs) Handles ribHomeGridColor.DrawItem
        Try
            ' Draw item or selected item
            Dim g As Graphics = e.Graphics


            ' The selected and normal backgrounds are painted first, so the swatch is drawn on top
            ' of them.
            If e.IsSelected = True Then
                ' Paint normal background with alternative gradient color in selected state.
                e.PaintSelectedBackground()
            Else
                ' Paint normal background with alternative gradient color in unselected state.
                e.PaintNormalBackground()
            End If

            ' Assumes every item in the combo is a TextColor; any other type makes the cast throw,
            ' and the catch shows the message in a box.
            Dim co As TextColor = CType(ribHomeGridColor.Items.Item(e.ItemIndex), TextColor)

            ' Draw color item
            Dim colorBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(co.r, Integer), CType(co.g, Integer), CType(co.b, Integer)))

            ' The black 30x13 rectangle at offset 1,1 and the 28x11 colour rectangle at offset 2,2
            ' leave a one-pixel black frame around the colour.
            g.FillRectangle(System.Drawing.Brushes.Black, e.Bounds.X + 1, e.Bounds.Y + 1, 30, 13)
            g.FillRectangle(colorBrush, e.Bounds.X + 2, e.Bounds.Y + 2, 28, 11)
            ' The colour brush is created for each item, so it is disposed once drawn.
            colorBrush.Dispose()
        Catch ex As Exception
            ' Any drawing error is reported in a message box rather than passed on to the control.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the closed face of the combo: a background, then a swatch of the selected colour, or
    ''' grey when the control is disabled.
    ''' </summary>
    Private Sub ribHomeGridColor_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles ribHomeGridColor.Paint
        Try

            ' Paint color sample or font preview.
            Dim r As New Rectangle(1 + ribHomeGridColor.Padding.Left, 1, ribHomeGridColor.Width - 15 - ribHomeGridColor.Padding.Left, ribHomeGridColor.Height - 2)
            ' The area starts one pixel in, after the left padding, and leaves 15 pixels on the
            ' right. At a height of 22 it is 20 tall, which makes the swatch 12 tall and its
            ' outline 13.
            Dim g As Graphics = e.Graphics
            If ribHomeGridColor.Enabled Then
                g.FillRectangle(System.Drawing.Brushes.AliceBlue, r)
            Else
                ' A disabled combo gets a fixed light-blue fill instead of AliceBlue.
                Using backBrush As New SolidBrush(System.Drawing.Color.FromArgb(255, 229, 239, 250))
                    g.FillRectangle(backBrush, r)
                End Using
            End If


            Dim co As TextColor = CType(ribHomeGridColor.SelectedItem, TextColor)
            ' With no selection only the background is painted.
            If co Is Nothing Then
                Return
            End If

            Dim normalBrush As System.Drawing.SolidBrush
            If ribHomeGridColor.Enabled Then
                normalBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(CType(co.r, Integer), CType(co.g, Integer), CType(co.b, Integer)))
            Else
                ' The shared stock Gray brush is used when the combo is disabled, which is why the
                ' dispose below skips it.
                normalBrush = CType(System.Drawing.Brushes.Gray, System.Drawing.SolidBrush)
            End If
            g.FillRectangle(normalBrush, r.X + 4, r.Y + 4, 15, r.Height - 8)
            g.DrawRectangle(System.Drawing.Pens.Black, r.X + 3, r.Y + 3, 16, r.Height - 7)
            ' Only the brush built here from the colour is disposed; the stock brush is owned by
            ' the system.
            If normalBrush IsNot System.Drawing.Brushes.Gray Then normalBrush.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Saves the chosen grid colour to preferences and pushes it to the kernel of every open
    ''' document window, then repaints each play panel.
    ''' </summary>
    Private Sub ribHomeGridColor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ribHomeGridColor.SelectedIndexChanged

        ' Selection changes made while the toolbar is being synchronised do not write preferences.
        If m_updatetoolbar Then
            Return
        End If

        ' An index of -1 means no item is selected. The text colour combo below sets that state on
        ' purpose while its list is open.
        If ribHomeGridColor.SelectedIndex = -1 Then Exit Sub
        Dim c As TextColor = CType(ribHomeGridColor.SelectedItem, TextColor)
        m_preference.GridColorR = c.r
        m_preference.GridColorG = c.g
        m_preference.GridColorB = c.b
        m_preference.Save()
        Dim i As Integer
        ' Only MDI children that are FormDocument instances are updated; other child windows are
        ' skipped.
        For i = 0 To MdiChildren.Length - 1
            If TypeOf MdiChildren(i) Is FormDocument Then
                With CType(MdiChildren(i), FormDocument)
                    m_preference.SetKenelPreference(.m_kernel)
                    .panelPlay.Refresh()
                End With
            End If
        Next
    End Sub


    ''' <summary>
    ''' Sends text toolbar event 19 to the first selected object only. Nothing happens when there is
    ''' no document, no selection, or the name does not resolve to an object.
    ''' </summary>
    Sub ribTextStripEncoding_Click(sender As [Object], e As EventArgs) Handles ribTextStripEncoding.Click
        If Me.FormDocument Is Nothing Then Return
        Dim params() As String
        Dim obj As CLMObject
        Me.FormDocument.Context.Kernel.GetListNameSelect(params)
        If params Is Nothing OrElse params.Length = 0 Then Return

        Me.FormDocument.Context.Kernel.GetObjectFromName(params(0), obj)
        If obj Is Nothing Then Return
        obj.RaiseTextToolbarEvent(19, 0)
    End Sub

    Private Sub ribProjectBackupCreator_Click(sender As Object, e As EventArgs) Handles ribProjectBackupCreator.Click
        MsgBox("TODO: Importer le dialogue de WC5 et terminer de coder la fonctionnalité")
    End Sub

    ''' <summary>
    ''' Each of these handlers re-evaluates the open-project button whenever the selection or the
    ''' visible tab in the open panel changes.
    ''' </summary>
    Private Sub ListViewRecent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewRecent.SelectedIndexChanged
        CheckOpenProjectButtonState()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        CheckOpenProjectButtonState()
    End Sub

    Private Sub ribTabControlOpen_SelectedTabPageChanged(sender As Object, e As TabPageChangedEventArgs) Handles ribTabControlOpen.SelectedTabPageChanged
        CheckOpenProjectButtonState()
    End Sub

    Private Sub ribButRefresh_Click(sender As Object, e As EventArgs) Handles ribButRefresh.Click
        UcExplorerBrowser1.RefreshCurrentNode()
    End Sub

#End Region

#Region "Toolbar docking"

    ''' <summary>
    ''' Stores the current selection and clears it while the list is open, so that choosing any
    ''' item, including the one already selected, moves the index away from -1.
    ''' </summary>
    Private Sub ribTextColorCombo_DropDown(sender As Object, e As EventArgs) Handles ribTextColorCombo.DropDown
        m_oldTextColorSel = ribTextColorCombo.SelectedIndex
        ribTextColorCombo.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' If the list closes with no item chosen, the selection stored on drop-down is put back.
    ''' </summary>
    Private Sub ribTextColorCombo_DropDownClosed(sender As Object, e As EventArgs) Handles ribTextColorCombo.DropDownClosed
        If ribTextColorCombo.SelectedIndex = -1 Then
            ribTextColorCombo.SelectedIndex = m_oldTextColorSel
        End If
    End Sub


#End Region
#Region "Content alignment"
    ''' <summary>
    ''' Sets child alignment on a container: it climbs from obj to the first ancestor that can be a
    ''' parent, stores position as IsChildsAlign, and sets every child's float accordingly.
    ''' Positions 0, 1 and 2 give LEFT, and 3 gives RIGHT. The centre button (2) therefore also
    ''' floats children left, and only IsChildsAlign tells it apart.
    ''' </summary>
    Private Sub SetContentAlignment(ByRef obj As CLMObject, position As Integer)
        If m_updatetoolbar Then
            Return
        End If

        If FormDocument.Context.Kernel Is Nothing Then
            Return
        End If
        ' Outside mobile mode nothing is changed.
        If LMWebCreatorCommon.CoreCtx.IsMobile = False Then
            Return
        Else

            ' On désale l'élément parent
            Do While obj.IsCanBeParent = False

                ' Because obj is ByRef, the caller's variable also ends up pointing at the parent
                ' reached here.
                obj = obj.GetParentObject()

            Loop

            ' The flag stays raised while the kernel objects are being changed and is lowered at
            ' the end of the routine.
            m_InEventContentAlignmentToolbar = True
            Dim i As Integer
            ' The container is recorded for undo before IsChildsAlign changes, and each child is
            ' recorded before its float changes.
            FormDocument.Context.Kernel.PushUndoModifyObject(obj, True)
            Dim childnames() As String
            obj.GetChildsName(childnames)
            Dim childname As CLMObject = Nothing
            Dim floatValue As RibAcceuilTab.FLOAT
            Select Case position
                Case 0
                    floatValue = RibAcceuilTab.FLOAT.LEFT
                Case 1
                    floatValue = RibAcceuilTab.FLOAT.LEFT
                Case 2
                    floatValue = RibAcceuilTab.FLOAT.LEFT
                Case 3
                    floatValue = RibAcceuilTab.FLOAT.RIGHT
            End Select
            obj.IsChildsAlign = position
            ' Child names that do not resolve to an object are skipped.
            For i = 0 To UBound(childnames)
                FormDocument.Context.Kernel.GetObjectFromName(childnames(i), childname)
                If childname IsNot Nothing Then
                    FormDocument.Context.Kernel.PushUndoModifyObject(childname, True)
                    childname.floating = floatValue
                End If
            Next
            ' The container is resized first, and only then are floating boxes re-placed for the
            ' whole kernel.
            FormDocument.Context.Kernel.ReflectSizeChange(obj.objectname)
            FormDocument.Context.Kernel.PlaceFloatingBoxs()
            m_InEventContentAlignmentToolbar = False
        End If
    End Sub

    ''' <summary>
    ''' Applies content alignment to each selected object that asks for the content alignment
    ''' toolbar (NeedContentAlignmentToolbar = 1). All of the calls are enclosed in one undo
    ''' property mark.
    ''' </summary>
    Private Sub UpdateContentAlignment(position As Integer)
        If m_updatetoolbar Then
            Exit Sub
        End If

        If FormDocument.Context.Kernel Is Nothing Then
            Exit Sub
        End If
        If Not LMWebCreatorCommon.CoreCtx.IsMobile Then

            Exit Sub
        End If
        Dim objectnames() As String
        FormDocument.Context.Kernel.GetListNameSelect(objectnames)
        If objectnames Is Nothing Then
            Exit Sub
        End If
        Dim obj As CLMObject = Nothing

        ' Begin and End bracket every PushUndoModifyObject made by SetContentAlignment for this
        ' batch.
        FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)
        For Each objname As String In objectnames
            FormDocument.Context.Kernel.GetObjectFromName(objname, obj)
            If obj IsNot Nothing AndAlso obj.NeedContentAlignmentToolbar = 1 Then
                SetContentAlignment(obj, position)
            End If

        Next

        FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
    End Sub

    ''' <summary>
    ''' Applies the same alignment to the parent of each selected object rather than to the object
    ''' itself. When two selected objects share a parent, that parent is processed twice with the
    ''' same value.
    ''' </summary>
    Private Sub UpdateParentAlignment(position As Integer)
        If m_updatetoolbar Then
            Exit Sub
        End If

        If FormDocument.Context.Kernel Is Nothing Then
            Exit Sub
        End If
        If Not LMWebCreatorCommon.CoreCtx.IsMobile Then
            Exit Sub
        End If
        m_InEventParentAlignmentToolbar = True
        Dim parent As CLMObject
        Dim objectnames() As String
        FormDocument.Context.Kernel.GetListNameSelect(objectnames)
        If objectnames Is Nothing Then
            Exit Sub
        End If
        Dim obj As CLMObject = Nothing

        FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)
        For Each objname As String In objectnames
            FormDocument.Context.Kernel.GetObjectFromName(objname, obj)
            parent = CType(obj.GetParentObject(), CLMObject)
            If parent IsNot Nothing Then
                SetContentAlignment(parent, position)
            End If

        Next

        FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
        m_InEventParentAlignmentToolbar = False
    End Sub

#End Region

#Region "Relative alignment"
    ''' <summary>
    ''' Changes float, dock or line-break settings of the selected objects. It does so only if every
    ''' one of them allows relative alignment; a single object with NeedRelativeAlignmentToolbar = 0
    ''' cancels the whole batch before anything is changed.
    ''' </summary>
    Private Sub UpdateRelativeAlignment(position As Integer)
        If m_updatetoolbar Then
            Exit Sub
        End If

        If FormDocument.Context.Kernel Is Nothing Then
            Exit Sub
        End If
        If Not LMWebCreatorCommon.CoreCtx.IsMobile Then
            Exit Sub
        Else
            Dim objectnames() As String
            FormDocument.Context.Kernel.GetListNameSelect(objectnames)
            If objectnames Is Nothing Then
                Exit Sub
            End If
            Dim OK As Boolean = True
            Dim menu As CLMObject = Nothing
            ' The first pass only checks the selection, and the second pass below makes the
            ' changes.
            For Each objname As String In objectnames
                FormDocument.Context.Kernel.GetObjectFromName(objname, menu)

                ' On vérifie si dans la sélection il y a des éléments
                ' pour lesquels les objets d'alignements sont autorisés
                If menu.NeedRelativeAlignmentToolbar = 0 Then
                    OK = False
                    Exit For
                End If


            Next
            If OK = True Then
                m_InEventRelativeAlignmentToolbar = True
                m_InEventDockingToolbar = True
                ' On set la CLMPropertyUndo
                FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)
                For Each objname As String In objectnames
                    FormDocument.Context.Kernel.GetObjectFromName(objname, menu)
                    FormDocument.Context.Kernel.PushUndoModifyObject(menu, True)
                    ' The current float, dock and clear values are the defaults, so each button
                    ' changes one setting and leaves the others as they were.
                    Dim floatValue As RibAcceuilTab.FLOAT = CType(menu.floating, RibAcceuilTab.FLOAT)
                    Dim dock As Integer = menu.DockInParent
                    Dim clear As Integer = menu.clear

                    ' Button mapping: 0 undocks, 1 floats left, 2 floats right, 3 docks as 1, 4
                    ' docks as 2, and 5 sets clear to 3 or 0 according to whether the line-break
                    ' button is pressed.
                    Select Case position
                        Case 0
                            dock = 0
                        Case 1
                            floatValue = RibAcceuilTab.FLOAT.LEFT
                        Case 2
                            floatValue = RibAcceuilTab.FLOAT.RIGHT
                        Case 3
                            dock = 1
                        Case 4
                            dock = 2
                        Case 5
                            If ribRelativeAlignmentLineBreak.Pressed Then
                                clear = 3
                            Else
                                clear = 0

                            End If
                    End Select
                    ' Floating left or right resets the parent's child alignment to 0, so the
                    ' parent's content alignment no longer applies.
                    If position = 1 Or position = 2 Then
                        CType(menu.GetParentObject(), CLMObject).IsChildsAlign = 0
                    End If
                    ' Docking forces LEFT float, full width and zero margins. For example,
                    ' pressing right on an object already docked as 1 sets RIGHT, but dock stays
                    ' 1, so the float is turned back to LEFT.
                    If Not dock = 0 Then
                        floatValue = RibAcceuilTab.FLOAT.LEFT
                        menu.IsFullWidth = -1 'True
                        menu.margin = 0
                        menu.margin_bottom = 0
                        menu.margin_left = 0
                        menu.margin_right = 0
                        menu.margin_top = 0
                        Dim childsname() As String
                        ' Every child of the parent that already has the same dock value is
                        ' undocked, so each dock value is held by one child at most. This loop
                        ' also sees the object itself, whose dock value is rewritten just after.
                        CType(menu.GetParentObject(), CLMObject).GetChildsName(childsname)
                        Dim childname As CLMObject
                        For i As Integer = 0 To UBound(childsname)
                            FormDocument.Context.Kernel.GetObjectFromName(childsname(i), childname)
                            If (childname IsNot Nothing) AndAlso (childname.DockInParent = dock) Then
                                FormDocument.Context.Kernel.PushUndoModifyObject(childname, True)
                                childname.DockInParent = 0
                            End If
                        Next i
                    End If
                    ' The new values are written after the sibling loop, so the object ends up
                    ' with the requested dock value.
                    menu.floating = floatValue
                    menu.DockInParent = dock
                    menu.clear = clear
                    FormDocument.Context.Kernel.ReflectSizeChange(menu.objectname)
                Next
                ' Floating boxes are re-placed once for the whole batch, after each object has
                ' been resized.
                FormDocument.Context.Kernel.PlaceFloatingBoxs()
                FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
                m_InEventRelativeAlignmentToolbar = False
                m_InEventDockingToolbar = False
            End If
        End If
    End Sub


#End Region

#Region "Margin"


    ''' <summary>
    ''' Writes one margin side, picked by marginType, on each selected object that accepts the
    ''' margin toolbar. Objects with NeedMarginToolbar = 0 are skipped without an undo record.
    ''' </summary>
    Private Sub UpdateMargin(marginType As MARGIN_TYPE, value As Integer)
        If m_updatetoolbar Then
            Exit Sub
        End If

        If FormDocument.Context.Kernel Is Nothing Then
            Exit Sub
        End If
        If Not LMWebCreatorCommon.CoreCtx.IsMobile Then
            Exit Sub
        End If
        Dim objlist() As String
        Dim obj As CLMObject = Nothing

        FormDocument.Context.Kernel.GetListNameSelect(objlist)
        If objlist Is Nothing Then
            Exit Sub
        End If
        FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)
        For Each objname As String In objlist
            FormDocument.Context.Kernel.GetObjectFromName(objname, obj)
            If obj.NeedMarginToolbar = 0 Then
                Continue For
            End If
            ' The flag is raised only when at least one object is edited, and lowered after the
            ' loop.
            m_InEventMarginToolbar = True
            FormDocument.Context.Kernel.PushUndoModifyObject(obj, True)
            ' Any exception from setting the margin or placing boxes is swallowed, so one failing
            ' object does not stop the rest of the selection.
            Try
                Select Case marginType
                    Case MARGIN_TYPE.LEFT
                        obj.margin_left = value
                    Case MARGIN_TYPE.RIGHT
                        obj.margin_right = value
                    Case MARGIN_TYPE.TOP
                        obj.margin_top = value
                    Case MARGIN_TYPE.BOTTOM
                        obj.margin_bottom = value
                End Select
                FormDocument.Context.Kernel.ReflectSizeChange(obj.objectname)
                ' Floating objects re-place their own floating boxes through a late-bound call on
                ' the object.
                If Not obj.floating = 0 Then
                    CObj(obj).PlaceFloatingBoxs()
                End If
            Catch
            End Try

            ' The object is resized again outside the Try, so this still happens when the block
            ' above threw.
            FormDocument.Context.Kernel.ReflectSizeChange(obj.objectname)

        Next
        FormDocument.Context.Kernel.PlaceFloatingBoxs()
        FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
        m_InEventMarginToolbar = False
    End Sub

    ''' <summary>
    ''' Same flow as UpdateMargin, but for the padding side chosen by paddingType and for objects
    ''' with NeedPaddingToolbar other than 0. Here the flag is raised before the loop, even if no
    ''' object qualifies.
    ''' </summary>
    Private Sub UpdatePadding(paddingType As PADDING_TYPE, value As Integer)
        If m_updatetoolbar Then
            Exit Sub
        End If

        If FormDocument.Context.Kernel Is Nothing Then
            Exit Sub
        End If
        If Not LMWebCreatorCommon.CoreCtx.IsMobile Then
            Exit Sub
        End If
        Dim objlist() As String
        Dim obj As CLMObject = Nothing

        FormDocument.Context.Kernel.GetListNameSelect(objlist)
        If objlist Is Nothing Then
            Exit Sub
        End If
        FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)
        m_InEventPaddingToolbar = True
        For Each objname As String In objlist

            FormDocument.Context.Kernel.GetObjectFromName(objname, obj)
            If obj.NeedPaddingToolbar = 0 Then
                Continue For
            End If
            FormDocument.Context.Kernel.PushUndoModifyObject(obj, True)

            ' L'instruction Select Case suivante provoque une erreur / bidding, il faut alors
            ' envelopper la ligne dans un try - catch
            Try
                Select Case paddingType
                    Case PADDING_TYPE.LEFT
                        obj.padding_left = value
                    Case PADDING_TYPE.RIGHT
                        obj.padding_right = value
                    Case PADDING_TYPE.TOP
                        obj.padding_top = value
                    Case PADDING_TYPE.BOTTOM
                        obj.padding_bottom = value
                End Select
                FormDocument.Context.Kernel.ReflectSizeChange(obj.objectname)
                If Not obj.floating = 0 Then
                    CObj(obj).PlaceFloatingBoxs()
                End If
            Catch
            End Try
            ' This resize also runs when the Try block failed, so the layout reflects whatever
            ' value was actually applied.
            FormDocument.Context.Kernel.ReflectSizeChange(obj.objectname)
        Next
        FormDocument.Context.Kernel.PlaceFloatingBoxs()
        FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
        m_InEventPaddingToolbar = False
    End Sub


    ''' <summary>
    ''' Content alignment buttons: Left 1, Center 2, Right 3, None 0, matching the position values
    ''' of SetContentAlignment.
    ''' </summary>
    Private Sub ribContentAlignmentLeft_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribContentAlignmentLeft.Click
        UpdateContentAlignment(1)
    End Sub

    Private Sub ribContentAlignmentCenter_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribContentAlignmentCenter.Click
        UpdateContentAlignment(2)
    End Sub

    Private Sub ribContentAlignmentRight_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribContentAlignmentRight.Click
        UpdateContentAlignment(3)
    End Sub

    Private Sub ribContentAlignmentNone_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribContentAlignmentNone.Click
        UpdateContentAlignment(0)
    End Sub

    ''' <summary>
    ''' Relative alignment buttons pass 0 to 5, matching the Select Case in UpdateRelativeAlignment.
    ''' </summary>
    Private Sub ribRelativeAlignmentNone_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribRelativeAlignmentNone.Click
        UpdateRelativeAlignment(0)
    End Sub

    Private Sub ribRelativeAlignmentLeft_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribRelativeAlignmentLeft.Click
        UpdateRelativeAlignment(1)
    End Sub
    Private Sub ribRelativeAlignmentRight_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribRelativeAlignmentRight.Click
        UpdateRelativeAlignment(2)
    End Sub
    Private Sub ribRelativeAlignmentTop_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribRelativeAlignmentTop.Click
        UpdateRelativeAlignment(3)
    End Sub
    Private Sub ribRelativeAlignmentBottom_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribRelativeAlignmentBottom.Click
        UpdateRelativeAlignment(4)
    End Sub
    Private Sub ribRelativeAlignmentLineBreak_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribRelativeAlignmentLineBreak.Click
        UpdateRelativeAlignment(5)
    End Sub

    Private Sub ribMarginLeft_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribMarginLeft.ValueChanged
        ' The sender is cast to the ribbon NumericUpDown, so these handlers work only when
        ' attached to that control type.
        Dim num As Elegant.Ui.NumericUpDown = CType(sender, Elegant.Ui.NumericUpDown)
        ' Convert.ToInt32 rounds the decimal value to the nearest integer, with halves going to
        ' the even number, before it becomes the margin.
        UpdateMargin(MARGIN_TYPE.LEFT, Convert.ToInt32(num.Value))
    End Sub

    Private Sub ribMarginRight_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribMarginRight.ValueChanged
        Dim num As Elegant.Ui.NumericUpDown = CType(sender, Elegant.Ui.NumericUpDown)
        UpdateMargin(MARGIN_TYPE.RIGHT, Convert.ToInt32(num.Value))
    End Sub

    Private Sub ribMarginTop_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribMarginTop.ValueChanged
        Dim num As Elegant.Ui.NumericUpDown = CType(sender, Elegant.Ui.NumericUpDown)
        UpdateMargin(MARGIN_TYPE.TOP, Convert.ToInt32(num.Value))
    End Sub

    Private Sub ribMarginBottom_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribMarginBottom.ValueChanged
        Dim num As Elegant.Ui.NumericUpDown = CType(sender, Elegant.Ui.NumericUpDown)
        UpdateMargin(MARGIN_TYPE.BOTTOM, Convert.ToInt32(num.Value))
    End Sub

    ''' <summary>
    ''' Padding spinners follow the same pattern as the margin spinners: each one fixes the side and
    ''' passes the rounded value.
    ''' </summary>
    Private Sub ribPaddingLeft_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribPaddingLeft.ValueChanged
        Dim num As Elegant.Ui.NumericUpDown = CType(sender, Elegant.Ui.NumericUpDown)
        UpdatePadding(PADDING_TYPE.LEFT, Convert.ToInt32(num.Value))
    End Sub

    Private Sub ribPaddingRight_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribPaddingRight.ValueChanged
        Dim num As Elegant.Ui.NumericUpDown = CType(sender, Elegant.Ui.NumericUpDown)
        UpdatePadding(PADDING_TYPE.RIGHT, Convert.ToInt32(num.Value))
    End Sub

    Private Sub ribPaddingTop_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribPaddingTop.ValueChanged
        Dim num As Elegant.Ui.NumericUpDown = CType(sender, Elegant.Ui.NumericUpDown)
        UpdatePadding(PADDING_TYPE.TOP, Convert.ToInt32(num.Value))
    End Sub

    Private Sub ribPaddingBottom_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ribPaddingBottom.ValueChanged
        Dim num As Elegant.Ui.NumericUpDown = CType(sender, Elegant.Ui.NumericUpDown)
        UpdatePadding(PADDING_TYPE.BOTTOM, Convert.ToInt32(num.Value))
    End Sub
    ''' <summary>
    ''' Parent alignment buttons use the same 0 to 3 values as content alignment, but are applied to
    ''' the parents of the selected objects.
    ''' </summary>
    Private Sub ribParentAlignmentNone_Click(sender As Object, e As EventArgs) Handles ribParentAlignmentNone.Click
        UpdateParentAlignment(0)
    End Sub

    Private Sub ribParentAlignmentLeft_Click(sender As Object, e As EventArgs) Handles ribParentAlignmentLeft.Click
        UpdateParentAlignment(1)
    End Sub

    Private Sub ribParentAlignmentCenter_Click(sender As Object, e As EventArgs) Handles ribParentAlignmentCenter.Click
        UpdateParentAlignment(2)
    End Sub

    Private Sub ribParentAlignmentRight_Click(sender As Object, e As EventArgs) Handles ribParentAlignmentRight.Click
        UpdateParentAlignment(3)
    End Sub
#End Region

End Class
