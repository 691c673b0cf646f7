' Ribbon handlers that connect the main form's Select and Text tabs to the active document: group
' and parent commands either forward to FormDocument or edit the kernel's objects directly, and
' text commands act on the first selected object. The Add to group and Add to parent popups are
' rebuilt on hover, from the kernel's object list or from FormDocument.PopulateParentList. Each
' generated Button carries its target CLMObject in Tag, which AddGroup_Click or AddParent_Click
' then reads. Text buttons and combos read an object's current state with GetTextToolbarState and
' push changes as strings with RaiseTextToolbarEvent. Handlers that check m_updatetoolbar do
' nothing while it is True, and the text color combo is owner-drawn as a swatch plus a name.
Imports CefSharp
Imports CefSharp.WinForms
Imports Microsoft.VisualBasic.FileIO
Imports System.Security.Cryptography
Imports LMWebCreatorKernelRes11.CodeGen
Imports System.Text.RegularExpressions
Imports LMWebCreatorCommon.Forms
Imports LMWebCreatorRes11
Imports Elegant.Ui
Imports System.Drawing.Imaging
Imports System.Resources
Imports Microsoft.VisualBasic
Imports LMHypKernelWrp11
Imports LMHypCoreWrp11
Imports LMHypMenuSystemWrp11

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form
    Implements IFormWithLoading

    ''' <summary>
    ''' Forwards to the document's own Send to back command with no sender or event args; nothing
    ''' happens when no document is open.
    ''' </summary>
    Private Sub ribSelectSendToBack_Click(sender As Object, e As EventArgs) Handles ribSelectSendToBack.Click
        If FormDocument IsNot Nothing Then
            FormDocument.MenuItemSendtoBack_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The main button uses the document's group command, while the generated popup entries go
    ''' through AddGroup_Click instead.
    ''' </summary>
    Private Sub ribSelectAddToGroup_Click(sender As Object, e As EventArgs) Handles ribSelectAddToGroup.Click
        If FormDocument IsNot Nothing Then
            FormDocument.CmdGroup_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Creates a new LMGRP object and moves the current selection into it as one undoable step. The
    ''' selection names are saved before the group is created and restored before AddGroup_Click
    ''' runs, because that method takes its members from the current selection.
    ''' </summary>
    Private Sub ribSelectAddToNewGroup_Click(sender As Object, e As EventArgs) Handles ribSelectAddToNewGroup.Click
        Dim backupSelName As String()
        Dim newGName As String
        If FormDocument IsNot Nothing Then
            'create an undoable action
            FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)
            FormDocument.Context.Kernel.GetListNameSelect(backupSelName)

            ' An empty name means no group was created, so the member step is skipped; the undo
            ' mark is still closed below.
            newGName = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMGRP")
            If newGName <> "" Then
                ' A throwaway Button carries the new group in Tag, the same shape as the popup
                ' entries, so AddGroup_Click can be reused unchanged.
                Dim tempb As New Button
                Dim obj As CLMObject
                FormDocument.Context.Kernel.GetObjectFromName(newGName, obj)
                tempb.Tag = obj

                'restore the selection
                FormDocument.Context.Kernel.SetListNameSelect(backupSelName)

                'add all to this group
                AddGroup_Click(tempb, Nothing)
            End If
            ' This is reached whenever the begin mark was opened, so begin and end stay paired
            ' even when creation failed.
            FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
            ' The object tree is rebuilt only when it shows groups; other display modes are left
            ' as they are.
            If m_FormBarListElements.UcObjectTree1.GroupMode Then
                'reaload all as grops have been modified
                m_FormBarListElements.UcObjectTree1.ReloadAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' MouseOverChanged fires on both enter and leave, so the pointer is tested against the
    ''' button's client bounds and the list is rebuilt only when the pointer is inside. For example,
    ''' a pointer at (-3, 10) after leaving does nothing.
    ''' </summary>
    Private Sub ribSelectAddToGroup_MouseOverChanged(sender As Object, e As EventArgs) Handles ribSelectAddToGroup.MouseOverChanged
        Dim mousePos As Point = ribSelectAddToGroup.PointToClient(Control.MousePosition)
        If mousePos.X >= 0 And mousePos.X < ribSelectAddToGroup.Width And mousePos.Y >= 0 And mousePos.Y < ribSelectAddToGroup.Height Then
            RefreshGroupList()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Add to group popup from scratch. Item 0 is a fixed entry and is kept, then one
    ''' Button is appended for each group object in the kernel. Locked groups are listed but
    ''' disabled and get no click handler.
    ''' </summary>
    Private Sub RefreshGroupList()
        If FormDocument IsNot Nothing Then
            Dim ker As CLMKernel = FormDocument.Context.Kernel
            Dim parentMenu As PopupMenu
            parentMenu = ribSelectAddToGroup.Popup
            ' The handler is detached from each old item before it is removed, so dropped items
            ' keep no link to AddGroup_Click. Removing at index 1 repeatedly clears everything
            ' after the first entry. Any exception stops the rebuild silently and leaves whatever
            ' items were already added.
            Try
                'reset list
                While parentMenu.Items.Count > 1
                    'remove event handler on menu
                    RemoveHandler CType(parentMenu.Items(1), Button).Click, AddressOf AddGroup_Click
                    'then remove the item from the list
                    parentMenu.Items.RemoveAt(1)
                End While

                Dim allel() As String
                ker.GetListObjectName(allel)
                ' When there are no object names, the popup keeps only its first entry.
                If allel Is Nothing Then Return

                Dim aitemp As CLMObject
                For i As Integer = 0 To UBound(allel)
                    ker.GetObjectFromName(allel(i), aitemp)
                    ' Only groups become menu entries; every other object in the list is skipped.
                    If aitemp.isGroup Then
                        Dim tempb As New Button()
                        tempb.Text = aitemp.objectname
                        tempb.Tag = aitemp
                        'add in menu
                        parentMenu.Items.Add(tempb)
                        'affect handler for menu
                        If aitemp.IsLock Then
                            ' A locked group stays visible but cannot receive members from this
                            ' menu.
                            tempb.Enabled = False
                        Else
                            AddHandler tempb.Click, AddressOf AddGroup_Click
                        End If
                    End If
                Next
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds each selected object to the group held in sender.Tag, so sender must expose a Tag
    ''' holding a CLMObject, either a popup Button or the temporary one from
    ''' ribSelectAddToNewGroup_Click. A selected object is skipped when it cannot be found, is
    ''' already in this group, is itself a group, or has the same name as the first entry of the
    ''' kernel's full object list. Example: with selection A, G2, B, where A is already in the group
    ''' and G2 is a group, only B is added.
    ''' </summary>
    Public Sub AddGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If FormDocument IsNot Nothing Then
            Dim ker As CLMKernel = FormDocument.Context.Kernel
            Dim agroup As CLMObject = sender.Tag
            Dim arrSel As Object() = Nothing
            ' With an empty selection nothing is added and the tree is not reloaded either.
            If ker.GetNSelect <> 0 Then 'intertail and select object
                ker.GetListObjectName(arrSel)
                If arrSel Is Nothing Then Exit Sub
                ' The first name of the full object list is kept aside and is never added to a
                ' group.
                Dim parentName As String = arrSel(0)

                ' arrSel is reused here: it now holds the selected names instead of all object
                ' names.
                ker.GetListNameSelect(arrSel)
                If arrSel Is Nothing Then Exit Sub

                For i As Integer = 0 To UBound(arrSel)
                    Dim aitemp As CLMObject
                    ker.GetObjectFromName(arrSel(i), aitemp)
                    If aitemp IsNot Nothing Then 'Is the object with the same parent :
                        If aitemp.groupName <> agroup.objectname Then
                            If Not aitemp.isGroup Then
                                If aitemp.objectname <> parentName Then
                                    agroup.GroupAddObject(aitemp.objectname)
                                End If
                            End If
                        End If
                    End If
                Next

                If m_FormBarListElements.UcObjectTree1.GroupMode Then
                    'reaload all as groups have been modified
                    m_FormBarListElements.UcObjectTree1.ReloadAll()
                End If
            End If
        End If
    End Sub

    Private Sub ribSelectRemoveFromGroup_Click(sender As Object, e As EventArgs) Handles ribSelectRemoveFromGroup.Click
        If FormDocument IsNot Nothing Then
            FormDocument.CmdRemoveFromGroup_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The Add to parent and Add to new panel buttons both run this same document action.
    ''' </summary>
    Private Sub ribSelectAddToParent_Click(sender As Object, e As EventArgs) Handles ribSelectAddToParent.Click, ribSelectAddToNewPanel.Click
        FormDocument.AddObjectsInNewPanel()
    End Sub

    ''' <summary>
    ''' This uses the same inside-the-bounds test as the group popup and rebuilds the parent list
    ''' only when the pointer is over the button.
    ''' </summary>
    Private Sub ribSelectAddToParent_MouseOverChanged(sender As Object, e As EventArgs) Handles ribSelectAddToParent.MouseOverChanged
        Dim mousePos As Point = ribSelectAddToParent.PointToClient(Control.MousePosition)
        If mousePos.X >= 0 And mousePos.X < ribSelectAddToParent.Width And mousePos.Y >= 0 And mousePos.Y < ribSelectAddToParent.Height Then
            RefreshParentList()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Add to parent popup the same way as RefreshGroupList: item 0 is kept and one
    ''' Button is appended per object from FormDocument.PopulateParentList, with its object in Tag
    ''' for AddParent_Click. No lock check is made here, so every listed object gets an enabled
    ''' entry with a handler. Exceptions end the rebuild silently.
    ''' </summary>
    Private Sub RefreshParentList()
        If FormDocument IsNot Nothing Then
            Dim ker As CLMKernel = FormDocument.Context.Kernel
            Dim parentMenu As PopupMenu
            parentMenu = ribSelectAddToParent.Popup

            'first, remove all
            Try
                'reset list
                While parentMenu.Items.Count > 1
                    'remove event handler on menu
                    RemoveHandler CType(parentMenu.Items(1), Button).Click, AddressOf AddParent_Click
                    'then remove the item from the list
                    parentMenu.Items.RemoveAt(1)
                End While
                ' PopulateParentList is evaluated again on each hover, so the entries follow the
                ' document's state at that moment.
                For Each obj As CLMObject In FormDocument.PopulateParentList
                    Dim tempb As New Button()
                    tempb.Text = obj.objectname
                    tempb.Tag = obj
                    'add in menu
                    parentMenu.Items.Add(tempb)
                    'affect handler for menu
                    AddHandler tempb.Click, AddressOf AddParent_Click
                Next
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Applies the chosen font to the single selected object when it accepts text toolbar events.
    ''' The combo shows logical font names while the object receives physical ones, so the name is
    ''' converted before the event is raised and the result is converted back for display. When the
    ''' text matches no item, the object's current font is read back and shown, discarding the typed
    ''' text. With zero or several objects selected nothing is sent, but the document still regains
    ''' focus.
    ''' </summary>
    Private Sub ribTextFontCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ribTextFontCombo.SelectedIndexChanged
        If Not m_updatetoolbar Then
            ' Entries containing ----- act as separators, and choosing one jumps back to the first
            ' item instead of applying a font. InStr returns the match position, and any nonzero
            ' position counts as True.
            If InStr(ribTextFontCombo.Text, "-----") Then
                ribTextFontCombo.SelectedIndex = 0
            Else
                If FormDocument IsNot Nothing Then

                    Dim bNeedTextToolbar As Boolean = (FormDocument.Context.Kernel.GetNSelect = 1)

                    If bNeedTextToolbar Then
                        Dim arrsel() As String
                        Dim active As CLMObject
                        FormDocument.Context.Kernel.GetListNameSelect(arrsel)
                        FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), active)
                        If active Is Nothing Then Exit Sub

                        bNeedTextToolbar = active.NeedTextToolbar
                        If Not bNeedTextToolbar Then Exit Sub

                        Dim indexfound As Boolean = False
                        For i As Integer = 0 To ribTextFontCombo.Items.Count - 1
                            ' The comparison ignores case, so typed text abc matches an item ABC.
                            If ribTextFontCombo.Text.ToUpper = CStr(ribTextFontCombo.Items(i)).ToUpper Then
                                Dim newfont As String = RibAcceuilTab.ConvertToPhysicalFontName(ribTextFontCombo.Text)
                                ' m_InEventTextToolbar is True only while the font event is being
                                ' raised.
                                m_InEventTextToolbar = True
                                active.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_FontName, newfont)   'TT_FontName
                                m_InEventTextToolbar = False
                                ribTextFontCombo.Text = RibAcceuilTab.ConvertToLogicalFontName(newfont)
                                indexfound = True
                            End If
                        Next

                        If indexfound = False Then
                            Dim fontname As String
                            active.GetTextToolbarState(CLMObject.LM_EnumTextToolbarEvents.TT_FontName, fontname)
                            Dim fontn As String = RibAcceuilTab.ConvertToLogicalFontName(fontname)
                            ribTextFontCombo.Text = fontn
                        End If
                    End If

                    FormDocument.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' A wait cursor is shown while the font list opens; StateChanged puts the default cursor back
    ''' on the combo's next state change.
    ''' </summary>
    Private Sub ribTextFontCombo_DropDown(sender As Object, e As EventArgs) Handles ribTextFontCombo.DropDown
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub ribTextFontCombo_StateChanged(sender As Object, e As ControlStateChangedEventArgs) Handles ribTextFontCombo.StateChanged
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Toggles underline on the first selected object by reading the current state string and
    ''' raising the opposite. A value of "1" becomes "0", and any other value becomes "1". The
    ''' italic and bold handlers below follow the same pattern.
    ''' </summary>
    Public Sub ribTextUnderline_PressedChanged(sender As Object, e As EventArgs) Handles ribTextUnderline.PressedChanged
        If Not m_updatetoolbar Then
            Dim amenu As CLMObject
            Dim textu As String
            Dim arrsel() As String

            FormDocument.Context.Kernel.GetListNameSelect(arrsel)
            FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
            amenu.GetTextToolbarState(CLMObject.LM_EnumTextToolbarEvents.TT_Underline, textu)
            If textu = "1" Then textu = "0" Else textu = "1"

            m_InEventTextToolbar = True
            amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_Underline, textu)   'TT_Underline
            m_InEventTextToolbar = False
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as underline, using TT_Italic.
    ''' </summary>
    Public Sub ribTextItalic_PressedChanged(sender As Object, e As EventArgs) Handles ribTextItalic.PressedChanged
        If Not m_updatetoolbar Then
            Dim amenu As CLMObject
            Dim texta As String
            Dim arrsel() As String

            FormDocument.Context.Kernel.GetListNameSelect(arrsel)
            FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
            amenu.GetTextToolbarState(CLMObject.LM_EnumTextToolbarEvents.TT_Italic, texta)
            If texta = "1" Then texta = "0" Else texta = "1"

            m_InEventTextToolbar = True
            amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_Italic, texta)   'TT_Italic
            m_InEventTextToolbar = False
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as underline, using TT_Bold.
    ''' </summary>
    Public Sub ribTextBold_PressedChanged(sender As Object, e As EventArgs) Handles ribTextBold.PressedChanged
        If Not m_updatetoolbar Then
            Dim amenu As CLMObject
            Dim textg As String
            Dim arrsel() As String

            FormDocument.Context.Kernel.GetListNameSelect(arrsel)
            FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
            amenu.GetTextToolbarState(CLMObject.LM_EnumTextToolbarEvents.TT_Bold, textg)
            If textg = "1" Then textg = "0" Else textg = "1"
            m_InEventTextToolbar = True
            amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_Bold, textg)   'TT_Bold
            m_InEventTextToolbar = False
        End If
    End Sub

    ''' <summary>
    ''' Each of the four alignment buttons raises TT_JustifyMode with a fixed value: left "0",
    ''' center "1", right "2", justify "3". They set the mode directly rather than toggling it, so a
    ''' press or a release raises the same value.
    ''' </summary>
    Public Sub ribTextAlignLeft_PressedChanged(sender As Object, e As EventArgs) Handles ribTextAlignLeft.PressedChanged
        If Not m_updatetoolbar Then
            Dim amenu As CLMObject
            Dim arrsel() As String
            FormDocument.Context.Kernel.GetListNameSelect(arrsel)
            FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
            m_InEventTextToolbar = True
            amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_JustifyMode, "0")   'TT_JustifyMode
            m_InEventTextToolbar = False
        End If
    End Sub

    Public Sub ribTextAlignCenter_PressedChanged(sender As Object, e As EventArgs) Handles ribTextAlignCenter.PressedChanged
        If Not m_updatetoolbar Then
            Dim amenu As CLMObject
            Dim arrsel() As String
            FormDocument.Context.Kernel.GetListNameSelect(arrsel)
            FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
            m_InEventTextToolbar = True
            amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_JustifyMode, "1")   'TT_JustifyMode
            m_InEventTextToolbar = False
        End If
    End Sub

    Public Sub ribTextAlignRight_PressedChanged(sender As Object, e As EventArgs) Handles ribTextAlignRight.PressedChanged
        If Not m_updatetoolbar Then
            Dim amenu As CLMObject
            Dim arrsel() As String
            FormDocument.Context.Kernel.GetListNameSelect(arrsel)
            FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
            m_InEventTextToolbar = True
            amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_JustifyMode, "2")   'TT_JustifyMode
            m_InEventTextToolbar = False
        End If
    End Sub

    Public Sub ribTextAlignJustify_PressedChanged(sender As Object, e As EventArgs) Handles ribTextAlignJustify.PressedChanged
        If Not m_updatetoolbar Then
            Dim amenu As CLMObject
            Dim arrsel() As String
            FormDocument.Context.Kernel.GetListNameSelect(arrsel)
            FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
            m_InEventTextToolbar = True
            amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_JustifyMode, "3")   'TT_JustifyMode
            m_InEventTextToolbar = False
        End If
    End Sub

    ''' <summary>
    ''' Toggles bullets like the underline button, but it runs on Click, does not check
    ''' m_updatetoolbar and does not set m_InEventTextToolbar around the event.
    ''' </summary>
    Public Sub ribTextBullet_Click(sender As Object, e As EventArgs) Handles ribTextBullet.Click
        Dim amenu As CLMObject
        Dim textb As String
        Dim arrsel() As String
        FormDocument.Context.Kernel.GetListNameSelect(arrsel)
        FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
        amenu.GetTextToolbarState(CLMObject.LM_EnumTextToolbarEvents.TT_Bullet, textb)
        If textb = "1" Then textb = "0" Else textb = "1"
        amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_Bullet, textb)   'TT_Bullet
    End Sub

    ''' <summary>
    ''' Same toggle pattern as bullets, using TT_Number for numbering.
    ''' </summary>
    Public Sub ribTextNumbered_Click(sender As Object, e As EventArgs) Handles ribTextNumbered.Click
        Dim amenu As CLMObject
        Dim textn As String
        Dim arrsel() As String
        FormDocument.Context.Kernel.GetListNameSelect(arrsel)
        FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
        amenu.GetTextToolbarState(CLMObject.LM_EnumTextToolbarEvents.TT_Number, textn)
        If textn = "1" Then textn = "0" Else textn = "1"
        amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_Number, textn)   'TT_Number
    End Sub


    ''' <summary>
    ''' The indent buttons raise TT_IndentMode with "0" for left and "1" for right, without reading
    ''' the current state first.
    ''' </summary>
    Public Sub ribTextIndentLeft_Click(sender As Object, e As EventArgs) Handles ribTextIndentLeft.Click
        Dim amenu As CLMObject
        Dim arrsel() As String
        FormDocument.Context.Kernel.GetListNameSelect(arrsel)
        FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
        amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_IndentMode, "0")   'TT_IndentMode
    End Sub

    Public Sub ribTextIndentRight_Click(sender As Object, e As EventArgs) Handles ribTextIndentRight.Click
        Dim amenu As CLMObject
        Dim arrsel() As String
        FormDocument.Context.Kernel.GetListNameSelect(arrsel)
        FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), amenu)
        amenu.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_IndentMode, "1")   'TT_IndentMode
    End Sub

    ''' <summary>
    ''' Runs only when both a document and its kernel exist.
    ''' </summary>
    Private Sub ribTextNextLink_Click(sender As Object, e As EventArgs) Handles ribTextNextLink.Click
        If FormDocument IsNot Nothing AndAlso FormDocument.Context.Kernel IsNot Nothing Then
            FormDocument.CmdNextLink_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Draws each color item as a swatch plus its name. A 22 by 13 black rectangle is filled first,
    ''' then a 20 by 11 color rectangle inset by one pixel, which leaves a one-pixel black border.
    ''' The name starts at x + 25, just right of the swatch. Errors are shown in a message box
    ''' rather than raised.
    ''' </summary>
    Private Sub ribTextColorCombo_DrawItem(sender As Object, e As DrawComboBoxItemEventArgs) Handles ribTextColorCombo.DrawItem
        Try
            Dim gr As Graphics = e.Graphics
            If e.IsSelected Then e.PaintSelectedBackground() Else e.PaintNormalBackground()
            Dim c As TextColor = ribTextColorCombo.Items.Item(e.ItemIndex)
            Dim br As SolidBrush = New SolidBrush(Color.FromArgb(c.r, c.g, c.b))

            gr.FillRectangle(Brushes.Black, e.Bounds.X + 1, e.Bounds.Y + 1, 22, 13)
            gr.FillRectangle(br, e.Bounds.X + 2, e.Bounds.Y + 2, 20, 11)
            ' The color brush was created here, so it is disposed; the system brush that replaces
            ' it is not.
            br.Dispose()
            br = SystemBrushes.WindowText
            gr.DrawString(c.colorName, ribTextColorCombo.Font, br, e.Bounds.X + 25, e.Bounds.Y + 1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the closed combo's face itself: the background, a swatch of the selected color and
    ''' its name. The painted area is inset one pixel and stops 15 pixels before the right edge, so
    ''' this handler leaves that strip untouched.
    ''' </summary>
    Private Sub ribTextColorCombo_Paint(sender As Object, e As PaintEventArgs) Handles ribTextColorCombo.Paint
        Try
            Dim bounds As Rectangle = New Rectangle(1, 1, ribTextColorCombo.Width - 15, ribTextColorCombo.Height - 2)
            Dim g As Graphics = e.Graphics
            If ribTextColorCombo.Enabled Then
                g.FillRectangle(Brushes.AliceBlue, bounds)
            Else
                ' The disabled state uses a fixed light background color instead of AliceBlue.
                Using backBrush As New SolidBrush(Color.FromArgb(255, 229, 239, 250))
                    g.FillRectangle(backBrush, bounds)
                End Using
            End If

            ' With no current selection, the item at m_oldTextColorSel is shown instead. A value
            ' of -1 means there is no such item, and then only the background is drawn.
            Dim c As TextColor = ribTextColorCombo.SelectedItem
            If c Is Nothing Then
                If m_oldTextColorSel <> -1 Then
                    c = ribTextColorCombo.Items.Item(m_oldTextColorSel)
                Else
                    Return
                End If
            End If
            Dim br As SolidBrush
            If ribTextColorCombo.Enabled Then
                br = New SolidBrush(Color.FromArgb(c.r, c.g, c.b))
            Else
                br = Brushes.Gray
            End If
            g.FillRectangle(br, bounds.X + 4, bounds.Y + 4, 20, bounds.Height - 8)
            g.DrawRectangle(Pens.Black, bounds.X + 3, bounds.Y + 3, 21, bounds.Height - 7)
            ' Brushes.Gray is a shared brush, so only the brush created for the enabled case is
            ' disposed.
            If ribTextColorCombo.Enabled Then
                br.Dispose()
                br = SystemBrushes.WindowText
            Else
                br = Brushes.Gray
            End If
            g.DrawString(c.colorName, ribTextColorCombo.Font, br, bounds.X + 27, bounds.Y + 3)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A typed font name that matches an item, ignoring case, is selected and applied at once by
    ''' calling the SelectedIndexChanged handler directly. Text that matches nothing is left as
    ''' typed and sends nothing.
    ''' </summary>
    Private Sub ribTextFontCombo_TextChanged(sender As Object, e As EventArgs) Handles ribTextFontCombo.TextChanged
        If Not m_updatetoolbar Then
            If ribTextFontCombo.Text <> "" Then
                For i As Integer = 0 To ribTextFontCombo.Items.Count - 1
                    If CStr(ribTextFontCombo.Items(i)).ToUpper = ribTextFontCombo.Text.ToUpper Then
                        ribTextFontCombo.SelectedIndex = i
                        ribTextFontCombo_SelectedIndexChanged(sender, e)
                        Exit Sub
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the font size as it is typed. An exact, case-sensitive match with a list item
    ''' selects that item and defers to SelectedIndexChanged. Otherwise any number from 1 to 250 is
    ''' sent to the single selected text object. Example: 11.5, if not in the list, parses, lies in
    ''' range and is raised as sz.ToString(), while 300, 0.5 or text that does not parse are
    ''' ignored.
    ''' </summary>
    Private Sub ribTextFontSizeCombo_TextChanged(sender As Object, e As EventArgs) Handles ribTextFontSizeCombo.TextChanged
        If Not m_updatetoolbar Then
            If ribTextFontSizeCombo.Text <> "" Then
                For i As Integer = 0 To ribTextFontSizeCombo.Items.Count - 1
                    If CStr(ribTextFontSizeCombo.Items(i)) = ribTextFontSizeCombo.Text Then
                        ribTextFontSizeCombo.SelectedIndex = i
                        ribTextFontSizeCombo_SelectedIndexChanged(sender, e)
                        Exit Sub
                    End If
                Next
                Dim sz As Single
                If Single.TryParse(ribTextFontSizeCombo.Text, sz) Then
                    ' Both bounds are inclusive: 1 and 250 pass, 0.9 and 250.1 do not.
                    If Not (sz < 1.0F Or sz > 250.0F) Then
                        If FormDocument IsNot Nothing Then
                            Dim bNeedTextToolbar As Boolean = (FormDocument.Context.Kernel.GetNSelect = 1)
                            If bNeedTextToolbar Then
                                Dim arrsel() As String
                                Dim active As CLMObject
                                FormDocument.Context.Kernel.GetListNameSelect(arrsel)
                                FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), active)
                                If active Is Nothing Then Exit Sub

                                bNeedTextToolbar = active.NeedTextToolbar
                                If bNeedTextToolbar Then
                                    m_InEventTextToolbar = True
                                    active.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_FontSize, sz.ToString())
                                    m_InEventTextToolbar = False
                                    FormDocument.Focus()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the combo's font size to the single selected object that needs the text toolbar. A
    ''' list match is raised as typed, and the text is then replaced by the item's own spelling.
    ''' Otherwise, text that comes back unchanged after formatting with one decimal is accepted.
    ''' Anything else is replaced by the object's current size.
    ''' </summary>
    Private Sub ribTextFontSizeCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ribTextFontSizeCombo.SelectedIndexChanged
        If Not m_updatetoolbar Then
            If FormDocument IsNot Nothing Then

                Dim bNeedTextToolbar As Boolean = (FormDocument.Context.Kernel.GetNSelect = 1)

                If bNeedTextToolbar Then
                    Dim arrsel() As String
                    Dim active As CLMObject
                    FormDocument.Context.Kernel.GetListNameSelect(arrsel)
                    FormDocument.Context.Kernel.GetObjectFromName(arrsel(0), active)
                    If active Is Nothing Then Exit Sub

                    bNeedTextToolbar = active.NeedTextToolbar
                    If Not bNeedTextToolbar Then Exit Sub

                    'search the index if is in the list
                    Dim indexfound As Boolean = False
                    For i As Integer = 0 To ribTextFontSizeCombo.Items.Count - 1
                        If ribTextFontSizeCombo.Text.ToUpper = CStr(ribTextFontSizeCombo.Items(i)).ToUpper Then
                            m_InEventTextToolbar = True
                            active.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_FontSize, ribTextFontSizeCombo.Text)
                            m_InEventTextToolbar = False
                            ribTextFontSizeCombo.Text = CStr(ribTextFontSizeCombo.Items(i))
                            indexfound = True
                        End If
                    Next

                    If indexfound = False Then
                        ' A failed conversion leaves numbvalue at 0, whose formatted form 0.0
                        ' equals the text only if the text is exactly that.
                        Dim numbvalue As Double = 0
                        Try
                            numbvalue = CDbl(ribTextFontSizeCombo.Text)
                        Catch ex As Exception

                        End Try
                        ' Only one-decimal text that formats back to itself passes: 12.5 gives
                        ' 12.5 and is raised, while 12 formats as 12.0, differs, and falls through
                        ' to reading the object's size. Format uses the current culture's decimal
                        ' separator.
                        If Format(numbvalue, "0.0") = ribTextFontSizeCombo.Text Then
                            active.RaiseTextToolbarEvent(CLMObject.LM_EnumTextToolbarEvents.TT_FontSize, ribTextFontSizeCombo.Text)
                            indexfound = True
                        End If
                    End If

                    If indexfound = False Then
                        Dim fontsz As String
                        active.GetTextToolbarState(CLMObject.LM_EnumTextToolbarEvents.TT_FontSize, fontsz)
                        ' The text is rewritten only when it differs from the size the object
                        ' reports.
                        If ribTextFontSizeCombo.Text <> fontsz Then
                            ribTextFontSizeCombo.Text = fontsz
                        End If
                    End If
                End If
                ' Focus returns to the document even when nothing was sent.
                FormDocument.Focus()
            End If
        End If
    End Sub
End Class
