Imports Elegant.Ui
Imports LMWebCreatorCommon.Context
Namespace Controls.NavigationBars
Partial Friend Class NavbarGroupLayout
    Inherits NavigationBarGroup

    ''' <summary>
    ''' Exposes the container that holds the ten items; the designer code reads it through this
    ''' property.
    ''' </summary>
    Public ReadOnly Property NavigationBarGroupItemsContainerLayout() As NavigationBarGroupItemsContainer
        Get
            Return _NavigationBarGroupItemsContainerLayout
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent fills the items container and wires it as ContentControl. m_formApp
    ''' stays Nothing until Initialize is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private m_formApp As FormApp

    ''' <summary>
    ''' Must run before any click or mouse event on the items, since every handler dereferences
    ''' m_formApp and none checks it for Nothing.
    ''' </summary>
    Friend Sub Initialize(formApp As FormApp)
        m_formApp = formApp
    End Sub

    Private Sub ribObjPanel_Click(sender As Object, e As System.EventArgs) Handles ribObjPanel.Click

        ' Acts when the args are Nothing, or when the flag set by MouseDown is still True. A click
        ' with real args and no preceding MouseDown does nothing. And does not short-circuit, so
        ' m_formApp is always dereferenced here.
        If Not (e IsNot Nothing And m_formApp.m_ribObjMouseDown = False) Then
            ' Cleared before the add so the next click needs a fresh MouseDown.
            m_formApp.m_ribObjMouseDown = False
            ' The work runs inside LMWebCreatorCommon.Context.AppCtx.Call, which supplies the kernel and form through ctx.
            ' The returned element name is recorded in the element list before focus moves to
            ' panelPlay.
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMPANEL")
                            m_formApp.m_FormBarListElements.AddElement(resElement)
                            ctx.Form.panelPlay.Focus()
                        End Sub)
        End If
    End Sub


    Private Sub ribObjBox_Click(sender As Object, e As System.EventArgs) Handles ribObjBox.Click

        If Not (e IsNot Nothing And m_formApp.m_ribObjMouseDown = False) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMBOX")
                            m_formApp.m_FormBarListElements.AddElement(resElement)
                            ctx.Form.panelPlay.Focus()
                        End Sub)
        End If
    End Sub


    Private Sub ribObjLine_Click(sender As Object, e As System.EventArgs) Handles ribObjLine.Click

        If Not (e IsNot Nothing And m_formApp.m_ribObjMouseDown = False) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMLINE")
                            m_formApp.m_FormBarListElements.AddElement(resElement)
                            ctx.Form.panelPlay.Focus()
                        End Sub)
        End If
    End Sub

    Private Sub ribObjIFrame_Click(sender As Object, e As System.EventArgs) Handles ribObjIFrame.Click

        If Not (e IsNot Nothing And m_formApp.m_ribObjMouseDown = False) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMIFRAME")
                            m_formApp.m_FormBarListElements.AddElement(resElement)
                            ctx.Form.panelPlay.Focus()
                        End Sub)
        End If
    End Sub


    Private Sub ribObjAccordion_Click(sender As Object, e As System.EventArgs) Handles ribObjAccordion.Click

        If Not (e IsNot Nothing And m_formApp.m_ribObjMouseDown = False) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            ' The add, the first tab and the selection all happen between these
                            ' begin and end marks. If the cast or AddNewTab throws, the end mark
                            ' is never reached.
                            ctx.Kernel.Inner.UndoPropertyMarkBegin(False)

                            Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMACCORDION")
                            m_formApp.m_FormBarListElements.AddElement(resElement)

                            ' CType throws InvalidCastException if the object found under
                            ' resElement is not an OBJAccordion.
                            Dim objectAcc As LMAccordion.OBJAccordion = CType(New KernManage.CKernelManage().GetManageObjectFromName(ctx.Kernel.Inner, resElement), LMAccordion.OBJAccordion)
                            objectAcc.AddNewTab()

                            m_formApp.m_FormBarListElements.AddElement(resElement)

                            ctx.Kernel.Inner.SelectObjectByName(resElement)

                            ctx.Kernel.Inner.UndoPropertyMarkEnd(False)

                            ctx.Form.panelPlay.Focus()
                        End Sub)
        End If
    End Sub


    Private Sub ribObjTabCtl_Click(sender As Object, e As System.EventArgs) Handles ribObjTabCtl.Click

        If Not (e IsNot Nothing _
            And m_formApp.m_ribObjMouseDown = False) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            ctx.Kernel.Inner.UndoPropertyMarkBegin(False)

                            Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMTABCTL")

                            m_formApp.m_FormBarListElements.AddElement(resElement)

                            ' Same pattern as the accordion: the cast throws if the named object
                            ' is not an OBJTabCtl.
                            Dim objectTab As LMTabCtl.OBJTabCtl = CType(New KernManage.CKernelManage().GetManageObjectFromName(ctx.Kernel.Inner, resElement), LMTabCtl.OBJTabCtl)
                            objectTab.AddNewTab()

                            m_formApp.m_FormBarListElements.AddElement(resElement)

                            ctx.Kernel.Inner.SelectObjectByName(resElement)
                            ctx.Kernel.Inner.UndoPropertyMarkEnd(False)

                            ctx.Form.panelPlay.Focus()
                        End Sub)
        End If
    End Sub

    Private Sub ribObjPopup_Click(sender As Object, e As System.EventArgs) Handles ribObjPopup.Click

        If Not (e IsNot Nothing And m_formApp.m_ribObjMouseDown = False) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMPOPUP")
                            m_formApp.m_FormBarListElements.AddElement(resElement)
                            ctx.Form.panelPlay.Focus()
                        End Sub)
        End If
    End Sub

    Private Sub ribObjListView_Click(sender As Object, e As System.EventArgs) Handles ribObjListView.Click

        If Not (e IsNot Nothing And m_formApp.m_ribObjMouseDown = False) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMjQListView")
                            m_formApp.m_FormBarListElements.AddElement(resElement)
                            ctx.Form.panelPlay.Focus()
                        End Sub)
        End If
    End Sub

    Private Sub ribObjHeader_Click(sender As Object, e As System.EventArgs) Handles ribObjHeader.Click

        If Not (e IsNot Nothing And m_formApp.m_ribObjMouseDown = False) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            Dim nbHeaders As Integer
                            Dim nbFooters As Integer

                            ctx.Kernel.Inner.GetHeaderFooterCount(nbHeaders, nbFooters)
                            ' The warning shows only when the count is exactly 1; any other count,
                            ' including 0, goes on to add a header.
                            If nbHeaders = 1 Then
                                MessageBox.Show(m_formApp, CoreCtx.ResManString.GetString("RES_HEADER_ALREADY_EXIST"), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Else
                                ' The selection list is set to the single name "Page" before the
                                ' header is added. Header and footer do not move focus to
                                ' panelPlay afterwards, unlike the other items.
                                Dim ListName As Object = New String() {"Page"}
                                ctx.Kernel.Inner.SetListNameSelect(ListName)
                                Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMHeader")
                                m_formApp.m_FormBarListElements.AddElement(resElement)
                            End If
                        End Sub)
        End If
    End Sub

    Private Sub ribObjFooter_Click(sender As Object, e As System.EventArgs) Handles ribObjFooter.Click

        If Not (e IsNot Nothing And m_formApp.m_ribObjMouseDown = False) Then
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(Sub(ctx)
                            Dim nbHeaders As Integer
                            Dim nbFooters As Integer
                            ctx.Kernel.Inner.GetHeaderFooterCount(nbHeaders, nbFooters)
                            ' Mirrors the header rule, using the footer count: only a count of
                            ' exactly 1 blocks the add.
                            If nbFooters = 1 Then
                                MessageBox.Show(m_formApp, CoreCtx.ResManString.GetString("RES_FOOTER_ALREADY_EXIST"), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Else
                                Dim ListName As Object = New String() {"Page"}
                                ctx.Kernel.Inner.SetListNameSelect(ListName)
                                Dim resElement As String = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMFooter")
                                m_formApp.m_FormBarListElements.AddElement(resElement)
                            End If
                        End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Shared by all ten items: this flag is what lets their Click handlers act on a click with
    ''' real args.
    ''' </summary>
    Private Sub ribObjMouseDown(sender As Object, e As System.EventArgs) Handles ribObjAccordion.MouseDown, ribObjBox.MouseDown, ribObjFooter.MouseDown, ribObjHeader.MouseDown, ribObjIFrame.MouseDown, ribObjLine.MouseDown, ribObjListView.MouseDown, ribObjPanel.MouseDown, ribObjPopup.MouseDown, ribObjTabCtl.MouseDown
        m_formApp.m_ribObjMouseDown = True
    End Sub

    ''' <summary>
    ''' Clears the flag on release, so a Click that arrives with real args after this point is
    ''' ignored.
    ''' </summary>
    Private Sub ribObjMouseUp(sender As Object, e As System.EventArgs) Handles ribObjAccordion.MouseUp, ribObjBox.MouseUp, ribObjFooter.MouseUp, ribObjHeader.MouseUp, ribObjIFrame.MouseUp, ribObjLine.MouseUp, ribObjListView.MouseUp, ribObjPanel.MouseUp, ribObjPopup.MouseUp, ribObjTabCtl.MouseUp
        m_formApp.m_ribObjMouseDown = False
    End Sub

End Class
End Namespace
