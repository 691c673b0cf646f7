Imports System.Windows.Forms
Imports System.Net.Http
Imports MagicLibrary
Imports LMUtilRes11

<System.CLSCompliant(False)>
Public Class FormCookiesBanner
    Inherits LMWebCreatorCommon.BaseForm

    Public Sub New(context As LMWebCreatorCommon.PageContext)

        Call InitializeComponent()
        Call MyBase.Initalize(context)

        Dim source = New Dictionary(Of String, String)
        Call source.Add("None", strings.RES_COOKIES_ICON_POSITION_None)
        Call source.Add("BottomLeft", strings.RES_COOKIES_ICON_POSITION_BottomLeft)
        Call source.Add("BottomRight", strings.RES_COOKIES_ICON_POSITION_BottomRight)
        ' The pairs are copied into a list for binding; with DisplayMember Value and ValueMember
        ' Key, SelectedValue is the key, e.g. "BottomLeft".
        Me.ComboEditCookies.DataSource = source.ToList

        Me.context = context

    End Sub

    Private Sub ButOk_Click(sender As Object, e As EventArgs) Handles ButOk.Click

        Me.m_context.Project.CookieBannerPage = Me.TxtPageCookiesBanner.Text
        ' CInt(True) is -1 in Visual Basic, so the flag is stored as -1 or 0; loading uses CBool,
        ' which reads any nonzero value as checked.
        Me.m_context.Project.ShowCookieBannerOnEveryPage = CInt(Me.ChkShowOnEveryPage.Checked)
        Me.m_context.Project.CookieIconPosition = CStr(Me.ComboEditCookies.SelectedValue)
        Me.m_context.Project.CookieIconTooltip = Me.TxtEditCookiesToolip.Text

        Me.context.SaveProject()

        Me.Close()

    End Sub

    ''' <summary>
    ''' The designer sets DialogResult Cancel on this button, so the form closes without saving.
    ''' </summary>
    Private Sub ButCancel_Click(sender As Object, e As EventArgs) Handles ButCancel.Click

    End Sub

    Private Function CreateNewPage(ByVal parent As Control, ByVal kernel As LMHypKernelWrp11.CLMKernel, ByRef pagename As String, ByRef newPageWebExtension As String) As Boolean
        Dim LocList As New System.Collections.Generic.Dictionary(Of String, String)
        Call LocList.Add(strings.RES_PAGE_COOKIES_BANNER_DESCRIPTION, If(LMWebCreatorCommon.CoreCtx.IsMobile, strings.RES_PAGE_COOKIES_BANNER_MC_PAG, strings.RES_PAGE_COOKIES_BANNER_PAG))
        Dim NewPageForm As New LMWebCreatorKernelRes11.FormCreateNewPage(kernel, LocList)
        If NewPageForm.ShowDialog(Me) <> DialogResult.OK Then
            Return False
        End If
        pagename = NewPageForm.GetPageFilename()
        newPageWebExtension = NewPageForm.PageExtension
        ' The new page is saved at once; ValidatePage reports a page missing on disk as not found.
        kernel.SendEventSave(pagename)
        Return True
    End Function

    Private Sub ButChoosePageCookiesBanner_Click(sender As Object, e As EventArgs) Handles ButChoosePageCookiesBanner.Click

        Dim Dlg = New LMWebCreatorKernelRes11.FormPageChooser(Me.m_context.Kernel)
        Dlg.NewPageAction = AddressOf CreateNewPage
        Dlg.PageName = TxtPageCookiesBanner.Text

        Dlg.ShowDialog(Me)

        ' Only an OK result replaces the path and revalidates it.
        If Dlg.DialogResult = DialogResult.OK Then
            TxtPageCookiesBanner.Text = Dlg.PageName
            ValidatePage()
        End If

    End Sub

    Private Sub ValidatePage()

        ' Clear any earlier error first; an empty path leaves the panel hidden.
        Me.PanErrors.Visible = False

        If Not String.IsNullOrEmpty(TxtPageCookiesBanner.Text) Then

            Try

                Dim fullPath = m_context.Kernel.FileToAbsolutePath(TxtPageCookiesBanner.Text)
                Dim kernel As LMHypKernelWrp11.CLMKernel = CType(m_context.Kernel.GetTempKernel(fullPath), LMHypKernelWrp11.CLMKernel)
                Dim exportname As String = Nothing

                If Not IO.File.Exists(fullPath) Then
                    Me.LabelError.Text = strings.RES_COOKIES_BANNER_FILE_NOTFOUND
                    Me.PanErrors.Visible = True
                    Return
                End If

                kernel.GetExportName(fullPath, exportname)
                kernel.GetCurrentHTMLName(exportname)

                Dim obj As Object = Nothing
                ' The banner page must hold objects named exactly ButAcceptAll and ButDenyAll;
                ' only the first missing one is reported.
                kernel.GetObjectFromName("ButAcceptAll", obj)
                If obj Is Nothing Then
                    Me.LabelError.Text = String.Format(Globalization.CultureInfo.InvariantCulture, strings.RES_COOKIES_BANNER_NOTFOUND, "ButAcceptAll")
                    Me.PanErrors.Visible = True
                    Return
                End If

                kernel.GetObjectFromName("ButDenyAll", obj)
                If obj Is Nothing Then
                    Me.LabelError.Text = String.Format(Globalization.CultureInfo.InvariantCulture, strings.RES_COOKIES_BANNER_NOTFOUND, "ButDenyAll")
                    Me.PanErrors.Visible = True
                End If

            Catch ex As Exception
                Me.LabelError.Text = strings.RES_COOKIES_BANNER_INVALID
                Me.PanErrors.Visible = True
            End Try

        End If

    End Sub

    Private Sub FormCookiesBanner_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Me.TxtPageCookiesBanner.Text = Me.m_context.Project.CookieBannerPage
        Me.ChkShowOnEveryPage.Checked = CBool(Me.m_context.Project.ShowCookieBannerOnEveryPage)

        ' An empty stored position falls back to "None", which must stay a key of the combo list.
        Me.ComboEditCookies.SelectedValue = If(String.IsNullOrEmpty(Me.m_context.Project.CookieIconPosition), "None", Me.m_context.Project.CookieIconPosition)
        ' An empty tooltip shows the default text, and that text is saved on OK.
        Me.TxtEditCookiesToolip.Text = If(String.IsNullOrEmpty(Me.m_context.Project.CookieIconTooltip), strings.RES_COOKIES_ICON_Toolip, Me.m_context.Project.CookieIconTooltip)

        Call Me.ValidatePage()

    End Sub

    Private Sub LnkCookiesHelp_LinkClicked() Handles LnkCookiesHelp.LinkClicked
        Call System.Diagnostics.Process.Start(LMObjectsFactoryCommon.links.CookieHelp)
    End Sub

    Private Sub ButRemovePageCookiesBanner_Click(sender As Object, e As EventArgs) Handles ButRemovePageCookiesBanner.Click
        TxtPageCookiesBanner.Text = ""
    End Sub
End Class
