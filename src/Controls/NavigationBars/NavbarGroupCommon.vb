' Ribbon group that lets the user insert page objects. Each object button's click is accepted only
' after a mouse-down on one of the object buttons has set a shared flag on the FormApp, or when
' the click is called with no event args. An accepted click clears the flag, then uses
' Context.AppCtx.Call to create the object in the document context, add its id to the element list
' and refocus the play panel. Initialize must supply the FormApp before any handler runs.
Imports LMWebCreatorCommon

Namespace Controls.NavigationBars
Partial Class NavbarGroupCommon

#Region "variables"
    ''' <summary>
    ''' Exposes the designer-created items container so outside code can reach this group's items.
    ''' </summary>
    Public ReadOnly Property NavigationBarGroupItemsContainerCommon() As Elegant.Ui.NavigationBarGroupItemsContainer
        Get
            Return _NavigationBarGroupItemsContainerCommon
        End Get
    End Property

#End Region

#Region ""

    ''' <summary>
    ''' Forwards straight to the form's new-page handler, without the mouse-down check that the
    ''' object buttons use.
    ''' </summary>
    Private Sub ribFileNewPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribObjPage.Click
        m_formApp.ribFileNewPage_Click(sender, e)
    End Sub
    Private Sub ribObjNavBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribObjNavBar.Click
        ' A click that arrives with event args but without a prior mouse-down on an object button
        ' is ignored. Passing Nothing for e skips the check, so code can trigger the insert
        ' directly.
        If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then Exit Sub
        ' Clearing the flag before inserting means one mouse-down lets only one click through.
        m_formApp.m_ribObjMouseDown = False
        Context.AppCtx.Call(Sub(ctx As Context.DocumentContext)
                                Dim szId As String
                                ' Returns the new object's id, which is then registered in the
                                ' element list. Unlike the label, text and menu handlers, this one
                                ' does not refocus the play panel.
                                szId = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMjQNavbar")
                                m_formApp.m_FormBarListElements.AddElement(szId)
                            End Sub)
    End Sub

    Private Sub ribObjLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribObjLabel.Click
        If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then Exit Sub
        m_formApp.m_ribObjMouseDown = False
        Context.AppCtx.Call(Sub(ctx As Context.DocumentContext)
                                Dim szId As String
                                szId = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMLABEL")
                                m_formApp.m_FormBarListElements.AddElement(szId)
                                ctx.Form.panelPlay.Focus()
                            End Sub)
    End Sub

    Private Sub ribObjText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribObjText.Click
        If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then Exit Sub
        m_formApp.m_ribObjMouseDown = False
        Context.AppCtx.Call(Sub(ctx As Context.DocumentContext)
                                Dim szId As String
                                szId = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMTXT")
                                m_formApp.m_FormBarListElements.AddElement(szId)
                                ctx.Form.panelPlay.Focus()
                            End Sub)
    End Sub

    Private Sub ribObjImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribObjImage.Click
        If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then Exit Sub
        m_formApp.m_ribObjMouseDown = False
        ' Image and button inserts reuse the form's menu handlers instead of creating the object
        ' here, so this class adds nothing to the element list for them.
        Context.AppCtx.Call(AddressOf AddIMG)
    End Sub

    Private Sub ribObjButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribObjButton.Click
        If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then Exit Sub
        m_formApp.m_ribObjMouseDown = False
        Context.AppCtx.Call(AddressOf AddBtn)
    End Sub

    Private Sub AddIMG(ByVal ctx As Context.DocumentContext)
        ctx.Form.MenuItemAddImage_Click(Nothing, Nothing)
        ctx.Form.panelPlay.Focus()
    End Sub

    Private Sub AddBtn(ByVal ctx As Context.DocumentContext)
        ctx.Form.MenuItemAddButton_Click(Nothing, Nothing)
        ctx.Form.panelPlay.Focus()
    End Sub

    Private Sub ribObjMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribObjMenu.Click
        If e IsNot Nothing And Not m_formApp.m_ribObjMouseDown Then Exit Sub
        m_formApp.m_ribObjMouseDown = False
        Context.AppCtx.Call(Sub(ctx As Context.DocumentContext)
                                Dim szId As String
                                szId = ctx.Kernel.Inner.AddObjectNoDlgDim0("LMSimpleMenu")
                                m_formApp.m_FormBarListElements.AddElement(szId)
                                ctx.Form.panelPlay.Focus()
                            End Sub)
    End Sub

    ''' <summary>
    ''' Sets the flag that every object click handler checks. MouseUp clears it again.
    ''' </summary>
    Private Sub ribObjMouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribObjText.MouseDown, ribObjImage.MouseDown, ribObjButton.MouseDown, ribObjMenu.MouseDown, ribObjLabel.MouseDown, ribObjNavBar.MouseDown
        m_formApp.m_ribObjMouseDown = True
    End Sub
    Private Sub ribObjMouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribObjText.MouseUp, ribObjImage.MouseUp, ribObjButton.MouseUp, ribObjMenu.MouseUp, ribObjLabel.MouseUp, ribObjNavBar.MouseUp
        m_formApp.m_ribObjMouseDown = False
    End Sub

#End Region

    ''' <summary>
    ''' Must run before any handler fires, because every handler dereferences m_formApp.
    ''' </summary>
    Friend Sub Initialize(ByVal formApp As FormApp)
        m_formApp = formApp
    End Sub

    Private m_formApp As FormApp

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
End Namespace
