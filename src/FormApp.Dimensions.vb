' Ribbon handlers on the main form that edit the active document's selected elements through
' FormDocument.Context.Kernel, plus a few preference and ribbon-state handlers. The width, height,
' full-width and auto-height handlers act only when CoreCtx.IsMobile is set and do nothing while
' m_updatetoolbar is True. Each of them reads the selected names, opens an undo property mark,
' pushes each object onto the undo stack before changing it, and has the kernel reflect the
' change. After the loop they re-place the floating boxes and close the mark.
' m_InEventDimensionsToolbar and m_InEventRelativeAlignmentToolbar stay True while these edits
' run.
Imports LMWebCreatorCommon
Imports LMWebCreatorKernelRes11
Imports LMHypAppWRP11
Imports LMHyperCABWrp11
Imports LMHypKernelWrp11
Imports LMHypMMCWrp11
Imports LMHypMenuSystemWRP11
Imports LMHypPageWRP11


Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports CefSharp.WinForms
Imports LitJSON

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form


    'Variables locales


#Region "Raccourcis clavier"

#End Region
#Region "Variables locales"

#End Region

    ''' <summary>
    ''' Acts only when the button becomes pressed; releasing it only clears the in-event flag at the
    ''' end.
    ''' </summary>
    Sub ribRelativeAlignmentCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribRelativeAlignmentCenter.Click
        If ribRelativeAlignmentCenter.Pressed Then
            ' Exits before the in-event flag is set, so no reset is needed on this path.
            If FormDocument.Context.Kernel Is Nothing Then
                Exit Sub
            End If

            Dim classname() As String
            Dim obj As CLMObject
            ' Stays True while the centring runs so toolbar updates raised by the change can tell
            ' they come from this handler. It is cleared before the method returns.
            m_InEventRelativeAlignmentToolbar = True
            Dim RegKeyBase As String
            Dim nePasAfficherInfoCentering As Integer
            Dim bAligner As Boolean = True
            ' GetRegKeyBase fills the per-user base path, and "Environnement" is appended to reach
            ' the settings subkey opened read-only below.
            FormDocument.Context.Kernel.GetRegKeyBase(RegKeyBase)
            RegKeyBase += "Environnement"
            Dim envKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegKeyBase, False)
            ' A missing key leaves the value at 0, and so does a missing value, because
            ' CInt(Nothing) is 0; in both cases the selection check and the possible dialog still
            ' run.
            If envKey IsNot Nothing Then nePasAfficherInfoCentering = CInt(envKey.GetValue("NePasAfficherInfoCentering"))
            If nePasAfficherInfoCentering = 0 Then
                FormDocument.Context.Kernel.GetListNameSelect(classname)
                ' With no selection the flag has to be cleared here, because this exit skips the
                ' reset at the end of the method.
                If classname Is Nothing Then
                    m_InEventRelativeAlignmentToolbar = False
                    Exit Sub
                End If
                Dim bSeveralElementsSelectedInSameGroup As Boolean = False
                ' The loop stops at the first selected element whose parent holds more than one
                ' child; elements without a parent never set the flag.
                For Each strname As String In classname
                    FormDocument.Context.Kernel.GetObjectFromName(strname, obj)
                    Dim objContainer As CLMObject = CType(obj.GetParentObject(), CLMObject)
                    If objContainer IsNot Nothing Then
                        If objContainer.ChildCount() > 1 Then
                            bSeveralElementsSelectedInSameGroup = True
                            Exit For
                        End If
                    End If
                Next

                ' The dialog appears only in that case, and only a Yes result lets the alignment
                ' run; in every other case bAligner stays True.
                If bSeveralElementsSelectedInSameGroup Then
                    Dim dlgRelativeAlignment As New FormDYK_Centering(FormDocument.Context.Kernel)
                    bAligner = (dlgRelativeAlignment.ShowDialog(Me) = System.Windows.Forms.DialogResult.Yes)
                End If
            End If
            If bAligner Then
                UpdateParentAlignment(2)
            End If
        End If
        m_InEventRelativeAlignmentToolbar = False
    End Sub

    Private Sub ribDimensionsFullWidth_Click(sender As Object, e As EventArgs) Handles ribDimensionsFullWidth.Click
        If m_updatetoolbar Then Exit Sub
        If FormDocument.Context.Kernel Is Nothing Then Exit Sub

        If CoreCtx.IsMobile Then
            Dim classname() As String
            Dim obj As CLMObject
            Call FormDocument.Context.Kernel.GetListNameSelect(classname)
            If classname Is Nothing Then Exit Sub
            ' Opens the undo mark that brackets all the per-object pushes; the matching
            ' UndoPropertyMarkEnd runs after the loop.
            FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)
            For Each strname As String In classname
                Call FormDocument.Context.Kernel.GetObjectFromName(strname, obj)
                m_InEventDimensionsToolbar = True
                ' The object is pushed before any property changes, so the pushed state is the one
                ' from before the edit.
                Call FormDocument.Context.Kernel.PushUndoModifyObject(obj, True)
                Dim bFullwidthCurValue As Boolean
                bFullwidthCurValue = ribDimensionsFullWidth.Pressed
                Try
                    Dim newW As Integer
                    Dim newX As Integer
                    Dim newY As Integer
                    ' When switched on, the element moves to x = 0 and takes its width from the
                    ' kernel's GetWH. The current w and h are kept in prev_w and prev_h so that
                    ' switching off can restore them.
                    If bFullwidthCurValue Then ' If the input box becomes not editable, we copy the w in prev_w and will use prev_w as value
                        newX = 0
                        newY = obj.y
                        Dim CurH As Integer
                        FormDocument.Context.Kernel.GetWH(newW, CurH)
                        CurH = obj.h
                        obj.prev_h = obj.h
                        obj.prev_w = obj.w
                    Else
                        newX = obj.x
                        newY = obj.y
                        newW = obj.prev_w
                    End If

                    obj.IsFullWidth = bFullwidthCurValue
                    obj.x = newX
                    obj.y = newY
                    obj.w = newW
                    ' An exception for one object skips the rest of its update silently, and the
                    ' loop goes on to the next selected object.
                    FormDocument.Context.Kernel.ReflectSizeChange(obj.objectname)
                Catch
                End Try
            Next
            FormDocument.Context.Kernel.PlaceFloatingBoxs()
            FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
            m_InEventDimensionsToolbar = False
        End If
    End Sub

    Private Sub ribWidth_ValueChanged(sender As Object, e As EventArgs) Handles ribWidth.ValueChanged
        If m_updatetoolbar Then Exit Sub
        If FormDocument.Context.Kernel Is Nothing Then Exit Sub

        If CoreCtx.IsMobile Then
            Dim classname() As String
            Dim obj As CLMObject
            FormDocument.Context.Kernel.GetListNameSelect(classname)
            If classname Is Nothing Then Exit Sub
            FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)

            For Each strname As String In classname
                FormDocument.Context.Kernel.GetObjectFromName(strname, obj)
                m_InEventDimensionsToolbar = True
                FormDocument.Context.Kernel.PushUndoModifyObject(obj, True)
                ' The new width comes from the NumericUpDown that raised the event, truncated to
                ' Integer.
                Dim newWidth As Integer = Convert.ToInt32(CType(sender, Elegant.Ui.NumericUpDown).Value)
                ' Maximised elements are skipped, but only after they have been pushed onto the
                ' undo stack above.
                If obj.IsMaximize Then Continue For
                Try
                    Dim x As Integer, y As Integer, w As Integer, h As Integer
                    ' Converts the element's geometry to full size with zero inputs, then back
                    ' with the new full-size width. The w it returns is the element width stored
                    ' below; x, y and h are not written back.
                    obj.CalculElementToFullSize(0, 0, 0, 0, x, y, w, h)
                    obj.CalculFullSizeToElement(x, y, newWidth, h, x, y, w, h)
                    obj.w = w
                    FormDocument.Context.Kernel.ReflectSizeChange(obj.objectname)
                Catch
                    ' On failure the message is shown and the remaining objects are left
                    ' unchanged. Objects already resized keep their new width, and the undo mark
                    ' is still closed after the loop.
                    MsgBox(AppCtx.ResManString.GetString("RES_GENERAL_BAD_WIDTH"), MsgBoxStyle.Exclamation, AppCtx.ResManString.GetString("RES_ERROR"))
                    Exit For
                End Try
            Next
            FormDocument.Context.Kernel.PlaceFloatingBoxs()
            FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
            m_InEventDimensionsToolbar = False
        End If
    End Sub

    Private Sub ribHeight_ValueChanged(sender As Object, e As EventArgs) Handles ribHeight.ValueChanged
        If m_updatetoolbar Then Exit Sub
        If FormDocument.Context.Kernel Is Nothing Then Exit Sub

        If CoreCtx.IsMobile Then
            Dim classname() As String
            Dim obj As CLMObject
            Call FormDocument.Context.Kernel.GetListNameSelect(classname)
            If classname Is Nothing Then Exit Sub
            FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)
            For Each strname As String In classname
                Call FormDocument.Context.Kernel.GetObjectFromName(strname, obj)
                m_InEventDimensionsToolbar = True
                Call FormDocument.Context.Kernel.PushUndoModifyObject(obj, True)
                ' Same flow as the width handler, with the height taken from the sender control.
                Dim newHeight As Integer = Convert.ToInt32(CType(sender, Elegant.Ui.NumericUpDown).Value)
                If obj.IsMaximize Then Continue For
                Try
                    Dim x As Integer, y As Integer, w As Integer, h As Integer
                    obj.CalculElementToFullSize(0, 0, 0, 0, x, y, w, h)
                    obj.CalculFullSizeToElement(x, y, w, newHeight, x, y, w, h)
                    obj.h = h
                    FormDocument.Context.Kernel.ReflectSizeChange(obj.objectname)
                    ' Floating elements re-place the floating boxes at once, so later objects in
                    ' the same loop see updated positions. The call after the loop runs in every
                    ' case.
                    If obj.floating <> 0 Then
                        FormDocument.Context.Kernel.PlaceFloatingBoxs()
                    End If
                Catch
                    ' As with width, the first failure shows the message and stops the loop
                    ' without undoing earlier objects.
                    MsgBox(AppCtx.ResManString.GetString("RES_GENERAL_BAD_HEIGHT"), MsgBoxStyle.Exclamation, AppCtx.ResManString.GetString("RES_ERROR"))
                    Exit For
                End Try
            Next
            FormDocument.Context.Kernel.PlaceFloatingBoxs()
            FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
            m_InEventDimensionsToolbar = False
        End If
    End Sub

    Private Sub ribDimensionsAutoHeight_Click(sender As Object, e As EventArgs) Handles ribDimensionsAutoHeight.Click
        If m_updatetoolbar Then Exit Sub
        If FormDocument.Context.Kernel Is Nothing Then Exit Sub

        If CoreCtx.IsMobile Then
            Dim classname() As String
            Dim obj As CLMObject
            Call FormDocument.Context.Kernel.GetListNameSelect(classname)
            If classname Is Nothing Then Exit Sub
            FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)
            For Each strname As String In classname
                Call FormDocument.Context.Kernel.GetObjectFromName(strname, obj)
                m_InEventDimensionsToolbar = True
                Call FormDocument.Context.Kernel.PushUndoModifyObject(obj, True)
                Dim bAutoheightCurValue As Boolean
                ' Every selected object gets the button's state, not a toggle of its own value.
                bAutoheightCurValue = ribDimensionsAutoHeight.Pressed
                Try
                    obj.autoheight = bAutoheightCurValue
                    ' The property change is reflected first and then the size change.
                    FormDocument.Context.Kernel.ReflectPropertyChange(obj.objectname)
                    FormDocument.Context.Kernel.ReflectSizeChange(obj.objectname)
                Catch
                End Try
            Next
            FormDocument.Context.Kernel.PlaceFloatingBoxs()
            FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)
            m_InEventDimensionsToolbar = False
        End If
    End Sub

    Private Sub ribSelectAddToParent_ButtonClick(sender As Object, e As EventArgs) Handles ribSelectAddToParent.ButtonClick
        If m_updatetoolbar Then Exit Sub
        ' Also suppressed while m_updatetoolbar is set, like the dimension handlers.
        FormDocument.AddSelectionToHigherContainerElement()
    End Sub

    Private Sub ribSelectionNestingModeActive_PressedChanged(sender As Object, e As EventArgs) Handles ribSelectionNestingModeActive.PressedChanged
        If m_preference Is Nothing Then Exit Sub

        If ribSelectionNestingModeActive.Pressed Then
            ' -1 is stored for pressed, matching the Integer value of a VB True, and 0 otherwise.
            m_preference.NestingModeActive = -1
        Else
            m_preference.NestingModeActive = 0
        End If
        ' The preference is saved before being applied, then pushed to the kernel of every open
        ' FormDocument child. Other MDI child types are skipped.
        m_preference.Save()

        Dim i As Integer
        For i = 0 To Me.MdiChildren.Length - 1
            If TypeOf (Me.MdiChildren(i)) Is FormDocument Then
                m_preference.SetKenelPreference(CType(Me.MdiChildren(i), FormDocument).m_kernel)
            End If
        Next
    End Sub


    Private Sub ribObjMouseDown(sender As Object, e As EventArgs) Handles ribObjPopup.MouseDown,
        ribObjWeb.MouseDown, ribObjForm.MouseDown, ribObjCloudElement.MouseDown, ribObjGoogleTranslate.MouseDown,
        ribObjCalendarDeprecated.MouseDown, ribObjFacebook.MouseDown, ribObjTwitter.MouseDown, ribObjDiaporama.MouseDown,
        ribObjLabel.MouseDown, ribObjGallery.MouseDown, ribObjFormFieldDeprecated.MouseDown, ribObjMenuDeprecated.MouseDown,
        ribObjBlogDeprecated.MouseDown, ribObjGalleryDeprecated.MouseDown, ribObjFormDeprecated.MouseDown, ribObjVideo.MouseDown,
        ribObjText.MouseDown, ribObjPanel.MouseDown, ribObjIFrame.MouseDown, ribObjLine.MouseDown, ribObjHeader.MouseDown,
        ribObjFooter.MouseDown, ribObjPaypal.MouseDown, ribObjMenu.MouseDown, ribObjButtonOld.MouseDown, ribObjYoutube.MouseDown,
        ribObjButton.MouseDown, ribObjGoogleMap.MouseDown, ribObjNavBar.MouseDown, ribObjListView.MouseDown, ribObjSound.MouseDown,
        ribObjBox.MouseDown, ribObjImage.MouseDown, ribObjTabCtl.MouseDown, ribObjBlog.MouseDown, ribObjAccordion.MouseDown,
        ribObjMessage.MouseDown

        ' Stays True while a mouse button is held on any of the element-insertion buttons listed
        ' here.
        m_ribObjMouseDown = True
    End Sub

    Private Sub ribObjMouseUp(sender As Object, e As EventArgs) Handles ribObjPopup.MouseUp,
        ribObjWeb.MouseUp, ribObjForm.MouseUp, ribObjCloudElement.MouseUp, ribObjGoogleTranslate.MouseUp,
        ribObjCalendarDeprecated.MouseUp, ribObjFacebook.MouseUp, ribObjTwitter.MouseUp, ribObjDiaporama.MouseUp,
        ribObjLabel.MouseUp, ribObjGallery.MouseUp, ribObjFormFieldDeprecated.MouseUp, ribObjMenuDeprecated.MouseUp,
        ribObjBlogDeprecated.MouseUp, ribObjGalleryDeprecated.MouseUp, ribObjFormDeprecated.MouseUp, ribObjVideo.MouseUp,
        ribObjText.MouseUp, ribObjPanel.MouseUp, ribObjIFrame.MouseUp, ribObjLine.MouseUp, ribObjHeader.MouseUp,
        ribObjFooter.MouseUp, ribObjPaypal.MouseUp, ribObjMenu.MouseUp, ribObjButtonOld.MouseUp, ribObjYoutube.MouseUp,
        ribObjButton.MouseUp, ribObjGoogleMap.MouseUp, ribObjNavBar.MouseUp, ribObjListView.MouseUp, ribObjSound.MouseUp,
        ribObjBox.MouseUp, ribObjImage.MouseUp, ribObjTabCtl.MouseUp, ribObjBlog.MouseUp, ribObjAccordion.MouseUp,
        ribObjMessage.MouseUp

        ' Cleared on release from the same set of buttons, so it reflects only the most recent
        ' press.
        m_ribObjMouseDown = False
    End Sub

    ''' <summary>
    ''' Empty handler.
    ''' </summary>
    Private Sub ribFormApp_ApplicationButtonClick(sender As Object, e As EventArgs) Handles ribFormApp.ApplicationButtonClick
    End Sub

    Private Sub BackstageView1_VisibleChanged(sender As Object, e As EventArgs) Handles BackstageView1.VisibleChanged
        ' Showing or hiding the backstage view reruns the MDI child activation logic.
        FormApp_MdiChildActivate(sender, e)
    End Sub

    Private Sub ribAutoSave_CheckedChanged(sender As Object, e As EventArgs) Handles ribAutoSave.CheckedChanged
        ' Saved as the Boolean's string form, "True" or "False", before the autosave timer is
        ' started or stopped to match.
        Call m_preference.SaveSetting("AutoSave", ribAutoSave.Checked.ToString)
        If ribAutoSave.Checked Then
            timerAutosave.Start()
        Else
            timerAutosave.Stop()
        End If
    End Sub

End Class
