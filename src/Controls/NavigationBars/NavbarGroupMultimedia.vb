' A navigation bar group whose buttons each insert one multimedia object into the kernel's
' document: a photo gallery, slideshow, YouTube, map, sound or video object. Every click handler
' follows the same path. It checks a mouse-down flag shared on the FormApp and clears it. Then,
' inside AppCtx.Call, it asks the kernel to create the object by type name, registers the returned
' name in the element list form and gives focus back to the play panel. Initialize must receive
' the owning FormApp before any button event, because every handler reads it.
Imports Elegant.Ui
Imports LMWebCreatorCommon.Context

Namespace Controls.NavigationBars
Partial Friend Class NavbarGroupMultimedia
    Inherits NavigationBarGroup


    '=============================================================================
    '
    ' MARCHE SUR ELEGANT.UI.NAVIGATIONBARGROUP
    '
    '=============================================================================


#Region "Private Declarations"

    ''' <summary>
    ''' Owning application form, set only through Initialize; it holds the shared m_ribObjMouseDown
    ''' flag, the element list and the element editor that the handlers use.
    ''' </summary>
    Dim m_formApp As FormApp
#End Region

#Region "Private Function"


    Private Sub ribObjGalleryPhoto_Click(ByVal sender As Object,
                                         ByVal e As EventArgs) Handles _
        ribObjGallery.Click
        ' The work below runs only when e is Nothing, as for a direct call, or when the MouseDown
        ' handler has set the shared flag; a click carrying event data with no recorded press does
        ' nothing.
        If (e IsNot Nothing And Not m_formApp.m_ribObjMouseDown) Then
        Else
            ' Clearing the flag first means a later click with event data needs a fresh MouseDown
            ' before it inserts again.
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(
                Sub(ctx)
                    ' The kernel creates the object from its type name without a dialog and
                    ' returns the generated object name, the key used for the element list and
                    ' later lookups.
                    Dim szObjName As String = ctx.Kernel.Inner.AddObjectNoDlgDim0(
                        "LMServicePhotogallery")
                    m_formApp.m_FormBarListElements.AddElement(szObjName)

                    ' Focus returns to the play panel after the insertion, as in every handler of
                    ' this group.
                    ctx.Form.panelPlay.Focus()
                End Sub)
        End If
    End Sub

    Private Sub ribObjDiaporama_Click(ByVal sender As Object,
                                      ByVal e As EventArgs) Handles _
        ribObjDiaporama.Click
        ' Same mouse-down guard as the gallery handler.
        If (e IsNot Nothing And Not m_formApp.m_ribObjMouseDown) Then
        Else
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(
                Sub(ctx)
                    ' The begin and end marks are paired around creation, slide addition and
                    ' selection, so all these steps fall between the same undo marks.
                    ctx.Kernel.Inner.UndoPropertyMarkBegin(False)

                    Dim szObjName As String = ctx.Kernel.Inner.AddObjectNoDlgDim0(
                        "LMDiaporama")
                    m_formApp.m_FormBarListElements.AddElement(szObjName)
                    'Change Diaporama to add a new slide after its creation
                    Dim oCKernelManage As New KernManage.CKernelManage
                    ' Resolves the new name to the object's managed instance, typed as
                    ' OBJDiaporama, so a first slide can be added right after creation.
                    Dim manageObjectFromName As LMDiaporama.OBJDiaporama =
                            oCKernelManage.GetManageObjectFromName(ctx.Kernel.Inner,
                                                                   szObjName)
                    manageObjectFromName.AddNewSlide()
                    ' The name is registered with the element list a second time, now after the
                    ' slide exists, and the object is then selected in the kernel.
                    m_formApp.m_FormBarListElements.AddElement(szObjName)
                    ctx.Kernel.Inner.SelectObjectByName(szObjName)
                    'End Change

                    ctx.Kernel.Inner.UndoPropertyMarkEnd(False)
                    ctx.Form.panelPlay.Focus()
                End Sub)
        End If
    End Sub

    Private Sub ribObjYoutube_Click(ByVal sender As Object,
                                    ByVal e As EventArgs) Handles ribObjYoutube.Click
        ' Same guard as above; the YouTube object needs no follow-up step.
        If (e IsNot Nothing And Not m_formApp.m_ribObjMouseDown) Then
        Else
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(
                Sub(ctx)
                    Dim szObjName As String = ctx.Kernel.Inner.AddObjectNoDlgDim0(
                        "LMYoutube")
                    m_formApp.m_FormBarListElements.AddElement(szObjName)
                    ctx.Form.panelPlay.Focus()
                End Sub)
        End If
    End Sub


    Private Sub ribObjGoogleMap_Click(ByVal sender As Object,
                                      ByVal e As EventArgs) Handles ribObjGoogleMap.Click
        ' Same guard; the map object is only created, listed and focused.
        If (e IsNot Nothing And Not m_formApp.m_ribObjMouseDown) Then
        Else
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(
                Sub(ctx)
                    Dim szObjName As String = ctx.Kernel.Inner.AddObjectNoDlgDim0(
                        "LMGOOGLEMAP")
                    m_formApp.m_FormBarListElements.AddElement(szObjName)

                    ctx.Form.panelPlay.Focus()
                End Sub)
        End If
    End Sub


    Private Sub ribObjSound_Click(ByVal sender As Object,
                                  ByVal e As EventArgs) Handles ribObjSound.Click
        ' Same guard; the sound object gets an extra editor step after creation.
        If (e IsNot Nothing And Not m_formApp.m_ribObjMouseDown) Then
        Else
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(
                Sub(ctx)
                    Dim szObjName As String = ctx.Kernel.Inner.AddObjectNoDlgDim0(
                        "LMSND")
                    m_formApp.m_FormBarListElements.AddElement(szObjName)
                    ' Unlike the slideshow, the undo mark opens only after the object is created
                    ' and listed, so it brackets just the editor step below.
                    ctx.Kernel.Inner.UndoPropertyMarkBegin(False)
                    Try
                        Dim tabPages = m_formApp.m_UcElement.TabControl1.TabPages
                        ' Late-bound: the first control on the editor's first tab page is held as
                        ' Object and butFNSelUp_Click is invoked by name; an empty tab collection
                        ' or a control without that method throws, and the empty Catch swallows
                        ' it.
                        Dim swfControl As Object = tabPages(0).Controls(0)
                        If (swfControl IsNot Nothing) Then
                            swfControl.butFNSelUp_Click(Nothing, Nothing)
                        End If
                        ' Pressed is reset and the button repainted so it is no longer drawn as
                        ' pressed.
                        ribObjSound.Pressed = False
                        ribObjSound.Invalidate()
                        ribObjSound.Update()
                        ribObjSound.Refresh()
                    Catch
                    Finally
                        ' Finally keeps the undo end mark paired with the begin mark even when the
                        ' editor step throws.
                        ctx.Kernel.Inner.UndoPropertyMarkEnd(False)
                    End Try

                    ctx.Form.panelPlay.Focus()
                End Sub)
        End If
    End Sub


    Private Sub ribObjVideo_Click(ByVal sender As Object,
                                  ByVal e As EventArgs) Handles ribObjVideo.Click
        If (e IsNot Nothing And Not m_formApp.m_ribObjMouseDown) Then
        Else
            m_formApp.m_ribObjMouseDown = False
            LMWebCreatorCommon.Context.AppCtx.Call(
                Sub(ctx)
                    Dim szObjName As String = ctx.Kernel.Inner.AddObjectNoDlgDim0(
                        "LMFLV")
                    m_formApp.m_FormBarListElements.AddElement(szObjName)

                    ' Same editor step and undo bracketing as the sound handler, here for the
                    ' video object.
                    ctx.Kernel.Inner.UndoPropertyMarkBegin(False)
                    Try
                        Dim swfControl As Object = m_formApp.m_UcElement.TabControl1.TabPages(
                            0).Controls(0)
                        If (swfControl IsNot Nothing) Then
                            swfControl.butFNSelUp_Click(Nothing, Nothing)
                        End If
                        ribObjVideo.Pressed = False
                        ribObjVideo.Invalidate()
                        ribObjVideo.Update()
                        ribObjVideo.Refresh()
                    Catch

                    Finally
                        ctx.Kernel.Inner.UndoPropertyMarkEnd(False)
                    End Try
                    ctx.Form.panelPlay.Focus()
                End Sub)
        End If
    End Sub


    ''' <summary>
    ''' Shared MouseDown handler for all six buttons; it records that a real press started so the
    ''' matching click passes its guard.
    ''' </summary>
    Private Sub ribObjMouseDown(ByVal sender As Object,
                                ByVal e As System.EventArgs) Handles ribObjGallery.MouseDown,
                                                                     ribObjDiaporama.
                                                                         MouseDown,
                                                                     ribObjVideo.
                                                                         MouseDown,
                                                                     ribObjSound.MouseDown,
                                                                     ribObjGoogleMap.
                                                                         MouseDown,
                                                                     ribObjYoutube.MouseDown

        m_formApp.m_ribObjMouseDown = True

    End Sub

    Private Sub ribObjMouseUp(sender As Object, e As EventArgs) Handles _
        ribObjGallery.MouseUp, ribObjDiaporama.MouseUp, ribObjVideo.MouseUp,
            ribObjSound.MouseUp,
        ribObjGoogleMap.MouseUp,
        ribObjYoutube.MouseUp
        ' Releasing the button also clears the flag.
        m_formApp.m_ribObjMouseDown = False
    End Sub

    ''' <summary>
    ''' Initialisation
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#End Region

#Region "Public Sub"
    ''' <summary>
    ''' Has no null check, so a button event handled before this call throws when it reads
    ''' m_formApp.
    ''' </summary>
    Friend Sub Initialize(formApp As FormApp)
        m_formApp = formApp
    End Sub


#End Region


End Class
End Namespace
