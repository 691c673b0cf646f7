' Stand-in for the maker's page-engine kernel wrapper LMHypKernelWrp11 (not to be had): the open project (.lwc) of the page model.
Namespace Global.LMHypKernelWrp11

    Public Class CLMProject
        Friend m_kernel As CLMKernel
        Private m_filename As String = ""
        Private m_version As Integer
        Friend MaskColors As New List(Of String)

        Public Property FirstPageFilename As String = ""
        Public Property startPage As String = ""
        Public Property projectAlignment As Integer = 2
        Public Property fillPct As Integer
        Public Property GenPag As Integer
        Public Property UseAdmin As Integer
        Public Property AdminUser As String = ""
        Public Property AdminPassword As String = ""
        Public Property MetaTags As String = ""
        Public Property GoogleAnalytics As String = ""
        Public Property CookieBannerPage As String = ""
        Public Property CookieIconPosition As String = ""
        Public Property CookieIconTooltip As String = ""
        Public Property ShowCookieBannerOnEveryPage As Integer
        Public Property LMLFilename As String = ""
        Public Property LMLDescription As String = ""
        Friend Property PaletteFilename As String = ""
        Friend Property LMScript As String = ""
        Friend Property W3CScript As String = ""
        Friend Property W3CScriptBeforeHead As String = ""
        Friend Property W3CScriptHead As String = ""

        Friend Sub New(kernel As CLMKernel)
            m_kernel = kernel
        End Sub

        Friend Shared ReadOnly Property CurrentVersion As Integer
            Get
                Return LMWebCreatorCommon.VersionUtilities.VersionStringToDouble("11.0.0.0")
            End Get
        End Property

        Public ReadOnly Property Filename As String
            Get
                Return m_filename
            End Get
        End Property

        Public ReadOnly Property Version As Integer
            Get
                Return m_version
            End Get
        End Property

        Friend ReadOnly Property Folder As String
            Get
                Return If(m_filename = "", "", IO.Path.GetDirectoryName(m_filename))
            End Get
        End Property

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub

        Public Sub PushUndo()
            m_kernel.PushUndo()
        End Sub

        ''' <summary>Reads a project file; a missing one leaves Version 0 (not loaded).</summary>
        Public Sub LoadFile(file As String)
            file = CLMKernel.LocalPath(file)
            m_version = 0
            If Not IO.File.Exists(file) Then Return
            m_filename = file
            Dim sections = LMHypAppWRP11.TextFormat.ReadSections(m_filename)
            Dim project = sections.FirstOrDefault(Function(s) s.Key = "project").Value
            If project Is Nothing Then Return
            LMHypAppWRP11.TextFormat.SetProps(Me, project)
            If FirstPageFilename <> "" Then FirstPageFilename = CLMKernel.LocalPath(IO.Path.Combine(Folder, FirstPageFilename.Replace("\"c, IO.Path.DirectorySeparatorChar)))
            MaskColors = sections.Where(Function(s) s.Key = "mask").Select(Function(s) s.Value("color")).ToList()
            Dim v As String = Nothing
            m_version = If(project.TryGetValue("Version", v), CInt(v), 0)
        End Sub

        Friend Sub SaveFile(file As String)
            m_filename = CLMKernel.LocalPath(file)
            Dim values = LMHypAppWRP11.TextFormat.GetProps(Me)
            values.RemoveAll(Function(kv) kv.Key = "FirstPageFilename")
            values.Add(New KeyValuePair(Of String, String)("FirstPageFilename", RelativeToFolder(FirstPageFilename)))
            values.Add(New KeyValuePair(Of String, String)("Version", CStr(CurrentVersion)))
            Dim sb As New System.Text.StringBuilder()
            LMHypAppWRP11.TextFormat.WriteSection(sb, "project", values)
            For Each c In MaskColors
                LMHypAppWRP11.TextFormat.WriteSection(sb, "mask", {New KeyValuePair(Of String, String)("color", c)})
            Next
            IO.Directory.CreateDirectory(Folder)
            IO.File.WriteAllText(m_filename, sb.ToString())
            m_version = CurrentVersion
        End Sub

        Friend Function RelativeToFolder(path As String) As String
            path = CLMKernel.LocalPath(path)
            If path <> "" AndAlso Folder <> "" AndAlso path.StartsWith(Folder & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then Return path.Substring(Folder.Length + 1)
            Return path
        End Function
    End Class
End Namespace
