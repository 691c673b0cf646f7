' Stand-in for the maker's page-engine kernel wrapper LMHypKernelWrp11 (not to be had): the model's files (.lwc project, .pag pages, plain key=value sections), site generation, scripts, palette and settings.
Imports LMHypPageWRP11
Imports LMHypAppWRP11

Namespace Global.LMHypKernelWrp11

    Partial Public Class CLMKernel

        Private m_appData As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private m_activationGuid As String = ""
        Private m_silent As Integer
        Friend Property ProjectAlignment As Integer = 2
        Friend Property ZoomX As Double = 1
        Friend Property ZoomY As Double = 1

        ' ---- page and project files ----

        Friend Shared Function LocalPath(path As String) As String
            If String.IsNullOrEmpty(path) Then Return ""
            Return IO.Path.GetFullPath(path.Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Function

        Friend Shared Sub WritePageText(sb As System.Text.StringBuilder, page As CLMPage)
            TextFormat.WriteSection(sb, "page", PropsWithText(page))
            For Each o In page.Objects
                WriteObject(sb, o)
            Next
            For Each m In page.Masks
                TextFormat.WriteSection(sb, "mask", {New KeyValuePair(Of String, String)("mask", m)})
            Next
        End Sub

        Friend Shared Sub WriteObject(sb As System.Text.StringBuilder, o As CLMObject)
            TextFormat.WriteSection(sb, "object", PropsWithText(o))
        End Sub

        Private Shared Function PropsWithText(o As CLMObject) As List(Of KeyValuePair(Of String, String))
            Dim values = TextFormat.GetProps(o)
            values.AddRange(o.TextState.Select(Function(kv) New KeyValuePair(Of String, String)("tt." & kv.Key, kv.Value)))
            Return values
        End Function

        Friend Shared Sub WritePage(page As CLMPage, file As String)
            Dim sb As New System.Text.StringBuilder()
            WritePageText(sb, page)
            file = LocalPath(file)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
            IO.File.WriteAllText(file, sb.ToString())
        End Sub

        Private Function ReadObject(values As Dictionary(Of String, String)) As CLMObject
            Dim type As String = Nothing, name As String = Nothing
            values.TryGetValue("ObjType", type)
            values.TryGetValue("objectname", name)
            Dim o = NewObject(If(type, "LMBOX"), If(name, "Object"))
            ReadState(o, values)
            Return o
        End Function

        Private Shared Sub ReadState(o As CLMObject, values As Dictionary(Of String, String))
            TextFormat.SetProps(o, values)
            For Each kv In values.Where(Function(v) v.Key.StartsWith("tt."))
                o.TextState(CInt(kv.Key.Substring(3))) = kv.Value
            Next
        End Sub

        Private Function ReadPage(file As String) As CLMPage
            Dim page As New CLMPage(Me, file)
            For Each section In TextFormat.ReadSections(file)
                Select Case section.Key
                    Case "page" : ReadState(page, section.Value)
                    Case "object" : page.Objects.Add(ReadObject(section.Value))
                    Case "mask" : page.Masks.Add(section.Value("mask"))
                End Select
            Next
            page.Filename = file
            Return page
        End Function

        Friend Sub LoadPageFile(pagFile As String)
            pagFile = LocalPath(pagFile)
            If m_project.Filename = "" OrElse Not pagFile.StartsWith(m_project.Folder & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                Dim folder = IO.Path.GetDirectoryName(pagFile)
                For Each candidate In {folder, IO.Path.GetDirectoryName(folder)}
                    If candidate Is Nothing OrElse Not IO.Directory.Exists(candidate) Then Continue For
                    Dim lwc = IO.Directory.GetFiles(candidate).FirstOrDefault(Function(f) f.EndsWith(".lwc", StringComparison.OrdinalIgnoreCase) OrElse f.EndsWith(".lmc", StringComparison.OrdinalIgnoreCase))
                    If lwc IsNot Nothing Then
                        m_project.LoadFile(lwc)
                        Exit For
                    End If
                Next
            End If
            m_page = If(IO.File.Exists(pagFile), ReadPage(pagFile), New CLMPage(Me, pagFile))
            m_selection.Clear()
            m_undo.Clear()
            m_modified = False
            ActiveParent = ""
            SelectionChanged()
        End Sub

        Public Sub ReLoadPage()
            If m_page IsNot Nothing Then LoadPageFile(m_page.Filename)
        End Sub

        Friend Sub SavePageFile()
            If m_page Is Nothing Then Return
            WritePage(m_page, m_page.Filename)
            If ScnPath <> "" AndAlso m_page.Filename.StartsWith(ScnPath & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then GeneratePage(m_page.Filename, m_page)
            WriteThumbnail()
            m_modified = False
        End Sub

        Private Sub WriteThumbnail()
            Try
                Dim scale = 120.0 / Math.Max(1, m_page.w)
                Using bmp As New Bitmap(120, Math.Max(1, CInt(m_page.h * scale)))
                    Using g = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        For Each o In m_page.Objects
                            g.DrawRectangle(Pens.Gray, CSng(o.XRelativeToPage * scale), CSng(o.YRelativeToPage * scale), CSng(o.w * scale), CSng(o.h * scale))
                        Next
                    End Using
                    bmp.Save(New CLMAppUtil().GetPageThumbnailFilename(m_page.Filename), Imaging.ImageFormat.Gif)
                End Using
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is Runtime.InteropServices.ExternalException OrElse TypeOf ex Is ArgumentException
            End Try
        End Sub

        Friend Sub SaveProjectFile()
            If m_project.Filename <> "" Then m_project.SaveFile(m_project.Filename)
        End Sub

        ''' <summary>Copies the project file and its pages to a new project file's folder and opens the copy.</summary>
        Friend Sub SaveProjectAs(lwcFile As String)
            Dim oldFolder = m_project.Folder
            lwcFile = LocalPath(lwcFile)
            Dim newFolder = IO.Path.GetDirectoryName(lwcFile)
            Dim current = If(m_page Is Nothing, "", m_project.RelativeToFolder(m_page.Filename))
            Dim first = m_project.RelativeToFolder(m_project.FirstPageFilename)
            If oldFolder <> "" Then
                For Each f In IO.Directory.GetFiles(oldFolder, "*.pag", IO.SearchOption.AllDirectories)
                    Dim target = IO.Path.Combine(newFolder, f.Substring(oldFolder.Length + 1))
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(target))
                    IO.File.Copy(f, target, True)
                Next
            End If
            m_project.FirstPageFilename = IO.Path.Combine(newFolder, first)
            m_project.SaveFile(lwcFile)
            If m_page IsNot Nothing Then
                m_page.Filename = IO.Path.Combine(newFolder, current)
                SavePageFile()
            End If
        End Sub

        Public Sub ClearLoadedFile()
            m_page = Nothing
            m_selection.Clear()
            m_undo.Clear()
            m_modified = False
        End Sub

        Public ReadOnly Property NeedSave As Boolean
            Get
                Return m_modified
            End Get
        End Property

        ''' <summary>Saves a modified page and project and regenerates; 1 when all is saved.</summary>
        Public Function IsSave() As Integer
            If m_page Is Nothing Then Return 0
            If m_modified Then
                Try
                    SavePageFile()
                    SaveProjectFile()
                    GenerateSite()
                Catch ex As IO.IOException
                    Return 0
                Catch ex As UnauthorizedAccessException
                    Return 0
                End Try
            End If
            Return 1
        End Function

        Public Sub SendEventSave(pageFile As String)
            pageFile = LocalPath(pageFile)
            If m_page IsNot Nothing AndAlso String.Equals(pageFile, m_page.Filename, StringComparison.OrdinalIgnoreCase) Then
                SavePageFile()
            ElseIf Not IO.File.Exists(pageFile) Then
                WritePage(New CLMPage(Nothing, pageFile), pageFile)
            End If
            GenerateSite()
        End Sub

        Public Function GetTempKernel(pageFile As String) As CLMKernel
            Dim k As New CLMKernel()
            If m_project.Filename <> "" Then k.m_project.LoadFile(m_project.Filename)
            If IO.File.Exists(LocalPath(pageFile)) Then k.LoadPageFile(pageFile)
            Return k
        End Function

        Public Function GetCurrentPageFilename() As String
            Return If(m_page Is Nothing, "", m_page.Filename)
        End Function

        Public Sub SetCurrentPageFilename(file As String)
            If m_page Is Nothing Then Return
            m_page.Filename = LocalPath(file)
            m_modified = True
        End Sub

        Public Function GetWebExtensionFromPageFile(file As String) As String
            file = LocalPath(file)
            If m_page IsNot Nothing AndAlso String.Equals(file, m_page.Filename, StringComparison.OrdinalIgnoreCase) Then Return m_page.WebExtension
            If IO.File.Exists(file) Then Return ReadPage(file).WebExtension
            Return ".html"
        End Function

        Public Sub GetExportName(pageFile As String, ByRef htmlName As String)
            htmlName = HtmlFileFor(LocalPath(pageFile), GetWebExtensionFromPageFile(pageFile))
        End Sub

        Public Sub GetCurrentHTMLName(ByRef htmlName As String)
            htmlName = If(m_page Is Nothing, "", HtmlFileFor(m_page.Filename, m_page.WebExtension))
        End Sub

        Private Function HtmlFileFor(pageFile As String, ext As String) As String
            Return IO.Path.ChangeExtension(LMWebCreatorCommon.PathUtilities.ValidateNameForFTP(WebPath, IO.Path.Combine(WebPath, m_project.RelativeToFolder(pageFile))), ext)
        End Function

        Public ReadOnly Property ScnPath As String
            Get
                Return m_project.Folder
            End Get
        End Property

        Public ReadOnly Property WebPath As String
            Get
                Return If(ScnPath = "", "", IO.Path.Combine(ScnPath, "web") & IO.Path.DirectorySeparatorChar)
            End Get
        End Property

        Public Function FileToAbsolutePath(file As String) As String
            If String.IsNullOrEmpty(file) OrElse ScnPath = "" Then Return file
            Return LocalPath(IO.Path.Combine(ScnPath, file.Replace("\"c, IO.Path.DirectorySeparatorChar)))
        End Function

        Public Function isjQueryMobileVersion() As Boolean
            Return m_project.Filename.EndsWith(".lmc", StringComparison.OrdinalIgnoreCase)
        End Function

        Public Sub SetDHTMLProjectPosition(startPage As String, firstPage As String, reserved As String, refresh As Boolean, scrollMode As Integer, alignment As Integer, zoomX As Double, zoomY As Double)
            ProjectAlignment = alignment
            Me.ZoomX = zoomX
            Me.ZoomY = zoomY
            SelectionChanged()
        End Sub

        ' ---- project-wide texts ----

        Public Sub SaveScript(lmScript As String, w3cScript As String, beforeHead As String, head As String)
            m_project.LMScript = lmScript
            m_project.W3CScript = w3cScript
            m_project.W3CScriptBeforeHead = beforeHead
            m_project.W3CScriptHead = head
            Changed()
        End Sub

        Public ReadOnly Property LMScript As String
            Get
                Return m_project.LMScript
            End Get
        End Property

        Public ReadOnly Property W3CScript As String
            Get
                Return m_project.W3CScript
            End Get
        End Property

        Public ReadOnly Property W3CScriptBeforeHead As String
            Get
                Return m_project.W3CScriptBeforeHead
            End Get
        End Property

        Public ReadOnly Property W3CScriptHead As String
            Get
                Return m_project.W3CScriptHead
            End Get
        End Property

        Public Sub SetGlobalMetaTags(tags As String)
            m_project.MetaTags = tags
            Changed()
        End Sub

        Public Sub SetGlobalGoogleAnalytics(code As String)
            m_project.GoogleAnalytics = code
            Changed()
        End Sub

        ' ---- palette (mask colours "r,g,b,t,name") ----

        Public Property PaletteFilename As String
            Get
                Return m_project.PaletteFilename
            End Get
            Set(value As String)
                m_project.PaletteFilename = value
                ' The mask colours come from the chosen .lmpal file: "MASKCOLOR {", then lines "name transparency r g b"
                ' (t is 100 - transparency, as ClassPalettes reads them).
                Dim file As String = LocalPath(value)
                If IO.File.Exists(file) Then
                    m_project.MaskColors = IO.File.ReadAllLines(file).Select(Function(l) l.Trim().Split(" "c)).Where(Function(f) f.Length = 5).
                        Select(Function(f) String.Join(",", f(2), f(3), f(4), 100 - CInt(f(1)), f(0))).ToList()
                End If
                Changed()
            End Set
        End Property

        Public Function GetNMaskColor() As Integer
            Return m_project.MaskColors.Count
        End Function

        Public Sub GetMaskColorAt(index As Integer, ByRef r As Byte, ByRef g As Byte, ByRef b As Byte, ByRef t As Integer, ByRef name As String)
            Dim v = m_project.MaskColors(index).Split(New Char() {","c}, 5)
            r = CByte(v(0)) : g = CByte(v(1)) : b = CByte(v(2)) : t = CInt(v(3)) : name = v(4)
        End Sub

        Public Sub SetMaskColorAt(index As Integer, r As Byte, g As Byte, b As Byte, t As Integer, name As String)
            While m_project.MaskColors.Count <= index
                m_project.MaskColors.Add("0,0,0,0,")
            End While
            m_project.MaskColors(index) = String.Join(",", r, g, b, t, name)
            Changed()
        End Sub

        Public Sub AddMaskColor(r As Integer, g As Integer, b As Integer, t As Integer, name As String)
            m_project.MaskColors.Add(String.Join(",", r, g, b, t, name))
            Changed()
        End Sub

        Public Sub RemoveMaskColor(index As Integer)
            If index < 0 OrElse index >= m_project.MaskColors.Count Then Return
            m_project.MaskColors.RemoveAt(index)
            Changed()
        End Sub

        Public ReadOnly Property GetEditFont As String
            Get
                Return SystemFonts.DefaultFont.FontFamily.Name
            End Get
        End Property

        ' ---- application settings ----

        Public Sub DllInit()
        End Sub

        Public Sub DllExit()
        End Sub

        Public Sub SetSilent(mode As Integer)
            m_silent = mode
        End Sub

        Public Sub SetActivationData(exePath As String, appName As String, guid As String, key As String)
            m_activationGuid = guid
        End Sub

        Public Sub GetActivationGuid(ByRef guid As String)
            guid = m_activationGuid
        End Sub

        Public Function GetRegKeyBase(Optional ByRef key As String = Nothing) As String
            key = LMSettings.RegKeyBase
            Return key
        End Function

        Public Function GetAppSwitch(category As String, name As String, defaultValue As Integer) As Integer
            Return CInt(LMSettings.GetValue("Switch." & category & "." & name, CStr(defaultValue)))
        End Function

        Public Function GetOpenFileInitialDirectory(key As String, ByRef path As String) As Integer
            If LMSettings.Has("Path." & key) Then
                path = LMSettings.GetValue("Path." & key, "")
                Return 0
            End If
            path = If(key = "Path_Projects", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "")
            Return 1
        End Function

        Public Sub SetOpenFileInitialDirectory(key As String, path As String)
            LMSettings.SetValue("Path." & key, path)
        End Sub

        Public Sub GetAppliactionLanguage(ByRef language As String)
            language = LMSettings.GetValue("Language", Globalization.CultureInfo.CurrentUICulture.Name)
        End Sub

        Public Sub GetCacheDir(ByRef dir As String)
            dir = IO.Path.Combine(LMSettings.FolderPath, "Cache")
            IO.Directory.CreateDirectory(dir)
        End Sub

        Public Sub SetupjQTempDir()
            IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "jQTemp"))
        End Sub

        Public Sub SetApplicationData(key As String, value As String)
            m_appData(key) = value
        End Sub

        Public Sub GetApplicationData(key As String, ByRef value As String)
            If m_appData.TryGetValue(key, value) Then Return
            Dim p = TextFormat.GetProps(m_project).FirstOrDefault(Function(kv) String.Equals(kv.Key, key, StringComparison.OrdinalIgnoreCase))
            value = If(p.Value, "")
        End Sub
    End Class
End Namespace
