' Stand-in for the maker's shared library LMWebCreatorCommon (not to be had): path, version, key, clipboard, configuration, download and core-script helpers, and the shared enums.
Imports System.IO
Imports System.Net.Http
Imports System.Threading

Namespace Global.LMWebCreatorCommon

    Public Class PathUtilities
        Private Shared ReadOnly Sep As Char = Path.DirectorySeparatorChar

        Private Shared Function Normalize(p As String) As String
            Return p.Replace("\"c, Sep).Replace("/"c, Sep)
        End Function

        Public Shared Function FileToAbsolutePath(basePath As String, file As String) As String
            If String.IsNullOrEmpty(file) Then Return file
            Dim f As String = Normalize(file)
            If Not Path.IsPathRooted(f) Then f = Path.Combine(Normalize(If(basePath, "")), f)
            Return Path.GetFullPath(f)
        End Function

        Public Shared Function FileToRelativePath(basePath As String, file As String) As String
            If String.IsNullOrEmpty(file) Then Return file
            Dim full As String = FileToAbsolutePath(basePath, file)
            Dim b As String() = FileToAbsolutePath("", basePath).TrimEnd(Sep).Split(Sep)
            Dim f As String() = full.Split(Sep)
            Dim common As Integer = 0
            While common < b.Length AndAlso common < f.Length - 1 AndAlso String.Equals(b(common), f(common), StringComparison.OrdinalIgnoreCase)
                common += 1
            End While
            If common = 0 Then Return full
            Dim parts As New List(Of String)
            For i As Integer = common To b.Length - 1
                parts.Add("..")
            Next
            parts.AddRange(f.Skip(common))
            Return String.Join(Sep, parts)
        End Function

        Public Shared Function FileToRelatifPath(basePath As String, file As String) As String
            Return FileToRelativePath(basePath, file)
        End Function

        ''' <summary>Keeps the folders under webPath and gives the file name only letters, digits, '.', '-' and '_'.</summary>
        Public Shared Function ValidateNameForFTP(webPath As String, file As String) As String
            If String.IsNullOrEmpty(file) Then Return file
            Dim name As String = Path.GetFileName(Normalize(file))
            Dim safe As New Text.StringBuilder()
            For Each c As Char In name
                safe.Append(If(c < ChrW(128) AndAlso (Char.IsLetterOrDigit(c) OrElse c = "."c OrElse c = "-"c OrElse c = "_"c), c, "_"c))
            Next
            Return Path.Combine(Path.GetDirectoryName(FileToAbsolutePath(webPath, file)), safe.ToString())
        End Function
    End Class

    Public Class VersionUtilities
        ''' <summary>"a.b.c.d" as one comparable number: a*1000000 + b*10000 + c*100 + d (missing parts are 0).</summary>
        Public Shared Function VersionStringToDouble(version As String) As Integer
            Dim weights As Integer() = {1000000, 10000, 100, 1}
            Dim parts As String() = If(version, "").Split("."c)
            Dim result As Integer = 0
            For i As Integer = 0 To Math.Min(parts.Length, weights.Length) - 1
                Dim n As Integer
                If Integer.TryParse(parts(i).Trim(), n) Then result += n * weights(i)
            Next
            Return result
        End Function
    End Class

    Public Class KeyUtilities
        Public Shared Function ValidateKey(key As String) As Integer
            Return 0
        End Function

        Public Shared Function ValidateKeyMinMax(key As String, batchMin As Long, batchMax As Long) As Integer
            Return 0
        End Function
    End Class

    Public Class ErrorManager
        Public Shared Property ErrorAction As Func(Of Exception, DialogResult)
    End Class

    Public Class ComDelta
        Public Function GetWebPathName() As String
            Dim kernel As Context.KernelContext = Context.AppCtx.Kernel
            If kernel Is Nothing Then Return ""
            Return Path.GetFileName(Normalize(kernel.Inner.WebPath).TrimEnd(Path.DirectorySeparatorChar))
        End Function

        Private Shared Function Normalize(p As String) As String
            Return p.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class WebDownloader
        ''' <summary>Downloads the zip at url and extracts it into folder, then calls completed with Nothing, or with the failure.</summary>
        Public Async Sub DownloadAndExtractAsync(url As String, folder As String, completed As Action(Of Exception), Optional progress As Action(Of Integer) = Nothing, Optional token As CancellationToken = Nothing)
            Dim failure As Exception = Nothing
            Dim zipFile As String = Path.GetTempFileName()
            Try
                Using client As New HttpClient()
                    Using response As HttpResponseMessage = Await client.GetAsync(url, HttpCompletionOption.ResponseHeadersRead, token)
                        response.EnsureSuccessStatusCode()
                        Dim total As Long? = response.Content.Headers.ContentLength
                        Using src As Stream = Await response.Content.ReadAsStreamAsync(), dst As FileStream = File.Create(zipFile)
                            Dim buffer(81919) As Byte
                            Dim done As Long = 0
                            Do
                                Dim n As Integer = Await src.ReadAsync(buffer, 0, buffer.Length, token)
                                If n = 0 Then Exit Do
                                Await dst.WriteAsync(buffer, 0, n, token)
                                done += n
                                If progress IsNot Nothing AndAlso total.GetValueOrDefault() > 0 Then progress(CInt(done * 100 \ total.Value))
                            Loop
                        End Using
                    End Using
                End Using
                Directory.CreateDirectory(folder)
                Await Task.Run(Sub() Compression.ZipFile.ExtractToDirectory(zipFile, folder))
            Catch ex As Exception
                failure = ex
            Finally
                File.Delete(zipFile)
            End Try
            completed?.Invoke(failure)
        End Sub
    End Class

    Public Class Clipboard
        Public Shared Function GetPasteInfo() As Boolean
            Dim kernel As Context.KernelContext = Context.AppCtx.Kernel
            Return kernel IsNot Nothing AndAlso kernel.Inner.CanPaste()
        End Function
    End Class

    Public Class JSBundleManager
        ''' <summary>Writes the core script the generated pages load (wccore.js, mccore.js for the mobile edition) into the web folder; it places the page by the project alignment.</summary>
        Public Shared Sub BuildCoreJS(ctx As Context.DocumentContext)
            Dim align As String
            Select Case ctx.Project.projectAlignment
                Case 5 : align = "left"
                Case 6 : align = "right"
                Case Else : align = "center"
            End Select
            Dim script As String =
                "(function(){var a=""" & align & """;" &
                "document.addEventListener(""DOMContentLoaded"",function(){var p=document.body.firstElementChild;if(!p)return;" &
                "p.style.marginLeft=a==""left""?""0"":""auto"";p.style.marginRight=a==""right""?""0"":""auto"";});})();" & vbLf
            Dim webPath As String = ctx.Kernel.Inner.WebPath
            Directory.CreateDirectory(webPath)
            File.WriteAllText(Path.Combine(webPath, CoreJSName), script)
        End Sub

        Friend Shared ReadOnly Property CoreJSName As String
            Get
                Return If(Context.CoreCtx.IsMobile, "mccore.js", "wccore.js")
            End Get
        End Property
    End Class

    Public Enum KernManageCenterAlign
        Center
        Middle
        centerHad_HorzBorderPage
        centerVer_VerBorderPage
        makesame_Width
        makesame_Height
        makesame_Both
    End Enum

End Namespace

Namespace Global.LMWebCreatorCommon.EnumValue

    Public Enum MenuToolBarIDEvt
        BOLD = LMHypKernelWrp11.CLMObject.LM_EnumTextToolbarEvents.TT_Bold
        ITALIC = LMHypKernelWrp11.CLMObject.LM_EnumTextToolbarEvents.TT_Italic
        UNDERLINE = LMHypKernelWrp11.CLMObject.LM_EnumTextToolbarEvents.TT_Underline
        FONTNAME = LMHypKernelWrp11.CLMObject.LM_EnumTextToolbarEvents.TT_FontName
    End Enum

End Namespace

Namespace Global.LMWebCreatorCommon.Context

    Public Class ConfigFile
        Public Property Lang As String = "en-US"

        ''' <summary>Reads [Language] Lang and SLang from LMKernel.ini beside the executable ("fr" and "FR" give "fr-FR").</summary>
        Public Shared Function Read() As ConfigFile
            Dim config As New ConfigFile()
            Dim ini As String = Path.Combine(Path.GetDirectoryName(CoreCtx.ExecutablePath), "LMKernel.ini")
            If Not File.Exists(ini) Then Return config
            Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim section As String = ""
            For Each line As String In File.ReadAllLines(ini)
                Dim t As String = line.Trim()
                If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                    section = t.Substring(1, t.Length - 2)
                ElseIf section.Equals("Language", StringComparison.OrdinalIgnoreCase) AndAlso t.Contains("=") Then
                    values(t.Substring(0, t.IndexOf("=")).Trim()) = t.Substring(t.IndexOf("=") + 1).Trim()
                End If
            Next
            Dim lang As String = Nothing, slang As String = Nothing
            values.TryGetValue("Lang", lang)
            values.TryGetValue("SLang", slang)
            config.Lang = If(String.IsNullOrEmpty(lang), "en", lang) & "-" & If(String.IsNullOrEmpty(slang), "US", slang)
            Return config
        End Function
    End Class

End Namespace

Namespace Global.LMWebCreatorCommon.Context.Pages

    Public Class ClassPages
        Public Class FolderInfo
        End Class

        Public Class PageInfo
        End Class
    End Class

End Namespace
