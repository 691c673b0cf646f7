' Empty-state page whose buttons drive the main form in KernelCtx: one reuses its new-project
' handler, the other opens the backstage Open page on the Browse tab. On mobile, the alternate
' welcome label replaces the standard one.
Imports LMWebCreatorCommon

Public Class FormPageEmptyState
    Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        If CoreCtx.IsMobile Then
            Me.lblWelcome.Visible = False
            Me.lblWelcomeMC.Visible = True
        End If
    End Sub

    Private Sub btnCreateProject_Click(sender As Object, e As EventArgs) Handles btnCreateProject.Click
        ' Forwards the original sender and event arguments unchanged to the main form's handler.
        KernelCtx.FormApp.ribFileNewProject_Click(sender, e)
    End Sub

    Private Sub btnExistingProject_Click(sender As Object, e As EventArgs) Handles btnExistingProject.Click
        KernelCtx.FormApp.ribFormApp.BackstageViewVisible = True
        KernelCtx.FormApp.BackstageView1.CurrentPage = KernelCtx.FormApp.ribFileOpen
        KernelCtx.FormApp.ribTabControlOpen.SelectedTabPage = KernelCtx.FormApp.ribTabPageBrowse

    End Sub
End Class
