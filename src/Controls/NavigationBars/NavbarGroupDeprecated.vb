' Adds page elements from a group of navigation-bar items. Each working item's click asks the
' kernel to create an object of a fixed kind without a dialog, records the returned ID in the
' form's element list and returns focus to the play panel. The items share a press flag on the
' FormApp given to Initialize: MouseDown raises it, MouseUp lowers it, and a click does work only
' when it is lowered. Initialize must run before any item is pressed or clicked, since every
' handler reads the stored FormApp.
Imports Elegant.Ui
Imports LMWebCreatorCommon.Context

Namespace Controls.NavigationBars
    Partial Friend Class NavbarGroupDeprecated
        Inherits NavigationBarGroup

        'Construction / initialisation
        Public Sub New()

            ' Cet appel est requis par le concepteur.
            InitializeComponent()

        End Sub

        'Events
        Friend Sub Initialize(formApp As FormApp)
            ' Keeps the FormApp whose press flag and element list all handlers read and write; the
            ' constructor leaves this field Nothing.
            m_formApp = formApp
        End Sub

        'Widgets
        Private Sub ribObjFormDeprecated_Click(sender As Object, e As EventArgs) Handles ribObjFormDeprecated.Click
            ' The click goes ahead only when event arguments are present and the shared press flag
            ' is cleared, so a click that arrives while a press is still recorded as held is
            ' dropped. The flag is then set to False before the work is queued.
            If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then
                m_formApp.m_ribObjMouseDown = False
                ' The work runs inside AppCtx.Call against the DocumentContext it supplies: the
                ' kernel creates the object, its ID is added to the form's element list, and focus
                ' goes back to the play panel.
                LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)
                                Dim newEltID As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMFORM")
                                m_formApp.m_FormBarListElements.AddElement(newEltID)
                                ctx.Form.panelPlay.Focus()
                            End Sub)
            End If
        End Sub

        Private Sub ribObjButtonOld_Click(sender As Object, e As EventArgs) Handles ribObjButtonOld.Click
            If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then
                m_formApp.m_ribObjMouseDown = False
                LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)
                                ' Same path as the form item, creating an LMBut object.
                                Dim newEltID As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMBut")
                                m_formApp.m_FormBarListElements.AddElement(newEltID)
                                ctx.Form.panelPlay.Focus()
                            End Sub)
            End If
        End Sub

        Private Sub ribObjFormFieldDeprecated_Click(sender As Object, e As EventArgs) Handles ribObjFormFieldDeprecated.Click
            If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then
                m_formApp.m_ribObjMouseDown = False
                LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)
                                Dim newEltID As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMFFIELD")
                                ' Unlike the other items, an empty ID from the kernel is not added
                                ' to the element list, though focus still returns to the play
                                ' panel.
                                If newEltID <> "" Then m_formApp.m_FormBarListElements.AddElement(newEltID)
                                ctx.Form.panelPlay.Focus()
                            End Sub)
            End If
        End Sub

        Private Sub ribObjGalleryDeprecated_Click(sender As Object, e As EventArgs) Handles ribObjGalleryDeprecated.Click
            If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then
                m_formApp.m_ribObjMouseDown = False
                LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)
                            End Sub)
            End If
        End Sub

        Private Sub ribObjCalendarDeprecated_Click(sender As Object, e As EventArgs) Handles ribObjCalendarDeprecated.Click
            If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then
                m_formApp.m_ribObjMouseDown = False
                LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)
                            End Sub)
            End If
        End Sub

        Private Sub ribObjBlogDeprecated_Click(sender As Object, e As EventArgs) Handles ribObjBlogDeprecated.Click
            If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then
                m_formApp.m_ribObjMouseDown = False
                LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)
                            End Sub)
            End If
        End Sub

        Private Sub ribObjMenuDeprecated_Click(sender As Object, e As EventArgs) Handles ribObjMenuDeprecated.Click
            If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then
                m_formApp.m_ribObjMouseDown = False
                LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)
                                ' Same path as the form item, creating an LMMENUSYSTEM object.
                                Dim newEltID As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMMENUSYSTEM")
                                m_formApp.m_FormBarListElements.AddElement(newEltID)
                                ctx.Form.panelPlay.Focus()
                            End Sub)
            End If
        End Sub

        Private Sub ribObjMouseDown(sender As Object, e As EventArgs) Handles ribObjButtonOld.MouseDown, ribObjBlogDeprecated.MouseDown, ribObjCalendarDeprecated.MouseDown, ribObjFormDeprecated.MouseDown, ribObjFormFieldDeprecated.MouseDown, ribObjGalleryDeprecated.MouseDown, ribObjMenuDeprecated.MouseDown
            ' Pressing any item of the group raises the shared flag that the click handlers test.
            m_formApp.m_ribObjMouseDown = True
        End Sub

        Private Sub ribObjMouseUp(sender As Object, e As EventArgs) Handles ribObjButtonOld.MouseUp, ribObjBlogDeprecated.MouseUp, ribObjCalendarDeprecated.MouseUp, ribObjFormDeprecated.MouseUp, ribObjFormFieldDeprecated.MouseUp, ribObjGalleryDeprecated.MouseUp, ribObjMenuDeprecated.MouseUp
            ' Releasing any item lowers the flag again, which lets the click handlers do their
            ' work.
            m_formApp.m_ribObjMouseDown = False
        End Sub

        'Properties
        Private m_formApp As FormApp 'Init outside class

    End Class
End Namespace
