' Stand-in for the maker's page-engine kernel wrapper LMHypKernelWrp11 (not to be had): generating the site (one plain HTML file per page, with the files it refers to) and minifying its CSS/JS.
Imports LMHypPageWRP11
Imports System.Text.RegularExpressions

Namespace Global.LMHypKernelWrp11

    Partial Public Class CLMKernel

        Public Sub RegenerateObjects()
            GenerateSite()
        End Sub

        Friend Sub GenerateSite()
            If ScnPath = "" Then Return
            IO.Directory.CreateDirectory(WebPath)
            For Each file In IO.Directory.GetFiles(ScnPath, "*.pag", IO.SearchOption.AllDirectories)
                If file.StartsWith(WebPath, StringComparison.OrdinalIgnoreCase) Then Continue For
                GeneratePage(file, If(m_page IsNot Nothing AndAlso String.Equals(file, m_page.Filename, StringComparison.OrdinalIgnoreCase), m_page, ReadPage(file)))
            Next
        End Sub

        ''' <summary>Writes one page's HTML file into the web folder.</summary>
        Friend Sub GeneratePage(file As String, page As CLMPage)
            Dim target = HtmlFileFor(file, page.WebExtension)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(target))
            IO.File.WriteAllText(target, PageHtml(page, IO.Path.GetDirectoryName(target)), System.Text.Encoding.UTF8)
        End Sub

        Private Function PageHtml(page As CLMPage, targetDir As String) As String
            Dim enc = Function(s As String) Net.WebUtility.HtmlEncode(If(s, ""))
            Dim sb As New System.Text.StringBuilder()
            sb.AppendLine("<!DOCTYPE html>").AppendLine("<html>").AppendLine("<head>").AppendLine("<meta charset=""utf-8"">")
            sb.AppendLine(m_project.W3CScriptBeforeHead)
            sb.Append("<title>").Append(enc(page.CaptionTitle)).AppendLine("</title>")
            sb.AppendLine(If(page.UseProjectMeta, m_project.MetaTags, page.Metatags))
            sb.AppendLine(If(page.GoogleAnalytics <> "", page.GoogleAnalytics, m_project.GoogleAnalytics))
            sb.AppendLine(m_project.W3CScriptHead)
            sb.Append("<script src=""").Append(enc(WebUrl(targetDir, IO.Path.Combine(WebPath, LMWebCreatorCommon.JSBundleManager.CoreJSName)))).AppendLine("""></script>")
            sb.AppendLine("</head>")
            sb.Append("<body style=""margin:0""><div style=""position:relative;margin:").Append(If(ProjectAlignment = 2, "0 auto", "0")).Append(";width:").Append(page.w).Append("px;height:").Append(page.h).Append("px")
            If page.BackgroundFile <> "" Then sb.Append(";background-image:url('").Append(CopyReferenced(page.BackgroundFile, targetDir)).Append("')")
            sb.AppendLine(""">")
            For level = 1 To 6
                If page.GetTagHn(level) <> "" Then sb.Append("<h").Append(level).Append(" style=""position:absolute;left:-9999px"">").Append(enc(page.GetTagHn(level))).Append("</h").Append(level).AppendLine(">")
            Next
            Dim z = 1
            For Each o In page.Objects
                sb.Append("<div id=""").Append(enc(o.objectname)).Append(""" style=""position:absolute;left:").Append(o.XRelativeToPage).Append("px;top:").Append(o.YRelativeToPage).Append("px;width:").Append(o.w).Append("px;height:").Append(o.h).Append("px;z-index:").Append(z).Append(TextStyle(o)).Append(""">")
                Dim content As String
                If o.Source <> "" Then
                    content = "<img src=""" & enc(CopyReferenced(o.Source, targetDir)) & """ alt=""" & enc(o.objectname) & """ style=""width:100%;height:100%"">"
                ElseIf o.NeedTextToolbar Then
                    content = TextHtml(o, enc(o.Text))
                Else
                    content = ""
                End If
                If o.Link <> "" Then
                    Dim href = o.Link
                    If href.EndsWith(".pag", StringComparison.OrdinalIgnoreCase) Then href = WebUrl(targetDir, HtmlFileFor(FileToAbsolutePath(href), GetWebExtensionFromPageFile(FileToAbsolutePath(href))))
                    content = "<a href=""" & enc(href) & """>" & If(content = "", enc(o.objectname), content) & "</a>"
                End If
                sb.Append(content).AppendLine("</div>")
                z += 1
            Next
            sb.AppendLine("</div>")
            If m_project.LMScript <> "" Then sb.Append("<script>").Append(m_project.LMScript).AppendLine("</script>")
            sb.AppendLine(m_project.W3CScript)
            sb.AppendLine("</body>").AppendLine("</html>")
            Return sb.ToString()
        End Function

        Private Function TextStyle(o As CLMObject) As String
            If Not o.NeedTextToolbar Then Return ""
            Dim st = Function(code As Integer) As String
                         Dim v As String = Nothing
                         o.GetTextToolbarState(code, v)
                         Return v
                     End Function
            Dim sb As New System.Text.StringBuilder()
            If st(CLMObject.LM_EnumTextToolbarEvents.TT_Bold) = "1" Then sb.Append(";font-weight:bold")
            If st(CLMObject.LM_EnumTextToolbarEvents.TT_Italic) = "1" Then sb.Append(";font-style:italic")
            If st(CLMObject.LM_EnumTextToolbarEvents.TT_Underline) = "1" Then sb.Append(";text-decoration:underline")
            sb.Append(";font-family:'").Append(st(CLMObject.LM_EnumTextToolbarEvents.TT_FontName)).Append("'")
            sb.Append(";font-size:").Append(Val(st(CLMObject.LM_EnumTextToolbarEvents.TT_FontSize))).Append("pt")
            sb.Append(";color:rgb(").Append(st(CLMObject.TextColor)).Append(")")
            sb.Append(";text-align:").Append({"left", "center", "right", "justify"}(Math.Min(3, Math.Max(0, CInt(Val(st(CLMObject.LM_EnumTextToolbarEvents.TT_JustifyMode)))))))
            sb.Append(";padding-left:").Append(CInt(Val(st(CLMObject.LM_EnumTextToolbarEvents.TT_IndentMode))) * 20).Append("px")
            Return sb.ToString()
        End Function

        Private Function TextHtml(o As CLMObject, encoded As String) As String
            Dim bullet As String = Nothing, number As String = Nothing
            o.GetTextToolbarState(CLMObject.LM_EnumTextToolbarEvents.TT_Bullet, bullet)
            o.GetTextToolbarState(CLMObject.LM_EnumTextToolbarEvents.TT_Number, number)
            Dim lines = encoded.Replace(vbCrLf, vbLf).Split(ChrW(10))
            If bullet = "1" OrElse number = "1" Then
                Dim tag = If(number = "1", "ol", "ul")
                Return "<" & tag & ">" & String.Concat(lines.Select(Function(l) "<li>" & l & "</li>")) & "</" & tag & ">"
            End If
            Return String.Join("<br>", lines)
        End Function

        ''' <summary>Copies a file the page refers to into the web folder's "files" folder; returns its address from the page.</summary>
        Private Function CopyReferenced(file As String, targetDir As String) As String
            Dim source = FileToAbsolutePath(file)
            If Not IO.File.Exists(source) Then Return file.Replace("\", "/")
            Dim filesDir = IO.Path.Combine(WebPath, "files")
            IO.Directory.CreateDirectory(filesDir)
            Dim target = IO.Path.Combine(filesDir, IO.Path.GetFileName(source))
            If Not String.Equals(source, target, StringComparison.OrdinalIgnoreCase) Then IO.File.Copy(source, target, True)
            Return WebUrl(targetDir, target)
        End Function

        Private Function WebUrl(targetDir As String, file As String) As String
            If Not file.StartsWith(WebPath, StringComparison.OrdinalIgnoreCase) Then Return IO.Path.GetFileName(file)
            Dim up = String.Concat(Enumerable.Repeat("../", (targetDir & IO.Path.DirectorySeparatorChar).Substring(WebPath.Length).Split(New Char() {IO.Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries).Length))
            Return If(up = "", "./", up) & file.Substring(WebPath.Length).Replace(IO.Path.DirectorySeparatorChar, "/"c)
        End Function

        ''' <summary>Strips comments and needless whitespace from the .css and .js files of a folder.</summary>
        Public Sub MinifyDirectory(dir As String)
            dir = LocalPath(dir)
            If Not IO.Directory.Exists(dir) Then Return
            For Each file In IO.Directory.GetFiles(dir, "*.*", IO.SearchOption.AllDirectories)
                Dim ext = IO.Path.GetExtension(file).ToLowerInvariant()
                If ext <> ".css" AndAlso ext <> ".js" Then Continue For
                If file.EndsWith(".min" & ext, StringComparison.OrdinalIgnoreCase) Then Continue For
                IO.File.WriteAllText(file, Minify(IO.File.ReadAllText(file), ext = ".js"))
            Next
        End Sub

        Friend Shared Function Minify(text As String, isJs As Boolean) As String
            Dim sb As New System.Text.StringBuilder()
            Dim i = 0
            Dim pendingSpace = False
            Dim pendingNewline = False
            While i < text.Length
                Dim c = text(i)
                If c = """"c OrElse c = "'"c OrElse (isJs AndAlso c = "`"c) Then
                    Dim j = i + 1
                    While j < text.Length AndAlso text(j) <> c
                        If text(j) = "\"c Then j += 1
                        j += 1
                    End While
                    FlushSpace(sb, pendingSpace, pendingNewline, c)
                    sb.Append(text, i, Math.Min(j + 1, text.Length) - i)
                    i = j + 1
                ElseIf c = "/"c AndAlso i + 1 < text.Length AndAlso text(i + 1) = "*"c Then
                    Dim j = text.IndexOf("*/", i + 2)
                    i = If(j < 0, text.Length, j + 2)
                    pendingSpace = True
                ElseIf isJs AndAlso c = "/"c AndAlso i + 1 < text.Length AndAlso text(i + 1) = "/"c Then
                    Dim j = text.IndexOf(ChrW(10), i)
                    i = If(j < 0, text.Length, j)
                ElseIf Char.IsWhiteSpace(c) Then
                    If c = ChrW(10) Then pendingNewline = True Else pendingSpace = True
                    i += 1
                Else
                    FlushSpace(sb, pendingSpace, pendingNewline, c)
                    sb.Append(c)
                    i += 1
                End If
            End While
            Return sb.ToString()
        End Function

        Private Shared Sub FlushSpace(sb As System.Text.StringBuilder, ByRef pendingSpace As Boolean, ByRef pendingNewline As Boolean, nextChar As Char)
            If sb.Length > 0 AndAlso (pendingSpace OrElse pendingNewline) Then
                Dim prev = sb(sb.Length - 1)
                Const tight As String = "{}();,:=+-*/<>!&|?[]"
                If pendingNewline AndAlso Not "{(;,:=*/<>!&|?[".Contains(prev) Then
                    sb.Append(ChrW(10))
                ElseIf (Not tight.Contains(prev) AndAlso Not tight.Contains(nextChar)) OrElse (prev = nextChar AndAlso (prev = "+"c OrElse prev = "-"c)) Then
                    sb.Append(" "c)
                End If
            End If
            pendingSpace = False
            pendingNewline = False
        End Sub
    End Class
End Namespace
