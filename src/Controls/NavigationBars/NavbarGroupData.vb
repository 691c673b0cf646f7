' Inserts page elements into the current document when items on this navigation-bar group are
' clicked. Each click handler continues only when its event argument is Nothing or the shared flag
' on the owning FormApp is set by a MouseDown on one of these items. It then clears that flag and
' runs a lambda through AppCtx.Call. The lambda asks the kernel to add an object of a fixed kind,
' registers the returned id in the form's element list and gives focus back to the play panel.
Imports Elegant.Ui
Imports LMWebCreatorCommon.Context

Namespace Controls.NavigationBars

Partial Friend Class NavbarGroupData

    Public ReadOnly Property NavigationBarGroupItemsContainerData() As NavigationBarGroupItemsContainer
        Get
            Return _NavigationBarGroupItemsContainerData
        End Get
    End Property

    Private Sub ribObjPaypal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribObjPaypal.Click
        ' A call with e = Nothing passes regardless of the flag. Because And evaluates both sides,
        ' m_formApp is still read in that case, so Initialize must have run before any click
        ' arrives.
        If e IsNot Nothing And m_formApp.m_ribObjMouseDown = False Then
            Exit Sub
        End If

        ' The flag is cleared before the insert, so a second Click without a fresh MouseDown is
        ' rejected by the guard above.
        m_formApp.m_ribObjMouseDown = False

        LMWebCreatorCommon.Context.AppCtx.Call(
            Sub(ctx As DocumentContext)
                Dim strHypId As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMPAYPAL")
                m_formApp.m_FormBarListElements.AddElement(strHypId)
                ctx.Form.panelPlay.Focus()
            End Sub)
    End Sub
    Private Sub ribObjWeb_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribObjWeb.Click
        If e IsNot Nothing And m_formApp.m_ribObjMouseDown = False Then
            Exit Sub
        End If

        m_formApp.m_ribObjMouseDown = False

        LMWebCreatorCommon.Context.AppCtx.Call(
            Sub(ctx As DocumentContext)
            End Sub)
    End Sub
    Private Sub ribObjGoogleTranslate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribObjGoogleTranslate.Click
        If e IsNot Nothing And m_formApp.m_ribObjMouseDown = False Then
            Exit Sub
        End If

        m_formApp.m_ribObjMouseDown = False

        LMWebCreatorCommon.Context.AppCtx.Call(
            Sub(ctx As DocumentContext)
                Dim strHypId As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMGOOGLETRANSLATE")
                m_formApp.m_FormBarListElements.AddElement(strHypId)
                ctx.Form.panelPlay.Focus()
            End Sub)
    End Sub

    Private Sub ribObjForm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribObjForm.Click
        If e IsNot Nothing And m_formApp.m_ribObjMouseDown = False Then
            Exit Sub
        End If

        m_formApp.m_ribObjMouseDown = False

        LMWebCreatorCommon.Context.AppCtx.Call(
            Sub(ctx As DocumentContext)
                ' On mobile the "LMFORMW" kind is inserted and the lambda returns early. Otherwise
                ' the "LMSimpleForm" kind is used, so each click adds exactly one element.
                If CoreCtx.IsMobile Then
                    Dim strHypId2 As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMFORMW")
                    m_formApp.m_FormBarListElements.AddElement(strHypId2)
                    ctx.Form.panelPlay.Focus()
                    Exit Sub
                End If
                Dim strHypId As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMSimpleForm")
                m_formApp.m_FormBarListElements.AddElement(strHypId)
                ctx.Form.panelPlay.Focus()
            End Sub)
    End Sub
    Private Sub ribObjCloudElement_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribObjCloudElement.Click
        If e IsNot Nothing And m_formApp.m_ribObjMouseDown = False Then
            Exit Sub
        End If

        m_formApp.m_ribObjMouseDown = False

        LMWebCreatorCommon.Context.AppCtx.Call(
            Sub(ctx As DocumentContext)
                Dim strHypId As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMServiceCloudElement")
                m_formApp.m_FormBarListElements.AddElement(strHypId)
                ctx.Form.panelPlay.Focus()
            End Sub)
    End Sub

    ''' <summary>
    ''' Stores the FormApp whose flag and element list every handler here reads and writes. It must
    ''' be called after construction and before the items can be clicked.
    ''' </summary>
    Friend Sub Initialize(ByVal formApp As FormApp)
        m_formApp = formApp
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private m_formApp As FormApp

    ''' <summary>
    ''' One handler covers all five items. Any of them can set the flag that the next Click on any
    ''' item checks, because the flag lives on FormApp rather than on the item.
    ''' </summary>
    Private Sub ribObjMouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjPaypal.MouseDown, ribObjWeb.MouseDown, ribObjGoogleTranslate.MouseDown,
    ribObjForm.MouseDown, ribObjCloudElement.MouseDown
        m_formApp.m_ribObjMouseDown = True
    End Sub

    Private Sub ribObjMouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribObjPaypal.MouseUp, ribObjWeb.MouseUp, ribObjGoogleTranslate.MouseUp,
    ribObjForm.MouseUp, ribObjCloudElement.MouseUp
        ' Clearing the flag on MouseUp means a Click passes the guard only while the flag is still
        ' set from the preceding MouseDown.
        m_formApp.m_ribObjMouseDown = False
    End Sub

End Class

End Namespace
