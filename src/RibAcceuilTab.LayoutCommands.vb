' Turns ribbon clicks and value changes into edits on the objects selected in the current
' document. Text commands reach the selected object through RaiseTextToolbarEvent, as a state type
' plus a string value. Layout commands go to the UpdateContentAlignment, UpdateRelativeAlignment,
' UpdateMargin, UpdatePadding and UpdateParentAlignment helpers. Dimension commands loop over the
' selection inside an undo mark and then re-place floating boxes. Most handlers return early while
' StartUpContext.UpdateToolbar.IsProcessing is set, and the dimension and relative-alignment edits
' raise FormApp flags while they run. The color combo's drop-down handlers share m_oldTextColorSel
' with its Paint handler.
Imports LMWebCreatorKernelRes11
Imports System.Windows.Forms
Imports LMWebCreatorCommon
Imports Microsoft.Win32
Imports System.Drawing
Imports LMWebCreatorCefRes11
Imports LMWebCreatorTxtRes11
Imports LMWebCreatorPageRes11
Imports LMWebCreatorMenuRes11

Partial Public Class RibAcceuilTab : Inherits Elegant.Ui.RibbonTabPage

    Private Sub ribTextIndentLeft_Click(sender As Object, e As EventArgs) Handles ribTextIndentLeft.Click
        ' The indent state gets "0" from this button and "1" from the right-indent button, and the
        ' selected object interprets the value.
        Context.AppCtx.Doc.GetSelectedObject().RaiseTextToolbarEvent(LMHypObjTextWrp11.TEXT_STATE_TYPE.LM_TEXT_STATE_INDENT, "0")
    End Sub

    Private Sub ribTextIndentRight_Click(sender As Object, e As EventArgs) Handles ribTextIndentRight.Click
        Context.AppCtx.Doc.GetSelectedObject().RaiseTextToolbarEvent(LMHypObjTextWrp11.TEXT_STATE_TYPE.LM_TEXT_STATE_INDENT, "1")
    End Sub

    Private Sub ribTextNextLink_Click(sender As Object, e As EventArgs) Handles ribTextNextLink.Click
        ' DoDoc gets a lambda that receives the document form and runs that form's own next-link
        ' handler with null sender and arguments, so the ribbon reuses the form's command code.
        DoDoc(Sub(fDoc) fDoc.CmdNextLink_Click(Nothing, Nothing))
    End Sub

    ''' <summary>
    ''' Owner-draws one entry of the color list: a bordered swatch in the item's color, then the
    ''' color name. Any exception, such as a non-TextColor item or a component outside 0 to 255, is
    ''' shown in a message box instead of propagating.
    ''' </summary>
    Private Sub ribTextColorCombo_DrawItem(sender As Object, e As Elegant.Ui.DrawComboBoxItemEventArgs)
        Try
            Dim g As Graphics = e.Graphics

            If e.IsSelected Then
                e.PaintSelectedBackground()
            Else
                e.PaintNormalBackground()
            End If

            Dim oColor As TextColor = DirectCast(ribTextColorCombo.Items(e.ItemIndex), TextColor)

            ' Fix truncates each component toward zero before CInt, so 127.9 becomes 127.
            Dim brush As Brush = New SolidBrush(Color.FromArgb(CInt(Fix(oColor.r)), CInt(Fix(oColor.g)), CInt(Fix(oColor.b))))
            ' The black 22x13 rectangle at +1 is overdrawn by the 20x11 color rectangle at +2,
            ' which leaves a one-pixel black frame; with Bounds at (0,0) the frame covers 1..22
            ' and the fill 2..21.
            g.FillRectangle(Brushes.Black, e.Bounds.X + 1, e.Bounds.Y + 1, 22, 13)
            g.FillRectangle(brush, e.Bounds.X + 2, e.Bounds.Y + 2, 20, 11)
            ' The created brush is disposed before the variable is reused for a system brush,
            ' which must not be disposed.
            brush.Dispose()
            brush = SystemBrushes.WindowText
            ' The text starts at X+25, two pixels right of the swatch frame, which ends at X+23.
            g.DrawString(oColor.colorName, ribTextColorCombo.Font, brush, e.Bounds.X + 25, e.Bounds.Y + 1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the closed combo face: the background, a swatch of the current color, then its name.
    ''' It falls back to the index remembered at drop-down time when nothing is selected.
    ''' </summary>
    Private Sub ribTextColorCombo_Paint(sender As Object, e As PaintEventArgs)
        Try
            ' The area leaves the right-most 15 pixels unpainted; a 120x22 combo gives r =
            ' (1,1,105,20).
            Dim r As New Rectangle(1, 1, ribTextColorCombo.Width - 15, ribTextColorCombo.Height - 2)
            Dim g As Graphics = e.Graphics

            If ribTextColorCombo.Enabled Then
                g.FillRectangle(Brushes.AliceBlue, r)
            Else
                ' A fixed opaque color (alpha 255) is used for the disabled background instead of
                ' AliceBlue.
                g.FillRectangle(New SolidBrush(Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(250, Byte), Integer))), r)
            End If

            Dim oTextColor As TextColor = DirectCast(ribTextColorCombo.SelectedItem, TextColor)
            ' While the list is open, DropDown has set SelectedIndex to -1, so the remembered
            ' index supplies the color. If that is also -1, only the background is drawn.
            If oTextColor Is Nothing Then
                If m_oldTextColorSel <> -1 Then
                    oTextColor = DirectCast(ribTextColorCombo.Items(m_oldTextColorSel), TextColor)
                Else
                    Return
                End If
            End If

            Dim brush As Brush

            If ribTextColorCombo.Enabled Then
                brush = New SolidBrush(System.Drawing.Color.FromArgb(CInt(Fix(oTextColor.r)), CInt(Fix(oTextColor.g)), CInt(Fix(oTextColor.b))))
            Else
                brush = Brushes.Gray
            End If

            ' The outline is drawn one pixel outside the fill. With r.Height 20, the fill spans y
            ' 5..16 and the outline y 4..17.
            g.FillRectangle(brush, r.X + 4, r.Y + 4, 20, r.Height - 8)
            g.DrawRectangle(Pens.Black, r.X + 3, r.Y + 3, 21, r.Height - 7)

            If ribTextColorCombo.Enabled Then
                brush = SystemBrushes.WindowText
            Else
                brush = Brushes.Gray
            End If

            g.DrawString(oTextColor.colorName, ribTextColorCombo.Font, brush, r.X + 27, r.Y + 3)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ribTextFontCombo_TextChanged(sender As Object, e As EventArgs)
        ' Programmatic toolbar refreshes and empty text are ignored, so only user typing selects a
        ' font.
        If Not StartUpContext.UpdateToolbar.IsProcessing AndAlso ribTextFontCombo.Text <> "" Then
            For i As Integer = 0 To ribTextFontCombo.Items.Count - 1
                ' Font names match case-insensitively. The first match is selected, the selection
                ' handler is called explicitly, and the loop stops. Text that matches no font does
                ' nothing.
                If CStr(ribTextFontCombo.Items(i)).ToUpper() = ribTextFontCombo.Text.ToUpper() Then
                    ribTextFontCombo.SelectedIndex = i
                    ribTextFontCombo_SelectedIndexChanged(sender, e)
                    Return
                End If
            Next
        End If
    End Sub

    Private Sub ribTextFontSizeCombo_TextChanged(sender As Object, e As EventArgs)
        ' Unlike the font combo, sizes first match the list text exactly and case-sensitively, and
        ' an unmatched entry is then tried as a free number.
        If Not StartUpContext.UpdateToolbar.IsProcessing AndAlso ribTextFontSizeCombo.Text <> "" Then
            For i As Integer = 0 To ribTextFontSizeCombo.Items.Count - 1
                If CStr(ribTextFontSizeCombo.Items(i)) = ribTextFontSizeCombo.Text Then
                    ribTextFontSizeCombo.SelectedIndex = i
                    ribTextFontSizeCombo_SelectedIndexChanged(sender, e)
                    Return
                End If
            Next

            Dim newval As Single

            ' Single.TryParse uses the current culture, so the decimal separator follows the
            ' user's locale.
            If Single.TryParse(ribTextFontSizeCombo.Text, newval) Then

                ' Only sizes from 1 to 250 inclusive are applied: "11.5" outside the list sets
                ' 11.5, while "300" or "0" is ignored.
                If newval >= 1 AndAlso newval <= 250 Then
                    Context.AppCtx.Call(
                        Sub(ctx)
                            ' ne pas utiliser GetNSelectOrEdit, et surtout pointer sur le tab page acceuil !

                            Dim n As Integer = m_context.Kernel.Inner.GetNSelect()

                            ' The size is set only when exactly one object is selected, and that
                            ' object is cast to the text wrapper type.
                            If n = 1 Then
                                Dim obj As LMHypObjTextWrp11.CLMObjText = Context.AppCtx.Doc.GetSelectedObject()

                                Dim fs As Single
                                obj.m_pObjText.GetFontSize(fs)

                                ' The size is written straight to the inner text object, not
                                ' through RaiseTextToolbarEvent as the list path does.
                                obj.m_pObjText.SetFontSize(newval)
                            End If

                            ' Focus goes back to the document whether or not a size was applied.
                            Context.AppCtx.Doc.Focus()
                        End Sub)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies a size chosen from the list or typed in. If the text is rejected, the combo reverts
    ''' to the selected object's current size. It acts only when exactly one selected object needs
    ''' the text toolbar.
    ''' </summary>
    Private Sub ribTextFontSizeCombo_SelectedIndexChanged(sender As Object, e As EventArgs)
        If StartUpContext.UpdateToolbar.IsProcessing Then Return

        Dim bHasOneObj As Boolean

        bHasOneObj = m_context.Kernel.Inner.GetNSelect() = 1

        If bHasOneObj Then
            Dim obj As LMHypKernelWrp11.CLMObject = Context.AppCtx.Doc.GetSelectedObject()

            bHasOneObj = Not obj Is Nothing AndAlso obj.NeedTextToolbar

            If bHasOneObj Then

                Dim i As Integer
                Dim bFound As Boolean = False
                Dim str As String

                ' There is no Exit For, so every list entry matching case-insensitively raises a
                ' size event. Each event is raised inside the EventTextToolbar scope, which ends
                ' at End Using.
                For i = 0 To ribTextFontSizeCombo.Items.Count - 1
                    str = CStr(ribTextFontSizeCombo.Items(i))

                    If ribTextFontSizeCombo.Text.ToUpper = str.ToUpper Then
                        Using Context.TextContext.EventTextToolbar.Start()
                            obj.RaiseTextToolbarEvent(LMHypObjTextWrp11.TEXT_STATE_TYPE.LM_TEXT_STATE_SIZE, ribTextFontSizeCombo.Text)
                        End Using
                        ' The combo text is replaced with the list entry's own spelling.
                        ribTextFontSizeCombo.Text = CStr(ribTextFontSizeCombo.Items(i))
                        bFound = True
                    End If
                Next

                If Not bFound Then
                    Dim numeric As Double = 0

                    Try
                        ' A failed conversion leaves numeric at 0 instead of throwing.
                        numeric = CDbl(ribTextFontSizeCombo.Text)
                    Catch ex As Exception
                    End Try

                    ' A typed value is accepted only if it equals its own one-decimal rendering.
                    ' "12.0" passes, but "12" (rendered "12.0") and "12.50" (rendered "12.5")
                    ' fail. Both CDbl and Format follow the current culture.
                    Dim sFormat As String = Format(numeric, "0.0")

                    If sFormat = ribTextFontSizeCombo.Text Then
                        ' donc apres le point il ne peut avoir que des zeros

                        obj.RaiseTextToolbarEvent(LMHypObjTextWrp11.TEXT_STATE_TYPE.LM_TEXT_STATE_SIZE, ribTextFontSizeCombo.Text)
                        bFound = True
                    End If
                End If

                If Not bFound Then
                    Dim t As String = Nothing

                    ' If nothing matched, the object's current size state is read back into the
                    ' combo, which undoes an invalid entry.
                    obj.GetTextToolbarState(LMHypObjTextWrp11.TEXT_STATE_TYPE.LM_TEXT_STATE_SIZE, t)

                    If ribTextFontSizeCombo.Text <> t Then
                        ribTextFontSizeCombo.Text = t
                    End If
                End If
            End If
        End If

        ' Runs on every non-refresh path, including when no single text object is selected.
        Context.AppCtx.Doc.Focus()
    End Sub

    Private Sub ribTextColorCombo_SelectedIndexChanged(sender As Object, e As EventArgs)
        If StartUpContext.UpdateToolbar.IsProcessing Then Return

        ' The index is -1 while the list is open, because DropDown clears it, so this change is
        ' ignored.
        If ribTextColorCombo.SelectedIndex = -1 Then Return

        Dim lmk As LMHypKernelWrp11.CLMKernel = m_context.Kernel.Inner

        Dim oColor As TextColor = DirectCast(ribTextColorCombo.SelectedItem, TextColor)

        ' Entry 16 opens a color chooser seeded with that entry's current color. On success, the
        ' chosen color overwrites the entry's own r, g and b, so the entry and the painted swatch
        ' keep the last custom color. If the chooser is cancelled, the entry's existing color is
        ' sent.
        If ribTextColorCombo.SelectedIndex = 16 Then
            Dim util As New LMWebCreatorKernelRes11.Util
            Dim init As System.Drawing.Color = Color.FromArgb(CInt(Fix(oColor.r)), CInt(Fix(oColor.g)), CInt(Fix(oColor.b)))
            Dim colorDialog As Color
            If util.ChooseColor(lmk, StartUpContext.FormApp, init, colorDialog) Then
                oColor.r = colorDialog.R
                oColor.g = colorDialog.G
                oColor.b = colorDialog.B
            End If
        End If

        Dim bHasSelect As Boolean = m_context.Kernel.Inner.GetNSelect() = 1

        If bHasSelect Then
            Dim obj As LMHypKernelWrp11.CLMObject = Context.AppCtx.Doc.GetSelectedObject()

            bHasSelect = Not obj Is Nothing AndAlso obj.NeedTextToolbar

            If bHasSelect Then
                Using Context.TextContext.EventTextToolbar.Start()
                    ' The color travels as one "r,g,b" string, for example "255,128,0".
                    obj.RaiseTextToolbarEvent(LMHypObjTextWrp11.TEXT_STATE_TYPE.LM_TEXT_STATE_COLOR, oColor.r & "," & oColor.g & "," & oColor.b)
                End Using
            End If
        End If
    End Sub

    Private Sub ribTextColorCombo_DropDown(sender As Object, e As EventArgs)
        ' Remembers the shown entry and clears the selection. Any pick, even the entry already
        ' shown, then moves the index away from -1.
        m_oldTextColorSel = ribTextColorCombo.SelectedIndex
        ribTextColorCombo.SelectedIndex = -1
    End Sub

    Private Sub ribTextColorCombo_DropDownClosed(sender As Object, e As EventArgs)
        ' If the list closed without a pick, the entry remembered at drop-down is selected again.
        If ribTextColorCombo.SelectedIndex = -1 Then
            ribTextColorCombo.SelectedIndex = m_oldTextColorSel
        End If
    End Sub

    Private Sub ribTextStripEncoding_Click(sender As Object, e As EventArgs) Handles ribTextStripEncoding.Click
        Dim obj As LMHypKernelWrp11.CLMObject = Context.AppCtx.Doc.GetSelectedObject()

        ' With nothing selected, the command is skipped.
        If obj IsNot Nothing Then
            obj.RaiseTextToolbarEvent(LMHypObjTextWrp11.TEXT_STATE_TYPE.LM_TEXT_STATE_STRIPENCODING, "0")
        End If
    End Sub

    ''' <summary>
    ''' Each of the four content-alignment buttons passes one ALIGNTYPE value to
    ''' UpdateContentAlignment.
    ''' </summary>
    Private Sub ribContentAlignmentLeft_Click(sender As Object, e As EventArgs) Handles ribContentAlignmentLeft.Click
        UpdateContentAlignment(FormApp.ALIGNTYPE.ALIGN_LEFT)
    End Sub

    Private Sub ribContentAlignmentCenter_Click(sender As Object, e As EventArgs) Handles ribContentAlignmentCenter.Click
        UpdateContentAlignment(FormApp.ALIGNTYPE.ALIGN_CENTER)
    End Sub

    Private Sub ribContentAlignmentRight_Click(sender As Object, e As EventArgs) Handles ribContentAlignmentRight.Click
        UpdateContentAlignment(FormApp.ALIGNTYPE.ALIGN_RIGHT)
    End Sub

    Private Sub ribContentAlignmentNone_Click(sender As Object, e As EventArgs) Handles ribContentAlignmentNone.Click
        UpdateContentAlignment(FormApp.ALIGNTYPE.ALIGN_NONE)
    End Sub

    ''' <summary>
    ''' These relative-alignment buttons map directly to RELATIVE_ALIGNMENT values. The center
    ''' button is handled separately below and goes through UpdateParentAlignment instead.
    ''' </summary>
    Private Sub ribRelativeAlignmentNone_Click(sender As Object, e As EventArgs) Handles ribRelativeAlignmentNone.Click
        UpdateRelativeAlignment(RELATIVE_ALIGNMENT.NONE)
    End Sub

    Private Sub ribRelativeAlignmentLeft_Click(sender As Object, e As EventArgs) Handles ribRelativeAlignmentLeft.Click
        UpdateRelativeAlignment(RELATIVE_ALIGNMENT.LEFT)
    End Sub

    Private Sub ribRelativeAlignmentRight_Click(sender As Object, e As EventArgs) Handles ribRelativeAlignmentRight.Click
        UpdateRelativeAlignment(RELATIVE_ALIGNMENT.RIGHT)
    End Sub

    Private Sub ribRelativeAlignmentTop_Click(sender As Object, e As EventArgs) Handles ribRelativeAlignmentTop.Click
        UpdateRelativeAlignment(RELATIVE_ALIGNMENT.TOP)
    End Sub

    Private Sub ribRelativeAlignmentBottom_Click(sender As Object, e As EventArgs) Handles ribRelativeAlignmentBottom.Click
        UpdateRelativeAlignment(RELATIVE_ALIGNMENT.BOTTOM)
    End Sub

    Private Sub ribRelativeAlignmentLineBreak_Click(sender As Object, e As EventArgs) Handles ribRelativeAlignmentLineBreak.Click
        UpdateRelativeAlignment(RELATIVE_ALIGNMENT.LINE_BREAK)
    End Sub

    Private Sub ribMarginLeft_ValueChanged(sender As Object, e As EventArgs) Handles ribMarginLeft.ValueChanged
        Dim nud As Elegant.Ui.NumericUpDown = DirectCast(sender, Elegant.Ui.NumericUpDown)
        ' Convert.ToInt32 on the control's Decimal value rounds to the nearest integer, with
        ' halves going to the even neighbor: 2.5 gives 2 and 3.5 gives 4. The same holds for every
        ' margin and padding handler below.
        UpdateMargin(FormApp.MARGIN_TYPE.LEFT, Convert.ToInt32(nud.Value))
    End Sub

    Private Sub ribMarginRight_ValueChanged(sender As Object, e As EventArgs) Handles ribMarginRight.ValueChanged
        Dim nud As Elegant.Ui.NumericUpDown = DirectCast(sender, Elegant.Ui.NumericUpDown)
        UpdateMargin(FormApp.MARGIN_TYPE.RIGHT, Convert.ToInt32(nud.Value))
    End Sub

    Private Sub ribMarginTop_ValueChanged(sender As Object, e As EventArgs) Handles ribMarginTop.ValueChanged
        Dim nud As Elegant.Ui.NumericUpDown = DirectCast(sender, Elegant.Ui.NumericUpDown)
        UpdateMargin(FormApp.MARGIN_TYPE.TOP, Convert.ToInt32(nud.Value))
    End Sub

    Private Sub ribMarginBottom_ValueChanged(sender As Object, e As EventArgs) Handles ribMarginBottom.ValueChanged
        Dim nud As Elegant.Ui.NumericUpDown = DirectCast(sender, Elegant.Ui.NumericUpDown)
        UpdateMargin(FormApp.MARGIN_TYPE.BOTTOM, Convert.ToInt32(nud.Value))
    End Sub

    ''' <summary>
    ''' The padding handlers mirror the margin handlers, using PADDING_TYPE values and
    ''' UpdatePadding.
    ''' </summary>
    Private Sub ribPaddingLeft_ValueChanged(sender As Object, e As EventArgs) Handles ribPaddingLeft.ValueChanged
        Dim nud As Elegant.Ui.NumericUpDown = DirectCast(sender, Elegant.Ui.NumericUpDown)
        UpdatePadding(FormApp.PADDING_TYPE.LEFT, Convert.ToInt32(nud.Value))
    End Sub

    Private Sub ribPaddingRight_ValueChanged(sender As Object, e As EventArgs) Handles ribPaddingRight.ValueChanged
        Dim nud As Elegant.Ui.NumericUpDown = DirectCast(sender, Elegant.Ui.NumericUpDown)
        UpdatePadding(FormApp.PADDING_TYPE.RIGHT, Convert.ToInt32(nud.Value))
    End Sub

    Private Sub ribPaddingTop_ValueChanged(sender As Object, e As EventArgs) Handles ribPaddingTop.ValueChanged
        Dim nud As Elegant.Ui.NumericUpDown = DirectCast(sender, Elegant.Ui.NumericUpDown)
        UpdatePadding(FormApp.PADDING_TYPE.TOP, Convert.ToInt32(nud.Value))
    End Sub

    Private Sub ribPaddingBottom_ValueChanged(sender As Object, e As EventArgs) Handles ribPaddingBottom.ValueChanged
        Dim nud As Elegant.Ui.NumericUpDown = DirectCast(sender, Elegant.Ui.NumericUpDown)
        UpdatePadding(FormApp.PADDING_TYPE.BOTTOM, Convert.ToInt32(nud.Value))
    End Sub

    ''' <summary>
    ''' The parent-alignment buttons pass ALIGNTYPE values to UpdateParentAlignment, the same helper
    ''' the relative center button ends in.
    ''' </summary>
    Private Sub ribParentAlignmentNone_Click(sender As Object, e As EventArgs) Handles ribParentAlignmentNone.Click
        UpdateParentAlignment(FormApp.ALIGNTYPE.ALIGN_NONE)
    End Sub

    Private Sub ribParentAlignmentLeft_Click(sender As Object, e As EventArgs) Handles ribParentAlignmentLeft.Click
        UpdateParentAlignment(FormApp.ALIGNTYPE.ALIGN_LEFT)
    End Sub

    Private Sub ribParentAlignmentCenter_Click(sender As Object, e As EventArgs) Handles ribParentAlignmentCenter.Click
        UpdateParentAlignment(FormApp.ALIGNTYPE.ALIGN_CENTER)
    End Sub

    Private Sub ribParentAlignmentRight_Click(sender As Object, e As EventArgs) Handles ribParentAlignmentRight.Click
        UpdateParentAlignment(FormApp.ALIGNTYPE.ALIGN_RIGHT)
    End Sub

    ''' <summary>
    ''' Centers the selection within its parent, but only when the click leaves the button pressed.
    ''' When a selected object has siblings, it first asks for confirmation unless the user's
    ''' registry setting disables the prompt.
    ''' </summary>
    Private Sub ribRelativeAlignmentCenter_Click(sender As Object, e As EventArgs) Handles ribRelativeAlignmentCenter.Click
        If ribRelativeAlignmentCenter.Pressed Then

            ' This returns before the flag is raised, so the flag is never left set on this path.
            If m_context?.Kernel Is Nothing Then Return

            StartUpContext.FormApp.m_InEventRelativeAlignmentToolbar = True

            Dim cle As String = Nothing
            Dim keyValue As Integer

            m_context.Kernel.Inner.GetRegKeyBase(cle)
            cle = cle + "Environnement"

            ' A missing key or value yields Nothing, and CInt(Nothing) is 0, so the prompt logic
            ' applies by default. Any nonzero stored value skips the prompt and applies centering
            ' directly.
            keyValue = CInt(Registry.CurrentUser.OpenSubKey(cle, False)?.GetValue("NePasAfficherInfoCentering"))

            Dim bCommande As Boolean = True

            If keyValue = 0 Then
                Dim lst_objects As String() = Nothing
                m_context.Kernel.Inner.GetListNameSelect(lst_objects)

                ' With no selection the flag is cleared here, because this return bypasses the
                ' reset at the end.
                If lst_objects Is Nothing Then
                    StartUpContext.FormApp.m_InEventRelativeAlignmentToolbar = False
                    Return
                End If

                Dim bOk As Boolean = False
                Dim obj As LMHypKernelWrp11.CLMObject = Nothing
                ' The scan stops at the first selected object whose parent has more than one
                ' child. Only then is the dialog shown; otherwise centering proceeds without
                ' asking.
                For Each str As String In lst_objects
                    m_context.Kernel.Inner.GetObjectFromName(str, obj)
                    Dim obj_p As LMHypKernelWrp11.CLMObject = obj.GetParentObject()
                    If obj_p IsNot Nothing AndAlso obj_p.ChildCount() > 1 Then
                        bOk = True
                        Exit For
                    End If
                Next

                If bOk Then

                    Using fcent As New FormDYK_Centering(m_context.Kernel.Inner)
                        ' Only a Yes answer centers; any other result leaves bCommande False.
                        bCommande = (fcent.ShowDialog(Me) = Windows.Forms.DialogResult.Yes)
                    End Using
                End If
            End If

            If bCommande Then
                UpdateParentAlignment(FormApp.ALIGNTYPE.ALIGN_CENTER)
            End If
        End If

        ' Reached on every path that does not return early, including when the button ended
        ' unpressed.
        StartUpContext.FormApp.m_InEventRelativeAlignmentToolbar = False
    End Sub

    ''' <summary>
    ''' Toggles full page width for every selected object, but only in mobile mode. On the way in it
    ''' stores the previous size; on the way out it restores the width from prev_w.
    ''' </summary>
    Private Sub ribDimensionsFullWidth_Click(sender As Object, e As EventArgs) Handles ribDimensionsFullWidth.Click
        If StartUpContext.UpdateToolbar.IsProcessing Then Return
        If m_context?.Kernel Is Nothing Then Return

        If Not Context.CoreCtx.IsMobile Then Return

        Dim lstObjNames() As String = Nothing

        m_context.Kernel.Inner.GetListNameSelect(lstObjNames)

        If lstObjNames Is Nothing Then
            Return
        End If

        Dim obj As LMHypKernelWrp11.CLMObject = Nothing

        ' The undo mark opened here is closed after the loop, and each object's state is pushed
        ' inside it before being modified.
        m_context.Kernel.Inner.UndoPropertyMarkBegin(False)

        For Each s As String In lstObjNames
            m_context.Kernel.Inner.GetObjectFromName(s, obj)

            StartUpContext.FormApp.m_InEventDimensionsToolbar = True

            m_context.Kernel.Inner.PushUndoModifyObject(obj, True)

            Dim bIsFullWidth As Boolean
            Dim x As Integer
            Dim y As Integer
            Dim w As Integer

            bIsFullWidth = ribDimensionsFullWidth.Pressed

            Try
                Dim h As Integer

                ' Full width sets x to 0, keeps y, and takes w from the kernel's GetWH. The h from
                ' GetWH is overwritten at once by obj.h, so only the width changes. Example: an
                ' object at x=40, w=200 on a 360-wide page becomes x=0, w=360 with prev_w=200.
                ' Turning the option off restores w=200 but keeps x=0.
                If bIsFullWidth Then
                    x = 0
                    y = obj.y
                    m_context.Kernel.Inner.GetWH(w, h)
                    h = obj.h
                    obj.prev_h = obj.h
                    obj.prev_w = obj.w
                Else
                    x = obj.x
                    y = obj.y
                    w = obj.prev_w
                End If

                ' CInt(True) is -1 in Visual Basic, so IsFullWidth is stored as -1 when pressed
                ' and 0 otherwise.
                obj.IsFullWidth = CInt(bIsFullWidth)

                obj.x = x
                obj.y = y
                obj.w = w

                ' A failure on one object is swallowed and the loop continues with the next.
                m_context.Kernel.Inner.ReflectSizeChange(obj.objectname)
            Catch
            End Try
        Next

        ' Floating boxes are re-placed once, after all objects have changed.
        m_context.Kernel.Inner.PlaceFloatingBoxs()
        m_context.Kernel.Inner.UndoPropertyMarkEnd(False)

        StartUpContext.FormApp.m_InEventDimensionsToolbar = False
    End Sub

    ''' <summary>
    ''' Applies the typed width to each selected object in mobile mode. The value is converted from
    ''' the full-size frame to the element frame before being stored.
    ''' </summary>
    Private Sub ribWidth_ValueChanged(sender As Object, e As EventArgs) Handles ribWidth.ValueChanged
        If StartUpContext.UpdateToolbar.IsProcessing Then Return

        If m_context?.Kernel Is Nothing Then Return

        If Not Context.CoreCtx.IsMobile Then Return

        Dim lstObjNames() As String = Nothing

        m_context.Kernel.Inner.GetListNameSelect(lstObjNames)

        If lstObjNames Is Nothing Then
            Return
        End If

        Dim obj As LMHypKernelWrp11.CLMObject = Nothing

        m_context.Kernel.Inner.UndoPropertyMarkBegin(False)

        For Each s As String In lstObjNames
            m_context.Kernel.Inner.GetObjectFromName(s, obj)

            StartUpContext.FormApp.m_InEventDimensionsToolbar = True

            m_context.Kernel.Inner.PushUndoModifyObject(obj, True)

            Dim w As Integer = Convert.ToInt32(DirectCast(sender, Elegant.Ui.NumericUpDown).Value)

            ' Maximized objects are skipped after their undo record has already been pushed.
            If obj.IsMaximize Then
                Continue For
            End If

            Try
                Dim x As Integer
                Dim y As Integer
                Dim nw As Integer
                Dim h As Integer

                ' The first call, fed zeros, yields the object's full-size x, y and h. The second
                ' call feeds them back with the typed width and yields the element width nw, which
                ' is the only value stored.
                obj.CalculElementToFullSize(0, 0, 0, 0, x, y, nw, h)
                obj.CalculFullSizeToElement(x, y, w, h, x, y, nw, h)

                obj.w = nw

                m_context.Kernel.Inner.ReflectSizeChange(obj.objectname)
            Catch
                ' The first failure shows a bad-width message and stops the remaining objects. The
                ' undo mark is still closed after the loop.
                MsgBox(Context.CoreCtx.ResManString.GetString("RES_GENERAL_BAD_WIDTH"), MsgBoxStyle.Exclamation, Context.CoreCtx.ResManString.GetString("RES_ERROR"))
                Exit For
            End Try
        Next

        m_context.Kernel.Inner.PlaceFloatingBoxs()
        m_context.Kernel.Inner.UndoPropertyMarkEnd(False)

        StartUpContext.FormApp.m_InEventDimensionsToolbar = False
    End Sub

    ''' <summary>
    ''' Mirrors the width handler for height: the typed full-size height is converted to the element
    ''' height nh.
    ''' </summary>
    Private Sub ribHeight_ValueChanged(sender As Object, e As EventArgs) Handles ribHeight.ValueChanged
        If StartUpContext.UpdateToolbar.IsProcessing Then Return

        If m_context?.Kernel Is Nothing Then Return

        If Not Context.CoreCtx.IsMobile Then Return

        Dim lstObjNames() As String = Nothing

        m_context.Kernel.Inner.GetListNameSelect(lstObjNames)

        If lstObjNames Is Nothing Then
            Return
        End If

        Dim obj As LMHypKernelWrp11.CLMObject = Nothing

        m_context.Kernel.Inner.UndoPropertyMarkBegin(False)

        For Each s As String In lstObjNames
            m_context.Kernel.Inner.GetObjectFromName(s, obj)

            StartUpContext.FormApp.m_InEventDimensionsToolbar = True

            m_context.Kernel.Inner.PushUndoModifyObject(obj, True)

            Dim h As Integer = Convert.ToInt32(DirectCast(sender, Elegant.Ui.NumericUpDown).Value)

            If obj.IsMaximize Then
                Continue For
            End If

            Try
                Dim x As Integer
                Dim y As Integer
                Dim w As Integer
                Dim nh As Integer

                obj.CalculElementToFullSize(0, 0, 0, 0, x, y, w, nh)
                obj.CalculFullSizeToElement(x, y, w, h, x, y, w, nh)

                obj.h = nh

                m_context.Kernel.Inner.ReflectSizeChange(obj.objectname)

                ' Floating objects are re-placed immediately after their own change, as well as
                ' once after the loop.
                If obj.floating <> 0 Then
                    m_context.Kernel.Inner.PlaceFloatingBoxs()
                End If
            Catch
                MsgBox(Context.CoreCtx.ResManString.GetString("RES_GENERAL_BAD_HEIGHT"), MsgBoxStyle.Exclamation, Context.CoreCtx.ResManString.GetString("RES_ERROR"))
                Exit For
            End Try
        Next

        m_context.Kernel.Inner.PlaceFloatingBoxs()
        m_context.Kernel.Inner.UndoPropertyMarkEnd(False)

        StartUpContext.FormApp.m_InEventDimensionsToolbar = False
    End Sub

    ''' <summary>
    ''' Sets auto-height on every selected object in mobile mode from the button's pressed state.
    ''' The property change is reflected before the size change, and errors are swallowed per
    ''' object.
    ''' </summary>
    Private Sub ribDimensionsAutoHeight_Click(sender As Object, e As EventArgs) Handles ribDimensionsAutoHeight.Click
        If StartUpContext.UpdateToolbar.IsProcessing Then Return

        If m_context?.Kernel Is Nothing Then Return

        If Not Context.CoreCtx.IsMobile Then Return

        Dim lstObjNames() As String = Nothing

        m_context.Kernel.Inner.GetListNameSelect(lstObjNames)

        If lstObjNames Is Nothing Then
            Return
        End If

        Dim obj As LMHypKernelWrp11.CLMObject = Nothing

        m_context.Kernel.Inner.UndoPropertyMarkBegin(False)

        For Each s As String In lstObjNames
            m_context.Kernel.Inner.GetObjectFromName(s, obj)

            StartUpContext.FormApp.m_InEventDimensionsToolbar = True

            m_context.Kernel.Inner.PushUndoModifyObject(obj, True)

            Dim b As Boolean = ribDimensionsAutoHeight.Pressed

            Try
                obj.autoheight = b

                m_context.Kernel.Inner.ReflectPropertyChange(obj.objectname)
                m_context.Kernel.Inner.ReflectSizeChange(obj.objectname)
            Catch
            End Try
        Next

        m_context.Kernel.Inner.PlaceFloatingBoxs()
        m_context.Kernel.Inner.UndoPropertyMarkEnd(False)

        StartUpContext.FormApp.m_InEventDimensionsToolbar = False
    End Sub

    ''' <summary>
    ''' Bring to front, send to back and add to group reuse the document form's own handlers through
    ''' DoDoc.
    ''' </summary>
    Private Sub ribSelectBringToFront_Click(sender As Object, e As EventArgs) Handles ribSelectBringToFront.Click
        DoDoc(Sub(fDoc) fDoc.MenuItemBringtoFront_Click(Nothing, Nothing))
    End Sub

    Private Sub ribSelectSendToBack_Click(sender As Object, e As EventArgs) Handles ribSelectSendToBack.Click
        DoDoc(Sub(fDoc) fDoc.MenuItemSendtoBack_Click(Nothing, Nothing))
    End Sub

    Private Sub ribSelectAddToGroup_Click(sender As Object, e As EventArgs) Handles ribSelectAddToGroup.Click
        DoDoc(Sub(fDoc) fDoc.CmdGroup_Click(Nothing, Nothing))
    End Sub

    ''' <summary>
    ''' Creates a group object and passes it to FormApp.AddGroup_Click through the Tag of a
    ''' throwaway Button, with all of this inside one undo mark.
    ''' </summary>
    Private Sub ribSelectAddToNewGroup_Click(sender As Object, e As EventArgs) Handles ribSelectAddToNewGroup.Click
        Context.AppCtx.Kernel.UndoPropertyMarkBegin(False)

        Dim sel() As String = Nothing

        ' The selection is read before the group is created and written back before
        ' AddGroup_Click, so that call sees the objects originally selected.
        Context.AppCtx.Kernel.GetListNameSelect(sel)
        Dim nameg As String = Context.AppCtx.Kernel.AddObjectNoDlgDim0("LMGRP")

        ' An empty name from AddObjectNoDlgDim0 skips grouping, but the undo mark is still closed.
        If nameg <> "" Then
            Dim btn As New Elegant.Ui.Button()
            Dim a As Object = Nothing
            Context.AppCtx.Kernel.GetObjectFromName(nameg, a)
            btn.Tag = CType(a, LMHypKernelWrp11.CLMObject)
            Context.AppCtx.Kernel.SetListNameSelect(sel)
            StartUpContext.FormApp.AddGroup_Click(btn, Nothing)
        End If

        Context.AppCtx.Kernel.UndoPropertyMarkEnd(False)

        ' The element tree is reloaded only when it is in group mode.
        If StartUpContext.FormApp.m_FormBarListElements.UcObjectTree1.GroupMode Then
            StartUpContext.FormApp.m_FormBarListElements.UcObjectTree1.ReloadAll()
        End If
    End Sub
End Class
