' Holds process-wide application state behind a lazily created singleton: product name and version
' strings, a version tag, the command-line file names and switches, the UI language, two resource
' managers and the splash form. The first read of any property backed by Instance runs the
' constructor. The constructor parses the version info, splits the command line (clearing old logs
' when there are no arguments) and picks the resource set for the mobile or desktop edition.
' Shared helpers write timestamped lines to log files in a per-executable folder under the roaming
' application data folder. ShowLoadingScreen must run before CheckLicense, which uses that form
' and the KernelCtx singleton.
Imports System.Globalization
Imports System.IO
Imports LMWebCreatorCommon

<CLSCompliant(False)> Public Class AppCtx
   ''' <summary>
   ''' Created on first access through Instance; StartTime reads this field directly, so it never
   ''' triggers construction.
   ''' </summary>
   Private Shared m_instance As AppCtx
   Private m_fileNames As List(Of String)
   Private m_arguments As List(Of String)
   Private ReadOnly m_ResManString As Resources.ResourceManager
   Private ReadOnly m_ResManApp As Resources.ResourceManager
   Private m_startTime As Date
   Private m_lang As String
   Private ReadOnly m_productVersion As String
   Private ReadOnly m_productName As String
   Private ReadOnly m_betaSuffix As String
   Private ReadOnly m_versionTag As String
   Private ReadOnly m_assemblyVersion As Version
   Private m_formLoad As FormLoad

   Public Sub New()
      m_betaSuffix = ""
      m_versionTag = ""
      m_productVersion = If(CoreCtx.IsMobile, "3.x", "8.x")
      m_productName = If(CoreCtx.IsMobile, "DALSATIX MobileCreator 3", "DALSATIX WebCreator 8")

      m_betaSuffix = ""
      m_versionTag = ""
      ' The displayed version comes from the executable's file version resource, while the
      ' non-beta tag below uses the assembly version, so the two can differ.
      Dim productVersion As String = FileVersionInfo.GetVersionInfo(m_executablePath).ProductVersion
      Dim executingAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
      m_assemblyVersion = executingAssembly.GetName().Version
      ' The test is case-insensitive, but the number is taken after the exact text "BETA #": "8.0
      ' BETA #3" gives suffix " BETA [3]", tag "BETA3" and product version "8.0 BETA #3 BETA [3]".
      If productVersion.ToLower.Contains("beta") _
      Then
         Dim beta As Integer = CType(productVersion.Substring(productVersion.IndexOf("BETA #") + "BETA #".Length), Integer)
         m_betaSuffix = " BETA [" & CType(beta, String) & "]"
         m_versionTag = "BETA" & CStr(beta)
      Else
         m_versionTag = m_assemblyVersion.ToString().Replace(".", "")
      End If
      m_productVersion = productVersion & m_betaSuffix

      m_startTime = Now
      ' Runs before the first log line below, so on a bare launch ClearLogsAndCache deletes the
      ' previous logs before this session writes to them.
      LoadArguments()
      m_ResManString = New Resources.ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
      If CoreCtx.IsMobile Then
         WriteInitLogMessage("This is Mobile Creator " & m_assemblyVersion.ToString)
         m_ResManApp = New Resources.ResourceManager("QuaroTor.mobilecreator", Me.GetType().Assembly)
      Else
         WriteInitLogMessage("This is Web Creator Pro " & m_assemblyVersion.ToString)
         m_ResManApp = New Resources.ResourceManager("QuaroTor.webcreator", Me.GetType().Assembly)
      End If
   End Sub


   ''' <summary>
   ''' LoadArguments always assigns both lists in the constructor; the empty-list fallback only
   ''' covers a null field.
   ''' </summary>
   Public Shared ReadOnly Property FileNames As IReadOnlyList(Of String)
      Get
         Return If(Instance.m_fileNames, New List(Of String))
      End Get
   End Property
   Public Shared ReadOnly Property Arguments As IReadOnlyList(Of String)
      Get
         Return If(Instance.m_arguments, New List(Of String))
      End Get
   End Property

   Public Shared ReadOnly Property Lang() As String
      Get
         ' The value is cached after the first build; an empty or missing value is rebuilt from
         ' the ini file next to the executable, falling back to "en-US".
         If Instance.m_lang Is Nothing OrElse Instance.m_lang = "" Then
            Dim lang_part As String = "en"
            Dim slang_part As String = "US"

            Dim iniPath As String = Path.Combine(m_appFolder, "LMKernel.ini")
            If File.Exists(iniPath) Then
               ' With Lang=fr and SLang=FR in the [Language] section, the result is "fr-FR"; a
               ' missing key keeps the default part.
               lang_part = ReadIniString(iniPath, "Language", "Lang", lang_part)
               slang_part = ReadIniString(iniPath, "Language", "SLang", slang_part)
            End If

            Instance.m_lang = $"{lang_part}-{slang_part}"
         End If
         Return Instance.m_lang
      End Get
   End Property

   ' P/Invoke pour lire le fichier INI, car il y a un bug dans PermanentKeys, qui impose une limite à 260 caractères pour ReadString.
   <System.Runtime.InteropServices.DllImport("kernel32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)>
   Private Shared Function GetPrivateProfileString(
       lpAppName As String,
       lpKeyName As String,
       lpDefault As String,
       lpReturnedString As System.Text.StringBuilder,
       nSize As Integer,
       lpFileName As String) As Integer
   End Function
   ''' <summary>
   ''' Reads through a 260-character buffer, so longer values come back truncated; zero characters
   ''' copied or a value that is only whitespace yields defaultValue.
   ''' </summary>
   Private Shared Function ReadIniString(iniPath As String, section As String, key As String, defaultValue As String) As String
      Dim sb As New System.Text.StringBuilder(260)
      Dim result As Integer = GetPrivateProfileString(section, key, defaultValue, sb, sb.Capacity, iniPath)
      If result <= 0 Then Return defaultValue
      Dim s As String = sb.ToString().Trim()
      If String.IsNullOrEmpty(s) Then Return defaultValue
      Return s
   End Function
   ''' <summary>
   ''' Taken from the thread's current culture, not from Lang, so the two can disagree.
   ''' </summary>
   Public Shared ReadOnly Property Locale As String
      Get
         Return Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName
      End Get
   End Property


   Public Shared ReadOnly Property ProductVersion As String
      Get
         Return Instance.m_productVersion
      End Get
   End Property
   Public Shared ReadOnly Property ProductName As String
      Get
         Return Instance.m_productName
      End Get
   End Property
   ''' <summary>
   ''' Nothing until the singleton exists; reading it does not create the singleton.
   ''' </summary>
   Public Shared ReadOnly Property StartTime As Date?
      Get
         Return m_instance?.m_startTime
      End Get
   End Property
   Public Shared ReadOnly Property BetaSuffix As String
      Get
         Return Instance.m_betaSuffix
      End Get
   End Property
   Public Shared ReadOnly Property VersionTag As String
      Get
         Return Instance.m_versionTag
      End Get
   End Property
   Public Shared ReadOnly Property AssemblyVersion As Version
      Get
         Return Instance.m_assemblyVersion
      End Get
   End Property

   Public Shared ReadOnly Property ResManApp As Resources.ResourceManager
      Get
         Return Instance.m_ResManApp
      End Get
   End Property
   Public Shared ReadOnly Property ResManString As Resources.ResourceManager
      Get
         Return Instance.m_ResManString
      End Get
   End Property

   ''' <summary>
   ''' Lazy creation: the first caller pays for the constructor, which reads version info, parses
   ''' the command line and may delete log files.
   ''' </summary>
   Private Shared ReadOnly Property Instance As AppCtx
      Get
         If m_instance Is Nothing Then
            m_instance = New AppCtx()
         End If
         Return m_instance
      End Get
   End Property

   ''' <summary>
   ''' DoEvents lets the new splash form paint before the synchronous startup work that follows
   ''' blocks the UI thread.
   ''' </summary>
   Friend Shared Sub ShowLoadingScreen()
      Instance.m_formLoad = New FormLoad(CoreCtx.IsMobile)
      WriteInitLogMessage("Opening splash screen")
      Instance.m_formLoad.Show()
      System.Windows.Forms.Application.DoEvents()
   End Sub
   ''' <summary>
   ''' Safe to call without a prior ShowLoadingScreen; the field is cleared so a second call does
   ''' nothing more than log.
   ''' </summary>
   Friend Shared Sub HideLoadingScreen()
      WriteInitLogMessage("Closing splash")
      If Instance.m_formLoad IsNot Nothing Then
         Instance.m_formLoad.CloseEnd(False)
         Instance.m_formLoad = Nothing
      End If
   End Sub
   Public Shared Sub WriteInitLogMessage(msg As String, Optional reset As Boolean = False)
      WriteLogMessage("WC8INIT.LOG", msg, reset)
   End Sub
   ''' <summary>
   ''' On Error Resume Next makes any failure (folder creation, a locked file) skip silently, so
   ''' logging never throws into callers.
   ''' </summary>
   Public Shared Sub WriteLogMessage(logFileName As String, msg As String, Optional reset As Boolean = False)
      On Error Resume Next

      Dim spFileFI As New FileInfo(ExecutablePath)
      Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DALSATIX\" & spFileFI.Name & "\"
      If Not System.IO.Directory.Exists(path) Then
         System.IO.Directory.CreateDirectory(path)
      End If
      path = path & logFileName

      ' Append keeps earlier lines; reset opens in Output mode, which truncates the file before
      ' writing this line.
      Dim writeMode As OpenMode = OpenMode.Append
      If reset Then
         writeMode = OpenMode.Output
      End If
      Dim FFile As Integer = FreeFile()
      FileOpen(FFile, path, writeMode, OpenAccess.Write, OpenShare.LockWrite)
      ' Each line looks like "2024-01-31 14:05:09 --- Opening splash screen".
      Print(FFile, Microsoft.VisualBasic.Format(Now, "yyyy-MM-dd HH:mm:ss") & " --- " & msg & ControlChars.CrLf)
      FileClose(FFile)
   End Sub


   ''' <summary>
   ''' Deletes the *.log files and the webservices-browser* folders in the per-executable data
   ''' folder; each failed delete is ignored so the others still proceed.
   ''' </summary>
   Public Shared Sub ClearLogsAndCache()
      Dim fi As New FileInfo(ExecutablePath)
      Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DALSATIX\" & fi.Name
      If Not Directory.Exists(path) Then Return

      For Each logFile In Directory.EnumerateFiles(path, "*.log")
         Try
            File.Delete(logFile)
         Catch
         End Try
      Next
      For Each cacheDir In Directory.EnumerateDirectories(path, "webservices-browser*")
         Try
            Directory.Delete(cacheDir, recursive:=True)
         Catch ex As Exception

         End Try
      Next
   End Sub
   ''' <summary>
   ''' Concatenates every log file, each preceded by a "#####name#####" header and a dashed rule;
   ''' errors are skipped, so the result may be partial or empty.
   ''' </summary>
   Public Shared Function GetLogMessages() As String
      On Error Resume Next
      Dim res As String = ""

      Dim spFileFI As New FileInfo(ExecutablePath)
      Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DALSATIX\" & spFileFI.Name & "\"
      If System.IO.Directory.Exists(path) Then
         Dim folder As New DirectoryInfo(path)
         For Each logFile As FileInfo In folder.GetFiles("*.LOG")
            Using sr As New StreamReader(path & logFile.Name)
               res = res & "#####" & logFile.Name & "#####" & ControlChars.CrLf & "--------------------------------------------------" & ControlChars.CrLf
               Dim line As String = ""
               line = sr.ReadToEnd
               res = res + line
            End Using
         Next
      End If
      Return res
   End Function
   ''' <summary>
   ''' Example: "app.exe /silent project.x --debug" puts "/silent" in Arguments and "project.x" in
   ''' FileNames; "--" options and any ".exe" entry, including the program path itself, are dropped.
   ''' </summary>
   Private Sub LoadArguments()
      Dim args() As String = Environment.GetCommandLineArgs
      m_fileNames = New List(Of String)
      m_arguments = New List(Of String)
      ' The argument array's first entry is the program path, so a count of 1 means no user
      ' arguments.
      If args.Count = 1 Then
         ClearLogsAndCache()
         Return
      End If

      For Each arg As String In args
         If arg.StartsWith("--") Then
            Continue For
         ElseIf arg.StartsWith("/") Then
            m_arguments.Add(arg)
         ElseIf arg.ToLower.EndsWith(".exe") Then
            Continue For
         Else
            m_fileNames.Add(arg)
         End If
      Next
   End Sub

   ''' <summary>
   ''' Shared initialisers run before the first constructor, so the constructor can use this path.
   ''' </summary>
   Private Shared ReadOnly m_executablePath As String = Application.ExecutablePath
   Private Shared ReadOnly m_appFolder As String = (New FileInfo(m_executablePath)).DirectoryName
   Public Shared ReadOnly Property ExecutablePath As String
      Get
         Return m_executablePath
      End Get
   End Property

   ''' <summary>
   ''' Requires a prior ShowLoadingScreen (m_formLoad is used without a null check) and an
   ''' initialised KernelCtx; a limited licence ends the process immediately through End.
   ''' </summary>
   Friend Shared Sub CheckLicense()
      WriteInitLogMessage("Splash shown")
      Instance.m_formLoad.Update()
      WriteInitLogMessage("Splash updated")
      If KernelCtx.Instance.IsLimited(Instance.m_formLoad) Then
         End
      End If
   End Sub
End Class
