' Turns clicks on four buttons into new document objects: each handler passes a fixed type name
' ("LMServiceBlog", "LMMSG", "LMFacebook", "LMTwitter") to the kernel, adds the returned name to
' the form's element list and focuses the play panel. The mouse-down and mouse-up handlers keep a
' flag stored on FormApp, and a click only acts while that flag is false. Initialize must run
' before any button event, since every handler reads the FormApp reference.
Imports LMWebCreatorCommon.Context

Namespace Controls.NavigationBars
Partial Friend Class NavbarGroupSocial
    Inherits Elegant.Ui.NavigationBarGroup
    ''' <summary>
    ''' Set only by Initialize; it stays Nothing until then, and every handler dereferences it.
    ''' </summary>
    Dim m_formApp As FormApp

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must be called after construction and before the user can press any of the four buttons.
    ''' </summary>
    Friend Sub Initialize(formApp As FormApp)
        m_formApp = formApp

    End Sub
    Private Sub ribObjBlog_Click(sender As Object, e As EventArgs) Handles ribObjBlog.Click
        ' And does not short-circuit, so m_formApp is read even when e is Nothing. The click is
        ' ignored while the shared flag says a button is still held down; mouse-up clears it.
        If (e IsNot Nothing) And (Not m_formApp.m_ribObjMouseDown) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)

                            ' Adds the object without a dialog and returns its name, which the
                            ' element list then records.
                            Dim szNameObject = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMServiceBlog")
                            m_formApp.m_FormBarListElements.AddElement(szNameObject)

                            ' Moves focus back to the play panel after the object is added.
                            ctx.Form.panelPlay.Focus()
                        End Sub)


        End If
    End Sub

    Private Sub ribObjMessage_Click(sender As Object, e As EventArgs) Handles ribObjMessage.Click
        If (e IsNot Nothing) And (Not m_formApp.m_ribObjMouseDown) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)

                            Dim szNameObject = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMMSG")
                            m_formApp.m_FormBarListElements.AddElement(szNameObject)

                            ctx.Form.panelPlay.Focus()
                        End Sub)


        End If
    End Sub

    Private Sub ribObjFacebook_Click(sender As Object, e As EventArgs) Handles ribObjFacebook.Click
        If (e IsNot Nothing) And (Not m_formApp.m_ribObjMouseDown) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)

                            Dim szNameObject = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMFacebook")
                            m_formApp.m_FormBarListElements.AddElement(szNameObject)

                            ctx.Form.panelPlay.Focus()
                        End Sub)


        End If
    End Sub

    Private Sub ribObjTwitter_Click(sender As Object, e As EventArgs) Handles ribObjTwitter.Click
        If (e IsNot Nothing) And (Not m_formApp.m_ribObjMouseDown) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx As DocumentContext)

                            Dim szNameObject = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMTwitter")
                            m_formApp.m_FormBarListElements.AddElement(szNameObject)

                            ctx.Form.panelPlay.Focus()
                        End Sub)


        End If
    End Sub

    ''' <summary>
    ''' One handler serves all four buttons, so the flag does not record which button was pressed.
    ''' </summary>
    Private Sub ribObjMouseDown(sender As Object, e As EventArgs) Handles ribObjBlog.MouseDown,
                                                                    ribObjMessage.MouseDown,
                                                                    ribObjFacebook.MouseDown,
                                                                    ribObjTwitter.MouseDown
        m_formApp.m_ribObjMouseDown = True
    End Sub

    Private Sub ribObjMouseUp(sender As Object, e As EventArgs) Handles ribObjBlog.MouseUp,
                                                                    ribObjMessage.MouseUp,
                                                                    ribObjFacebook.MouseUp,
                                                                    ribObjTwitter.MouseUp
        m_formApp.m_ribObjMouseDown = False
    End Sub

End Class
End Namespace
