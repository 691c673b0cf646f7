Imports System.Drawing.Imaging
Imports System.Text
Imports LMWebCreatorCommon.Forms
Imports LMWebCreatorKernelRes11
Imports Elegant.Ui
Imports LMWebCreatorCommon
Imports KernManage

Partial Public Class FormApp
    Inherits System.Windows.Forms.Form


#Region "Method"


    ''' <summary>
    '''   Evènement permettant de changer la couleur du texte de l'objet sélectionné.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribTextColorCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribTextColorCombo.SelectedIndexChanged
        Dim newColor As System.Drawing.Color
        Dim names As String() = Nothing
        Dim obj As LMHypKernelWrp11.CLMObject = Nothing

        ' The change is ignored while m_updatetoolbar is set, when the combo has no selection
        ' (-1), or when no document is open.
        If Not m_updatetoolbar AndAlso ribTextColorCombo.SelectedIndex <> -1 AndAlso Me.FormDocument IsNot Nothing Then

            Dim kernel As LMHypKernelWrp11.CLMKernel = Me.FormDocument.Context.Kernel
            ' Every combo item must be a TextColor, or this CType throws.
            Dim selectedColor As TextColor = CType(ribTextColorCombo.SelectedItem, TextColor)
            Dim needToolbar As Boolean

            ' Item 16 opens the colour chooser, seeded with that item's own r, g and b. If the
            ' chooser returns False, the item's colour is sent unchanged.
            If ribTextColorCombo.SelectedIndex = 16 Then
                Dim util As LMWebCreatorKernelRes11.Util = New LMWebCreatorKernelRes11.Util()
                ' FromArgb with three arguments builds an opaque colour. Each component must be in
                ' 0 to 255, or it throws ArgumentException.
                Dim currentColor As System.Drawing.Color = System.Drawing.Color.FromArgb(selectedColor.r, selectedColor.g, selectedColor.b)
                If util.ChooseColor(kernel, Me, currentColor, newColor) Then
                    ' Only the red, green and blue of the chosen colour are kept; its alpha is
                    ' dropped.
                    selectedColor.r = newColor.R
                    selectedColor.g = newColor.G
                    selectedColor.b = newColor.B
                End If
            End If

            ' The colour is sent only when exactly one object is selected. With none or several
            ' selected, nothing is sent, but focus still goes back to the document below.
            needToolbar = (Me.FormDocument.Context.Kernel.GetNSelect() = 1)
            If needToolbar Then
                Me.FormDocument.Context.Kernel.GetListNameSelect(names)
                ' With exactly one object selected, names(0) is that object's name.
                Me.FormDocument.Context.Kernel.GetObjectFromName(names(0), obj)
                If obj Is Nothing Then
                    needToolbar = False
                Else
                    needToolbar = obj.NeedTextToolbar
                End If
                ' Objects without a text toolbar leave here, before the document gets focus back.
                If Not needToolbar Then
                    Exit Sub
                End If

                ' m_InEventTextToolbar is public and is True only for the duration of this call.
                ' Code reached from RaiseTextToolbarEvent can use it to tell that the change came
                ' from this combo.
                m_InEventTextToolbar = True
                ' The payload is the three decimal components joined by commas. For example, red
                ' 255, green 0 and blue 128 gives "255,0,128".
                obj.RaiseTextToolbarEvent(4, CStr(selectedColor.r) & "," & CStr(selectedColor.g) & "," & CStr(selectedColor.b))
                m_InEventTextToolbar = False
            End If

            Me.FormDocument.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'une balise header.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjHeader.Click
        ' A real click (e not Nothing) gets through only after m_ribObjMouseDown has been set. A
        ' direct call with e = Nothing skips this check. Every insert handler below opens with the
        ' same guard. "And" evaluates both sides, which does no harm because neither side has side
        ' effects.
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        ' The flag is cleared at once, so one press inserts at most one object. A second Click
        ' without a new press is dropped by the guard above.
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Dim pageHeaderCount As Int32 = 0
            Dim pageFooterCount As Int32 = 0
            Me.FormDocument.Context.Kernel.GetHeaderFooterCount(pageHeaderCount, pageFooterCount)

            ' A page takes a single header. When the kernel already counts one, the user is warned
            ' and nothing is added.
            If (pageHeaderCount = 1) Then
                MessageBox.Show(Me, AppCtx.ResManString.GetString("RES_HEADER_ALREADY_EXIST"), "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' ajouter action "ajouter un objet" a la playlist
            Dim objectClicked As String() = New String() {"Page"}
            ' The selection is replaced by the page alone before the add, so the add call never
            ' runs against the user's current selection.
            Me.FormDocument.Context.Kernel.SetListNameSelect(objectClicked)

            Me.Name = Me.FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMHeader")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(Me.Name)

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'une balise footer.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjFooter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjFooter.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Dim pageHeaderCount As Int32 = 0
            Dim pageFooterCount As Int32 = 0
            Me.FormDocument.Context.Kernel.GetHeaderFooterCount(pageHeaderCount, pageFooterCount)

            ' Same rule for footers, read from the second count.
            If (pageFooterCount = 1) Then
                MessageBox.Show(Me, AppCtx.ResManString.GetString("RES_FOOTER_ALREADY_EXIST"), "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' ajouter action "ajouter un objet" a la playlist
            Dim objectClicked As String() = New String() {"Page"}
            Me.FormDocument.Context.Kernel.SetListNameSelect(objectClicked)

            Me.Name = Me.FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMFooter")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(Me.Name)

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'une balise navbar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjNavBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjNavBar.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Dim lm_exe_name As String = Me.FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMjQNavbar")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'une balise listview.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjListView.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Dim lm_exe_name As String = Me.FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMjQListView")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un label.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjLabel.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then
            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMLABEL")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)
            ' Keyboard focus goes back to the design panel after the insert.
            FormDocument.panelPlay.Focus()
        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag text.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjText.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' This delegates to the document's own menu handler. The arguments are Nothing because
            ' this is a direct call, not a raised event.
            Me.FormDocument.MenuItemAddText_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag image.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjImage.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddImage_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjButton.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddButton_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub


    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'une balise menu système
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjMenuDeprecated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjMenuDeprecated.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddMenuSystemDeprecated_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'une balise menu système
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjMenu.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMSimpleMenu")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag panel.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjPanel.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMPANEL")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un objet box (dessin dynamique).
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjBox.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddBox_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag div.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjWeb.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddWebObject_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag google translate.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjGoogleTranslate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjGoogleTranslate.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMGOOGLETRANSLATE")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag form. Obsolete
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjFormDeprecated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjFormDeprecated.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddFormDeprecated_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub


    Private Sub ribObjForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjForm.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' Mobile projects get an LMFORMW object and all others get LMSimpleForm. Both paths
            ' register the new name and refocus the design panel.
            If LMWebCreatorCommon.CoreCtx.IsMobile Then

                ' ajouter action "ajouter un objet" a la playlist
                Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMFORMW")

                '' ajoute l'objet a la liste des objets de la fenetre
                m_FormBarListElements.AddElement(lm_exe_name)

                Me.FormDocument.panelPlay.Focus()

            Else

                ' ajouter action "ajouter un objet" a la playlist
                Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMSimpleForm")

                '' ajoute l'objet a la liste des objets de la fenetre
                m_FormBarListElements.AddElement(lm_exe_name)

                Me.FormDocument.panelPlay.Focus()

            End If

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag gallery photo.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjGalleryPhoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjGallery.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMServicePhotogallery")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un diaporama.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjDiaporama_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjDiaporama.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' Everything from here to UndoPropertyMarkEnd sits between one pair of undo marks: the
            ' new object, its first slide and the new selection. Any exit added in between must
            ' still reach UndoPropertyMarkEnd.
            Me.FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMDiaporama")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Dim kernelManage As CKernelManage = New CKernelManage()
            ' The kernel object is looked up by the name the add call returned and used as an
            ' OBJDiaporama. The add must have produced that type, or AddNewSlide cannot be called
            ' on it.
            Dim LMDiaporama_slides As LMDiaporama.OBJDiaporama = kernelManage.GetManageObjectFromName(Me.FormDocument.Context.Kernel, lm_exe_name)
            Dim id_slider As System.Int32
            ' A new slideshow starts with one slide.
            id_slider = LMDiaporama_slides.AddNewSlide()

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            ' Selectionne l'objet cree
            Me.FormDocument.Context.Kernel.SelectObjectByName(lm_exe_name)

            Me.FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'une video youtube.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjYoutube_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjYoutube.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMYoutube")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag blog.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjBlog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjBlog.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMServiceBlog")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub


    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un objet cloud element.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjCloudElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjCloudElement.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMServiceCloudElement")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag facebook.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjFacebook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjFacebook.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMFacebook")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag twitter.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjTwitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjTwitter.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMTwitter")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag button ancienne version.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjButtonOld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjButtonOld.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMBut")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag formfield.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjFormFieldDeprecated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjFormFieldDeprecated.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddFormFieldDeprecated_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag  google map.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjGoogleMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjGoogleMap.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMGOOGLEMAP")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag sound.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjSound.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddSound_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag flv.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjVideo.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddFLV_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'une galerie.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjGalleryDeprecated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjGalleryDeprecated.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddGalerieDeprecated_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'une balise message.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjMessage.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then
            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMMSG")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag calendar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjCalendarDeprecated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjCalendarDeprecated.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddBlogCalendarDeprecated_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub
    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag blog.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjBlogDeprecated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjBlogDeprecated.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddBlogDeprecated_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant création d'un objet tabctl.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjTabCtl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjTabCtl.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' Same undo bracket as the slideshow: the tab control, its first tab and the new
            ' selection are recorded between one Begin/End pair.
            Me.FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMTABCTL")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Dim kernelManage As CKernelManage = New CKernelManage()
            Dim LMNewTabCtl As LMTabCtl.OBJTabCtl = kernelManage.GetManageObjectFromName(Me.FormDocument.Context.Kernel, lm_exe_name)
            Dim id_newTab As System.Int32
            ' A new tab control starts with one tab.
            id_newTab = LMNewTabCtl.AddNewTab()

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            ' Selectionne l'objet cree
            Me.FormDocument.Context.Kernel.SelectObjectByName(lm_exe_name)

            Me.FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant création d'un objet accordion
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjAccordion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjAccordion.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' Same undo bracket again: the accordion, its first section and the selection sit
            ' between one Begin/End pair.
            Me.FormDocument.Context.Kernel.UndoPropertyMarkBegin(False)

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMACCORDION")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Dim kernelManage As CKernelManage = New CKernelManage()
            Dim LMAccordion As LMAccordion.OBJAccordion = kernelManage.GetManageObjectFromName(Me.FormDocument.Context.Kernel, lm_exe_name)
            Dim id_newTab As System.Int32
            ' A new accordion starts with one section, added through AddNewTab.
            id_newTab = LMAccordion.AddNewTab()

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            ' Selectionne l'objet cree
            Me.FormDocument.Context.Kernel.SelectObjectByName(lm_exe_name)


            Me.FormDocument.Context.Kernel.UndoPropertyMarkEnd(False)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant création d'un ifram
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjIFrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjIFrame.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMIFRAME")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant d'ajouter une ligne
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjLine.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemAddLine_Click(Nothing, Nothing)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub


    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag Popup
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjPopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjPopup.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMPOPUP")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    '''   Evènement permettant de renvoyer le code permettant l'ajout d'un tag paypal.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ribObjPaypal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjPaypal.Click
        If e IsNot Nothing And m_ribObjMouseDown = False Then
            Exit Sub
        End If
        m_ribObjMouseDown = False

        If (Me.FormDocument IsNot Nothing) Then

            ' ajouter action "ajouter un objet" a la playlist
            Dim lm_exe_name As String = FormDocument.Context.Kernel.AddObjectNoDlgDim0("LMPAYPAL")

            '' ajoute l'objet a la liste des objets de la fenetre
            m_FormBarListElements.AddElement(lm_exe_name)

            Me.FormDocument.panelPlay.Focus()

        End If

    End Sub

    ''' <summary>
    ''' This sub has no Handles clause, so it runs only where it is attached with AddHandler or
    ''' called directly.
    ''' </summary>
    Public Sub ribHomeUndo_Click(sender As System.Object, e As System.EventArgs)
        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemUndo_Click(Nothing, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Shared by the Home and Selection cut buttons, just as copy and delete below are shared.
    ''' </summary>
    Public Sub ribHomeCut_Click(sender As System.Object, e As System.EventArgs) Handles ribHomeCut.Click, ribSelectionCut.Click
        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemCut_Click(Nothing, Nothing)

        End If

    End Sub
    Public Sub ribHomeCopy_Click(sender As System.Object, e As System.EventArgs) Handles ribHomeCopy.Click, ribSelectionCopy.Click
        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemCopy_Click(Nothing, Nothing)


        End If

    End Sub
    Public Sub ribHomePaste_Click(sender As System.Object, e As System.EventArgs) Handles ribHomePaste.Click
        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemPaste_Click(Nothing, Nothing)

        End If

    End Sub
    Public Sub ribHomeDelete_Click(sender As System.Object, e As System.EventArgs) Handles ribHomeDelete.Click, ribSelectDelete.Click
        ' Deletion happens only while the document window or the object tree holds focus. Anywhere
        ' else the click does nothing. "Or" evaluates both sides, so m_FormBarListElements must
        ' exist whenever a document is open.
        If (Me.FormDocument IsNot Nothing AndAlso (Me.FormDocument.ContainsFocus Or m_FormBarListElements.UcObjectTree1.ContainsFocus)) Then

            Me.FormDocument.MenuItemDelete_Click(Nothing, Nothing)

        End If

    End Sub
    Public Sub ribHomeSelectAll_Click(sender As System.Object, e As System.EventArgs) Handles ribHomeSelectAll.Click
        If (Me.FormDocument IsNot Nothing) Then

            Me.FormDocument.MenuItemSelectAll_Click(Nothing, Nothing)

        End If

    End Sub

    Private Sub ribHomeRefresh_Click(sender As Object, e As EventArgs) Handles ribHomeRefresh.Click
        If Me.FormDocument IsNot Nothing Then
            Dim kernel As LMHypKernelWrp11.CLMKernel

            kernel = Me.FormDocument.Context.Kernel
            If kernel IsNot Nothing Then
                ' Page objects are rebuilt in the kernel, then every visible node of the object
                ' tree is redrawn. Reload, below, goes through the document's own refresh command
                ' instead.
                kernel.RegenerateObjects()
                Me.m_FormBarListElements.UcObjectTree1.RefreshVisibleNodes(ThumbnailRefreshOptions.AllItems, False)
            End If
        End If
    End Sub

    Private Sub ribHomeReload_Click(sender As Object, e As EventArgs) Handles ribHomeReload.Click
        If Me.FormDocument IsNot Nothing Then

            ' Reload is handed to the document's refresh menu handler, with no kernel call made
            ' here.
            Me.FormDocument.MenuItemRefresh_Click(Nothing, Nothing)

        End If
    End Sub

    Private Sub ribHomePageWeight_Click(sender As Object, e As EventArgs) Handles ribHomePageWeight.Click
        ' The page weight dialog opens only when the kernel reports the page as saved. Otherwise
        ' the click does nothing and shows no message.
        If Me.FormDocument IsNot Nothing AndAlso Me.FormDocument.Context.Kernel.IsSave() Then
            Dim formPageWeight As FormDownloadTime
            formPageWeight = New FormDownloadTime(Me.FormDocument.Context.Kernel)
            formPageWeight.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
            formPageWeight.Dispose()
        End If
    End Sub
    Private Sub ribHomeCustomCode_ButtonClick(sender As Object, e As EventArgs) Handles ribHomeCustomCode.Click
        If Me.FormDocument IsNot Nothing Then

            Dim kernel As LMHypKernelWrp11.CLMKernel
            kernel = Me.FormDocument.Context.Kernel

            If kernel IsNot Nothing Then
                Dim formEditCode As FormEditCode = New FormEditCode(kernel)
                formEditCode.ShowDialog()
                formEditCode.Dispose()
            End If
        End If
    End Sub

    Private Sub ribHomeGridVisible_PressedChanged(sender As Object, e As EventArgs) Handles ribHomeGridVisible.PressedChanged
        If ribHomeGridVisible.Pressed Then
            ' -1 for pressed and 0 for released, the integer values of Visual Basic True and
            ' False.
            m_preference.GridVisible = -1
        Else
            m_preference.GridVisible = 0
        End If
        ' The preference is saved first, then copied into the kernel of every open FormDocument.
        ' MDI children of any other type are skipped.
        m_preference.Save()
        Dim i As Integer
        For i = 0 To Me.MdiChildren.Length - 1
            If TypeOf Me.MdiChildren(i) Is FormDocument Then
                m_preference.SetKenelPreference(CType(Me.MdiChildren(i), FormDocument).m_kernel)
                ' The panel is repainted so the grid shows or hides at once.
                CType(Me.MdiChildren(i), FormDocument).panelPlay.Refresh()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike the visibility toggle, this one updates each kernel without repainting any panel.
    ''' </summary>
    Private Sub ribHomeGridActive_PressedChanged(sender As Object, e As EventArgs) Handles ribHomeGridActive.PressedChanged
        If ribHomeGridActive.Pressed Then
            m_preference.GridActive = -1
        Else
            m_preference.GridActive = 0
        End If
        m_preference.Save()
        Dim i As Integer
        For i = 0 To Me.MdiChildren.Length - 1
            If TypeOf Me.MdiChildren(i) Is FormDocument Then
                m_preference.SetKenelPreference(CType(Me.MdiChildren(i), FormDocument).m_kernel)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The width is applied when the box loses focus, not on each keystroke. The method named
    ''' TextChanged is called only from here.
    ''' </summary>
    Private Sub ribHomeGridWidth_LostFocus(sender As Object, e As EventArgs) Handles ribHomeGridWidth.LostFocus
        ribHomeGridWidth_TextChanged()
    End Sub

    Private Sub ribHomeGridWidth_TextChanged()
        Dim w As Integer

        ' The width must parse as an Int32 of at least 1. Input such as "0", "-5", "abc" or a
        ' value above Int32.MaxValue puts the stored GridW back in the box, while " 24 " is
        ' accepted as 24. When parsing fails w is 0, so the second test holds as well.
        If Not Int32.TryParse(ribHomeGridWidth.Text, w) Or w < 1 Then
            ribHomeGridWidth.Text = m_preference.GridW.ToString()
        Else
            ' The width is stored and saved, then pushed into the kernel of each open document and
            ' repainted, in the same order as the grid toggles.
            m_preference.GridW = w
            m_preference.Save()
            Dim i As Integer
            For i = 0 To Me.MdiChildren.Length - 1
                If TypeOf Me.MdiChildren(i) Is FormDocument Then
                    m_preference.SetKenelPreference(CType(Me.MdiChildren(i), FormDocument).m_kernel)
                    CType(Me.MdiChildren(i), FormDocument).panelPlay.Refresh()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The height, too, is applied only on leaving the box.
    ''' </summary>
    Private Sub ribHomeGridHeight_LostFocus(sender As Object, e As EventArgs) Handles ribHomeGridHeight.LostFocus
        ribHomeGridHeight_TextChanged()
    End Sub

    Private Sub ribHomeGridHeight_TextChanged()
        Dim h As Integer

        ' Same rule as the width: an integer of at least 1, otherwise the stored GridH goes back
        ' in the box.
        If Not Int32.TryParse(ribHomeGridHeight.Text, h) Or h < 1 Then
            ribHomeGridHeight.Text = m_preference.GridH.ToString()
        Else
            m_preference.GridH = h
            m_preference.Save()
            Dim i As Integer
            For i = 0 To Me.MdiChildren.Length - 1
                If TypeOf Me.MdiChildren(i) Is FormDocument Then
                    m_preference.SetKenelPreference(CType(Me.MdiChildren(i), FormDocument).m_kernel)
                    CType(Me.MdiChildren(i), FormDocument).panelPlay.Refresh()
                End If
            Next
        End If
    End Sub

#End Region 'Method

#Region "Variables"

#End Region 'Variables


End Class
