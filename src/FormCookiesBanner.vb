' Lets the user edit a project's cookie-banner settings (banner page, the show-on-every-page flag,
' the icon position and its tooltip), and checks that the chosen page exists and contains
' ButAcceptAll and ButDenyAll objects. On OK the values are stored on the project, the project is
' saved and PostSave regenerates lmcookiesbanner.js in the web folder. PostSave reads the exported
' banner page's HTML and its sibling .js and .css files, prefixes element ids with
' LmCookiesBanner_, and emits a script that passes them as camel-cased JSON to
' CookieAcceptation.setCookieOptions, plus a fallback call to setCookieBannerPage. BuildHtml,
' BuildJs and BuildCss fill one shared CookiesOptions instance, in that order.
Imports System.Windows.Forms
Imports System.Net.Http
Imports MagicLibrary
Imports LMUtilRes11
Imports System.IO
Imports LMHypKernelWrp11
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization

<System.CLSCompliant(False)>
Public Class FormCookiesBanner
    Inherits LMWebCreatorCommon.BaseForm

    Public Sub New(context As LMWebCreatorCommon.PageContext)

        Call InitializeComponent()
        Call MyBase.Initalize(context)

        ' Binds a list of key/value pairs; FormCookiesBanner_Shown selects by value and falls back
        ' to "None" when the project has no position.
        Dim source = New Dictionary(Of String, String)
        Call source.Add("None", strings.RES_COOKIES_ICON_POSITION_None)
        Call source.Add("BottomLeft", strings.RES_COOKIES_ICON_POSITION_BottomLeft)
        Call source.Add("BottomRight", strings.RES_COOKIES_ICON_POSITION_BottomRight)
        Me.ComboEditCookies.DataSource = source.ToList

        Me.context = context

    End Sub

    ''' <summary>
    ''' ShowCookieBannerOnEveryPage is an Integer, so CInt turns True into -1 and False into 0;
    ''' PostSave only tests for a nonzero value. The project is saved before PostSave, so
    ''' lmcookiesbanner.js is rebuilt from the values just stored.
    ''' </summary>
    Private Sub ButOk_Click(sender As Object, e As EventArgs) Handles ButOk.Click

        Me.m_context.Project.CookieBannerPage = Me.TxtPageCookiesBanner.Text
        Me.m_context.Project.ShowCookieBannerOnEveryPage = CInt(Me.ChkShowOnEveryPage.Checked)
        Me.m_context.Project.CookieIconPosition = CStr(Me.ComboEditCookies.SelectedValue)
        Me.m_context.Project.CookieIconTooltip = Me.TxtEditCookiesToolip.Text

        Me.context.SaveProject()
        PostSave(Me.m_context.Project)

        Me.Close()

    End Sub

    Private Sub ButCancel_Click(sender As Object, e As EventArgs) Handles ButCancel.Click

    End Sub

    ''' <summary>
    ''' Used as the chooser's NewPageAction callback. It offers one template (mobile or desktop,
    ''' chosen by CoreCtx.IsMobile). On cancel it returns False and leaves both ByRef outputs
    ''' unchanged; on OK it fills them from the dialog and raises a save event for the new page.
    ''' </summary>
    Private Function CreateNewPage(ByVal parent As Control, ByVal kernel As LMHypKernelWrp11.CLMKernel, ByRef pagename As String, ByRef newPageWebExtension As String) As Boolean
        Dim LocList As New System.Collections.Generic.Dictionary(Of String, String)
        Call LocList.Add(strings.RES_PAGE_COOKIES_BANNER_DESCRIPTION, If(LMWebCreatorCommon.CoreCtx.IsMobile, strings.RES_PAGE_COOKIES_BANNER_MC_PAG, strings.RES_PAGE_COOKIES_BANNER_PAG))
        Dim NewPageForm As New LMWebCreatorKernelRes11.FormCreateNewPage(kernel, LocList)
        If NewPageForm.ShowDialog(Me) <> DialogResult.OK Then
            Return False
        End If
        pagename = NewPageForm.GetPageFilename()
        newPageWebExtension = NewPageForm.PageExtension
        kernel.SendEventSave(pagename)
        Return True
    End Function

    Private Sub ButChoosePageCookiesBanner_Click(sender As Object, e As EventArgs) Handles ButChoosePageCookiesBanner.Click

        ' The dialog starts on the currently entered page, and the text box is only overwritten,
        ' then revalidated, when the user confirms.
        Using Dlg = New LMWebCreatorKernelRes11.FormPageChooser(Me.m_context.Kernel)
            Dlg.NewPageAction = AddressOf CreateNewPage
            Dlg.PageName = TxtPageCookiesBanner.Text

            Dlg.ShowDialog(Me)

            If Dlg.DialogResult = DialogResult.OK Then
                TxtPageCookiesBanner.Text = Dlg.PageName
                ValidatePage()
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Hides the error panel first, so an empty page name leaves no error shown. Otherwise the
    ''' first failed check sets the message and shows the panel, and any exception from the kernel
    ''' calls is reported as the generic invalid-page message.
    ''' </summary>
    Private Sub ValidatePage()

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

                ' Resolves the page's export name and then its current HTML name before its
                ' objects are looked up by name.
                kernel.GetExportName(fullPath, exportname)
                kernel.GetCurrentHTMLName(exportname)

                Dim obj As Object = Nothing
                ' A missing ButAcceptAll stops validation, so at most one missing button is
                ' reported at a time.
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

    ''' <summary>
    ''' Fills the controls from the project, using the default tooltip resource when none is stored,
    ''' then validates so any problem with a saved page shows as soon as the form opens.
    ''' </summary>
    Private Sub FormCookiesBanner_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Me.TxtPageCookiesBanner.Text = Me.m_context.Project.CookieBannerPage
        Me.ChkShowOnEveryPage.Checked = CBool(Me.m_context.Project.ShowCookieBannerOnEveryPage)

        Me.ComboEditCookies.SelectedValue = If(String.IsNullOrEmpty(Me.m_context.Project.CookieIconPosition), "None", Me.m_context.Project.CookieIconPosition)
        Me.TxtEditCookiesToolip.Text = If(String.IsNullOrEmpty(Me.m_context.Project.CookieIconTooltip), strings.RES_COOKIES_ICON_Toolip, Me.m_context.Project.CookieIconTooltip)

        Call Me.ValidatePage()

    End Sub

    Private Sub LnkCookiesHelp_LinkClicked() Handles LnkCookiesHelp.LinkClicked
        Call System.Diagnostics.Process.Start(LMObjectsFactoryCommon.links.CookieHelp)
    End Sub

    Private Sub ButRemovePageCookiesBanner_Click(sender As Object, e As EventArgs) Handles ButRemovePageCookiesBanner.Click
        ' An empty page name makes PostSave write an empty lmcookiesbanner.js.
        TxtPageCookiesBanner.Text = ""
    End Sub

#Region "build"


    ''' <summary>
    ''' Serialized with camel-case names, so the JSON keys are bannerPage (with html, js and css),
    ''' icon (with position and tooltip), backColor and isMobile.
    ''' </summary>
    Private Class CookiesOptions
        Public Property BannerPage As New BannerPageOptions()
        Public Property Icon As New IconOptions()
        Public Property BackColor As String
        Public Property isMobile As Boolean
    End Class

    Private Class BannerPageOptions
        Public Html As String = ""
        Public Js As String = ""
        Public Css As String = ""
    End Class

    Private Class IconOptions
        Public Property Position As String
        Public Property Tooltip As String
    End Class

    Private Shared ReadOnly jsonSettings As JsonSerializerSettings = New JsonSerializerSettings() With {
        .ContractResolver = New CamelCasePropertyNamesContractResolver()
    }

    ''' <summary>
    ''' The banner page is located through its export name inside the kernel's WebPath. Everything
    ''' is wrapped in a jQuery IIFE. If the exported file is missing or empty, only the wrapper and
    ''' the optional isAccepted call are written. The file is rewritten on every call, even with no
    ''' lines.
    ''' </summary>
    Friend Shared Sub PostSave(project As CLMProject)
        Dim _kernel As Object = Nothing
        project.GetKernel(_kernel)
        Dim kernel As CLMKernel = CType(_kernel, CLMKernel)

        Dim lines As New List(Of String)

        If Not String.IsNullOrWhiteSpace(project.CookieBannerPage) Then
            Dim p = kernel.FileToAbsolutePath(project.CookieBannerPage)
            If File.Exists(p) Then
                Dim tempKernel As CLMKernel = CType(kernel.GetTempKernel(p), CLMKernel)
                Dim tempTitle As String = Nothing
                tempKernel.GetExportName(p, tempTitle)
                tempKernel.GetCurrentHTMLName(tempTitle)
                tempTitle = Path.Combine(kernel.WebPath, tempTitle)
                lines.Add("(function ($) {")

                If File.Exists(tempTitle) Then

                    Dim pageLines = File.ReadAllLines(tempTitle)
                    If pageLines.Length > 0 Then
                        Dim options As New CookiesOptions()
                        ' This line opens the call, and the serialized options followed by ");"
                        ' close it on the next added line.
                        lines.Add("if (CookieAcceptation.setCookieOptions) CookieAcceptation.setCookieOptions(")
                        BuildHtml(pageLines, options)
                        ' Only .html exports get their .js and .css companions. BuildJs and
                        ' BuildCss replace pageLines with those files' contents.
                        If tempTitle.EndsWith(".html") Then
                            BuildJs(kernel, tempTitle, pageLines, options)
                            BuildCss(tempTitle, pageLines, options)
                        End If
                        options.isMobile = kernel.isjQueryMobileVersion()
                        options.Icon.Position = project.CookieIconPosition
                        options.Icon.Tooltip = project.CookieIconTooltip
                        lines.Add($"{JsonConvert.SerializeObject(options, jsonSettings)});")
                        lines.Add(BuildBefore80023(pageLines, options))

                    End If

                End If

                If project.ShowCookieBannerOnEveryPage <> 0 Then
                    lines.Add($"CookieAcceptation.isAccepted('ALL');")
                End If
                lines.Add("})(jQuery);")
            End If
        End If
        File.WriteAllLines(Path.Combine(kernel.WebPath, "lmcookiesbanner.js"), lines)
    End Sub

    ''' <summary>
    ''' Backslashes are escaped before quotes, so the backslashes added for quotes are not doubled.
    ''' For example, it's becomes it\'s.
    ''' </summary>
    Private Shared Function BuildBefore80023(lines() As String, options As CookiesOptions) As String
        ' Backslashes, single quotes and newlines are escaped so each part fits in a single-quoted JS
        ' string.
        ' isMobile is lowercased to give "true" or "false".
        Return "if (!CookieAcceptation.setCookieOptions) CookieAcceptation.setCookieBannerPage('" + options.BannerPage.Html.Replace("\", "\\").Replace("'", "\'").Replace(Environment.NewLine, "\n") + "','" + options.BannerPage.Js.Replace("\", "\\").Replace("'", "\'").Replace(Environment.NewLine, "\n") + "','" + options.BannerPage.Css.Replace("\", "\\").Replace("'", "\'").Replace(Environment.NewLine, "\n") + "','" + options.BackColor + "'," + options.isMobile.ToString().ToLower() + ");"
    End Function

    ''' <summary>
    ''' Lines that both start with &lt;script and end with &lt;/script&gt; are dropped. Every other
    ''' line has id and data-theme values that follow a space prefixed. For example, &lt;div
    ''' id="Text1"&gt; becomes &lt;div id="LmCookiesBanner_Text1"&gt;.
    ''' </summary>
    Private Shared Sub BuildHtml(lines() As String, options As CookiesOptions)
        For Each line In lines
            If Not line.StartsWith("<script") OrElse Not line.EndsWith("</script>") Then
                options.BannerPage.Html &= line.Replace(" id='", " id='LmCookiesBanner_").Replace(" id=""", " id=""LmCookiesBanner_").Replace(" data-theme=""", " data-theme=""LmCookiesBanner_").Replace(" data-theme='", " data-theme='LmCookiesBanner_") & Environment.NewLine
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the file next to the exported page with .html swapped for .js. For jQuery Mobile
    ''' exports, every line is kept, with getElementById arguments, '#' or "#" selectors and id=
    ''' values prefixed. Otherwise, lines before the first line that is exactly "try {" are skipped.
    ''' </summary>
    Private Shared Sub BuildJs(kernel As CLMKernel, fileName As String, ByRef lines() As String, options As CookiesOptions)
        Dim jsFile = fileName.Replace(".html", ".js")
        If File.Exists(jsFile) Then
            lines = File.ReadAllLines(jsFile)
            If kernel.isjQueryMobileVersion() Then
                For Each li In lines
                    options.BannerPage.Js &= li.Replace("document.getElementById('", "document.getElementById('LmCookiesBanner_").Replace("""#", """#LmCookiesBanner_").Replace("'#", "'#LmCookiesBanner_").Replace("id=""", "id=""LmCookiesBanner_").Replace("id='", "id='LmCookiesBanner_") & Environment.NewLine
                Next
            Else
                Dim startedLine As Boolean = False
                For Each line In lines
                    If Not startedLine Then
                        If line = "try {" Then
                            startedLine = True
                        Else
                            Continue For
                        End If
                    End If
                    ' The object name is taken to be the first (" found from index 26, and the
                    ' prefix goes right after that quote, giving ("LmCookiesBanner_Name.
                    If line.StartsWith("LMObjects[objindex++]") Then
                        Dim i = line.IndexOf("(""", 26)
                        line = line.Insert(i + 2, "LmCookiesBanner_")
                    End If
                    options.BannerPage.Js &= line & Environment.NewLine
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lines before the first rule starting with # are dropped, except a background-color line,
    ''' whose value becomes BackColor. For example, "background-color: red;" gives "red". BackColor
    ''' is set even when no .css file exists, to "" in that case.
    ''' </summary>
    Private Shared Sub BuildCss(fileName As String, ByRef lines() As String, options As CookiesOptions)
        Dim cssFile = fileName.Replace(".html", ".css")
        Dim bodyBackColor As String = ""
        If File.Exists(cssFile) Then
            lines = File.ReadAllLines(cssFile)
            Dim enableLines = False
            Dim currentElement = ""
            For Each line In lines
                If line.StartsWith("#") Then
                    ' Takes the selector's first token without its #. For example,
                    ' "#Text1_Container {" gives Text1_Container, which is trimmed to Text1, so
                    ' the rewrite yields #LmCookiesBanner_Text1_Container.
                    currentElement = line.Split({" "c, "{"c, ":"c}, StringSplitOptions.RemoveEmptyEntries)(0).Substring(1)
                    If currentElement.EndsWith("_Container") Then
                        currentElement = currentElement.Substring(0, currentElement.Length - "_Container".Length)
                    End If
                    line = line.Replace("#" + currentElement, "#LmCookiesBanner_" + currentElement).Replace("-" + currentElement, "-LmCookiesBanner_" + currentElement)
                    enableLines = True
                ElseIf enableLines Then
                    line = line.Replace("#" + currentElement, "#LmCookiesBanner_" + currentElement).Replace("-" + currentElement, "-LmCookiesBanner_" + currentElement)
                ElseIf line.StartsWith("background-color:") Then
                    bodyBackColor = line.Replace("background-color:", "").Replace(";", "").Trim()
                    Continue For
                Else
                    Continue For
                End If
                options.BannerPage.Css &= line & Environment.NewLine
            Next
        End If
        options.BackColor = bodyBackColor
    End Sub

#End Region

End Class
