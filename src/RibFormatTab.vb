' Ribbon tab that exposes alignment, same-size, centering, spacing and enlarge commands for the
' current selection. UpdateEnabled turns buttons on or off from the selection count, group count
' and page flag. Each click handler finds the hosting FormApp by walking up the parent chain
' through GetFormApp. Only if that form has a FormDocument does the handler forward the command,
' either to a FormDocument menu handler or to the kernel reached through
' LMWebCreatorCommon.Context.AppCtx.
Imports Elegant.Ui
Imports System.Windows.Forms
Imports LMWebCreatorCommon

''' <summary>
''' The tab holds no fields of its own. Every handler looks up its target form and document at click
''' time, so nothing has to be refreshed when the document behind the form changes.
''' </summary>
Public Class RibFormatTab


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' Every button requires ngroup to be zero. Most also need at least two selected items, since
    ''' they align, size or space items relative to each other. For example, nselect 1, ngroup 0 and
    ''' pageselected False leaves only the two centering buttons enabled, while nselect 3 with
    ''' ngroup 1 disables every button.
    ''' </summary>
    Friend Sub UpdateEnabled(nselect As Integer, ngroup As Integer, gotProject As Boolean, pageselected As Boolean)
        ribSelectAlignTop.Enabled = nselect > 1 And ngroup = 0
        ribSelectAlignMiddle.Enabled = nselect > 1 And ngroup = 0
        ribSelectAlignBottom.Enabled = nselect > 1 And ngroup = 0
        ribSelectAlignLeft.Enabled = nselect > 1 And ngroup = 0
        ribSelectAlignCenter.Enabled = nselect > 1 And ngroup = 0
        ribSelectAlignRight.Enabled = nselect > 1 And ngroup = 0
        ribSelectSameWidth.Enabled = nselect > 1 And ngroup = 0
        ribSelectSameHeight.Enabled = nselect > 1 And ngroup = 0
        ribSelectSameSizeBoth.Enabled = nselect > 1 And ngroup = 0
        ' Centering needs only one selected item, and it is also disabled while pageselected is
        ' true. And and AndAlso share precedence and bind left to right, so this reads as (nselect
        ' > 0 And ngroup = 0) AndAlso Not pageselected.
        ribSelectCenterHorz.Enabled = nselect > 0 And ngroup = 0 AndAlso Not pageselected
        ribSelectCenterVert.Enabled = nselect > 0 And ngroup = 0 AndAlso Not pageselected
        ribSelectSpaceHorz.Enabled = nselect > 1 And ngroup = 0
        ribSelectSpaceVert.Enabled = nselect > 1 And ngroup = 0
        ribSelectEnlargeTop.Enabled = nselect > 1 And ngroup = 0
        ribSelectEnlargeBottom.Enabled = nselect > 1 And ngroup = 0
        ribSelectEnlargeLeft.Enabled = nselect > 1 And ngroup = 0
        ribSelectEnlargeRight.Enabled = nselect > 1 And ngroup = 0
    End Sub

    ''' <summary>
    ''' Passing Nothing for sender and args reuses the FormDocument menu handler directly. Because
    ''' of the two guards, a click with no host form or no open document does nothing.
    ''' </summary>
    Private Sub ribSelectAlignTop_Click(sender As Object, e As EventArgs) Handles ribSelectAlignTop.Click

        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        frm.FormDocument.MenuItemAlignTop_Click(Nothing, Nothing)

    End Sub

    Private Sub ribSelectAlignMiddle_Click(sender As Object, e As EventArgs) Handles ribSelectAlignMiddle.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        ' Middle alignment goes straight to the kernel rather than through a FormDocument menu
        ' handler. The FormDocument check above still applies, so the kernel is only called while
        ' a document is open.
        LMWebCreatorCommon.Context.AppCtx.Kernel.AlignClick(LMWebCreatorCommon.KernManageCenterAlign.Middle)

    End Sub

    Private Sub ribSelectAlignBottom_Click(sender As Object, e As EventArgs) Handles ribSelectAlignBottom.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        frm.FormDocument.MenuItemAlignBottom_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectAlignLeft_Click(sender As Object, e As EventArgs) Handles ribSelectAlignLeft.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        frm.FormDocument.MenuItemAlignLeft_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectAlignCenter_Click(sender As Object, e As EventArgs) Handles ribSelectAlignCenter.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        LMWebCreatorCommon.Context.AppCtx.Kernel.AlignClick(LMWebCreatorCommon.KernManageCenterAlign.Center)
    End Sub

    Private Sub ribSelectAlignRight_Click(sender As Object, e As EventArgs) Handles ribSelectAlignRight.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        frm.FormDocument.MenuItemAlignRight_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectSameWidth_Click(sender As Object, e As EventArgs) Handles ribSelectSameWidth.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        ' Width, height and both share one kernel entry point, MakeSameSizeClick, and differ only
        ' in the makesame_ value passed.
        LMWebCreatorCommon.Context.AppCtx.Kernel.MakeSameSizeClick(LMWebCreatorCommon.KernManageCenterAlign.makesame_Width)
    End Sub

    Private Sub ribSelectSameHeight_Click(sender As Object, e As EventArgs) Handles ribSelectSameHeight.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        LMWebCreatorCommon.Context.AppCtx.Kernel.MakeSameSizeClick(LMWebCreatorCommon.KernManageCenterAlign.makesame_Height)
    End Sub

    Private Sub ribSelectSameSizeBoth_Click(sender As Object, e As EventArgs) Handles ribSelectSameSizeBoth.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        LMWebCreatorCommon.Context.AppCtx.Kernel.MakeSameSizeClick(LMWebCreatorCommon.KernManageCenterAlign.makesame_Both)
    End Sub

    Private Sub ribSelectCenterHorz_Click(sender As Object, e As EventArgs) Handles ribSelectCenterHorz.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        ' Horizontal and vertical centering both call CenterClick with a different
        ' KernManageCenterAlign value; vertical passes centerVer_VerBorderPage.
        LMWebCreatorCommon.Context.AppCtx.Kernel.CenterClick(LMWebCreatorCommon.KernManageCenterAlign.centerHad_HorzBorderPage)
    End Sub

    Private Sub ribSelectCenterVert_Click(sender As Object, e As EventArgs) Handles ribSelectCenterVert.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        LMWebCreatorCommon.Context.AppCtx.Kernel.CenterClick(LMWebCreatorCommon.KernManageCenterAlign.centerVer_VerBorderPage)
    End Sub

    Private Sub ribSelectSpaceHorz_Click(sender As Object, e As EventArgs) Handles ribSelectSpaceHorz.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        ' Spacing reuses the centering values to choose the direction: centerHad_HorzBorderPage
        ' here, centerVer_VerBorderPage for vertical. The gap passed is the kernel's own
        ' defaultSpcing, so the tab never chooses a spacing amount.
        LMWebCreatorCommon.Context.AppCtx.Kernel.SpacingClick(LMWebCreatorCommon.KernManageCenterAlign.centerHad_HorzBorderPage, LMWebCreatorCommon.Context.AppCtx.Kernel.defaultSpcing)
    End Sub

    Private Sub ribSelectSpaceVert_Click(sender As Object, e As EventArgs) Handles ribSelectSpaceVert.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        LMWebCreatorCommon.Context.AppCtx.Kernel.SpacingClick(LMWebCreatorCommon.KernManageCenterAlign.centerVer_VerBorderPage, LMWebCreatorCommon.Context.AppCtx.Kernel.defaultSpcing)
    End Sub

    Private Sub ribSelectEnlargeTop_Click(sender As Object, e As EventArgs) Handles ribSelectEnlargeTop.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        ' The four enlarge buttons all route to the matching FormDocument menu handler with
        ' Nothing arguments, the same way as top, bottom, left and right alignment.
        frm.FormDocument.MenuItemEnlargeTop_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectEnlargeBottom_Click(sender As Object, e As EventArgs) Handles ribSelectEnlargeBottom.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        frm.FormDocument.MenuItemEnlargeBottom_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectEnlargeLeft_Click(sender As Object, e As EventArgs) Handles ribSelectEnlargeLeft.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        frm.FormDocument.MenuItemEnlargeLeft_Click(Nothing, Nothing)
    End Sub

    Private Sub ribSelectEnlargeRight_Click(sender As Object, e As EventArgs) Handles ribSelectEnlargeRight.Click
        Dim frm As FormApp = GetFormApp()
        If frm Is Nothing Then Exit Sub
        If frm.FormDocument Is Nothing Then Exit Sub
        frm.FormDocument.MenuItemEnlargeRight_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The search starts at Parent rather than Me, because the tab itself is never a FormApp. It
    ''' climbs one level per loop until it finds the first FormApp ancestor.
    ''' </summary>
    Private Function GetFormApp() As FormApp
        Dim p As System.Windows.Forms.Control = Me.Parent
        While p IsNot Nothing
            If (TypeOf p Is FormApp) Then
                Return DirectCast(p, FormApp)
            End If
            p = p.Parent
        End While
        ' This is reached when no ancestor is a FormApp, for example while the tab is not yet
        ' attached to a form. Every caller treats Nothing as a reason to exit quietly.
        Return Nothing
    End Function

End Class
