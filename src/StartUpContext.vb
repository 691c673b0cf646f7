' Drives application startup through a lazily created shared instance, whose constructor parses
' the command line into file names and slash options and reads the configuration file. Shared
' steps handle the splash screen, license activation and checks, the initial project folder, and
' RunApp, which blocks in the message loop with the main form. The splash steps and the license
' check share the instance's m_formLoad field, and the license steps can end the whole process
' before the main form exists. Helpers build a per-executable folder under roaming application
' data in order to delete, clear or concatenate log files. A separate component skins a form frame
' and loads a theme set chosen by the mobile flag.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports LMHypAppWRP11

''' <summary>
''' Class that loads and handles startup objects
''' </summary>
<CLSCompliant(False)>
Public Class StartUpContext

    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32.dll" (lpAppName As String, lpKeyName As String, lpDefault As String, lpReturnedString As StringBuilder, nSize As Int32, lpFileName As String) As Int32
    ''' <summary>
    ''' Backing field for the lazily created singleton; StartTime reads it directly so that it does
    ''' not force creation.
    ''' </summary>
    Private Shared m_instance As StartUpContext
    Public Shared ReadOnly Property UpdateToolbar As New LMWebCreatorCommon.ProcessingHelper
    Private m_fileNames As List(Of String)
    Private m_arguments As List(Of String)
    ''' <summary>
    ''' Captured when the singleton is constructed, which happens on first access through Instance
    ''' rather than at process start.
    ''' </summary>
    Private m_startTime As Date = Now
    Private m_app As FormApp
    Private m_formLoad As FormLoad

    Public Shared ReadOnly Property FileNames As IReadOnlyList(Of String)
        Get
            ' Falls back to an empty list when the field is Nothing; reading it also triggers
            ' construction, which fills the list through LoadArguments.
            Return If(Instance.m_fileNames, New List(Of String))
        End Get
    End Property

    Public Shared ReadOnly Property Arguments As IReadOnlyList(Of String)
        Get
            Return If(Instance.m_arguments, New List(Of String))
        End Get
    End Property

    Public Shared ReadOnly Property Lang As String
        Get
            Return Instance.Config.Lang
        End Get
    End Property

    Public Shared ReadOnly Property ConfigFile As LMWebCreatorCommon.Context.ConfigFile
        Get
            Return Instance.Config
        End Get
    End Property


    Public Shared ReadOnly Property Locale As String
        Get
            Dim currentcu As String
            ' Reports the two-letter language of the current culture, e.g. "fr" under fr-FR,
            ' independently of Lang from the configuration file.
            currentcu = System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName

            Return currentcu
        End Get
    End Property


    ''' <summary>
    ''' The time at which the context was initialized
    ''' </summary>
    Public Shared ReadOnly Property StartTime As DateTime?
        Get
            ' Uses the field instead of Instance, so reading it never creates the context; it
            ' returns Nothing until something else has created it.
            Return m_instance?.m_startTime
        End Get
    End Property

    Private Shared ReadOnly Property Instance As StartUpContext
        Get
            ' Created on first use; that first caller pays for argument parsing and reading the
            ' configuration file.
            If m_instance Is Nothing Then
                m_instance = New StartUpContext()
            End If
            Return m_instance
        End Get
    End Property

    Public Shared ReadOnly Property FormApp As FormApp
        Get
            ' Returns the main form held by the kernel context, not m_app.
            Return KernelCtx.FormApp
        End Get
    End Property


    Public Sub New()
        ' Arguments are parsed first, then the configuration file is read into Config; the log
        ' line differs only by the mobile flag.
        LoadArguments()
        Config = LMWebCreatorCommon.Context.ConfigFile.Read()
        If LMWebCreatorCommon.Context.CoreCtx.IsMobile Then
            LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("This is Mobile Creator " & LMWebCreatorCommon.Context.CoreCtx.AssemblyVersion.ToString, False)
        Else
            LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("This is Web Creator Pro " & LMWebCreatorCommon.Context.CoreCtx.AssemblyVersion.ToString, False)
        End If

    End Sub

    Public ReadOnly Property Config As LMWebCreatorCommon.Context.ConfigFile


    Friend Shared Sub ShowLoadingScreen()
        ' Stored on the singleton so HideLoadingScreen, CheckLicense and IsLimited reach the same
        ' splash form.
        Instance.m_formLoad = New FormLoad(LMWebCreatorCommon.Context.CoreCtx.IsMobile)
        LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("Opening splash screen", False)


        Instance.m_formLoad.Show()
        ' Pumps pending messages so the splash paints before the caller continues with blocking
        ' startup work.
        Application.DoEvents()

    End Sub

    Friend Shared Sub HideLoadingScreen()
        LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("Closing splash", False)
        ' Calling this when no splash was shown, or a second time, only logs, because the field is
        ' cleared after closing.
        If Not Instance.m_formLoad Is Nothing Then
            Instance.m_formLoad.CloseEnd(False)
            Instance.m_formLoad = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Gets the user data folder for the application (Appdata folder in Windows user account, not sandboxable)
    ''' </summary>
    ''' <returns>A folder path</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetAppDataFolder() As String
        Dim appli As FileInfo
        appli = New FileInfo(LMWebCreatorCommon.Context.CoreCtx.ExecutablePath)
        ' For an executable C:\Tools\App.exe the result is the roaming ApplicationData folder, a
        ' fixed vendor folder, then App.exe; it is created when missing so callers can write into
        ' it.
        Dim appDataPath As String = Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DALSATIX", appli.Name)

        If Not (Directory.Exists(appDataPath)) Then
            Directory.CreateDirectory(appDataPath)
        End If
        Return appDataPath
    End Function

    ''' <summary>
    ''' Deletes the log file of the application
    ''' </summary>
    Public Shared Sub DeleteLog(ByVal logFileName As String)
        Dim appli As FileInfo

        appli = New FileInfo(LMWebCreatorCommon.Context.CoreCtx.ExecutablePath)
        ' Builds the same folder as GetAppDataFolder by concatenation with a trailing backslash,
        ' so logFileName is appended directly; the folder is created even though only a deletion
        ' follows.
        Dim appDataPath As String = CStr(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)) & "\DALSATIX\" & appli.Name & "\"

        If Not (Directory.Exists(appDataPath)) Then
            Directory.CreateDirectory(appDataPath)
        End If

        appDataPath = appDataPath & logFileName
        ' A missing file is not an error; the method just returns.
        If Not File.Exists(appDataPath) Then Exit Sub
        File.Delete(appDataPath)
    End Sub


    ''' <summary>
    ''' Clears logs and cache in AppData folder
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ClearLogsAndCache()
        Dim appDataPath, cachePath As String
        Dim appli As FileInfo

        appli = New FileInfo(LMWebCreatorCommon.Context.CoreCtx.ExecutablePath)
        ' No trailing backslash and no creation here; the enumerations below throw if the folder
        ' does not exist.
        appDataPath = CStr(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)) & "\DALSATIX\" & appli.Name

        'delete in log files
        For Each logFile In Directory.EnumerateFiles(appDataPath, "*.log")
            Try
                ' Failures are ignored per file so one locked log does not stop the rest.
                File.Delete(logFile)
            Catch
            End Try
        Next

        ' Cache folders are matched by name prefix and deleted recursively, each in its own Try
        ' for the same reason.
        For Each cachePath In Directory.EnumerateDirectories(appDataPath, "webservices-browser*")
            Try
                Directory.Delete(cachePath, True)
            Catch ex As Exception
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Gets the Log files, serialized in a string
    ''' </summary>
    Public Shared Function GetLogMessages() As String
        ' Any error resumes at the next statement, so the method returns whatever text was
        ' collected instead of throwing.
        On Error Resume Next
        Dim stot As String = ""
        Dim appli As FileInfo
        appli = New FileInfo(LMWebCreatorCommon.Context.CoreCtx.ExecutablePath)
        Dim appDataPath As String = CStr(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)) & "\DALSATIX\" & appli.Name & "\"
        If Directory.Exists(appDataPath) Then
            Dim d As DirectoryInfo = New DirectoryInfo(appDataPath)
            ' Windows matches the pattern case-insensitively, so lower-case .log files are found
            ' too.
            For Each fi In d.GetFiles("*.LOG")
                Using s As StreamReader = New StreamReader(appDataPath & fi.Name)
                    ' Each file contributes its name between hash marks, a dashed line, then its
                    ' full contents, with no separator after the contents.
                    stot = stot & "#####" & fi.Name & "#####" & vbNewLine & "--------------------------------------------------" & vbNewLine
                    Dim sdet As String = ""
                    sdet = s.ReadToEnd()
                    stot &= sdet
                End Using
            Next
        End If

        Return stot
    End Function


    Public Shared Sub RunApp()
        ' m_app must be set before the handler below can fire, because UpdateTaskCount
        ' dereferences it.
        Instance.m_app = New FormApp(LMWebCreatorCommon.Context.AppCtx.TaskManager)

        AddHandler LMWebCreatorCommon.Context.AppCtx.TaskManager.CountsChanged, AddressOf Instance.UpdateTaskCount
        ' Blocks in the message loop until the main form closes.
        Application.Run(Instance.m_app)
    End Sub

    Public Shared Sub SetActivationData(ByVal exepath As String, ByVal appname As String, ByVal guid As String, ByVal bip As String)
        LMWebCreatorCommon.Context.AppCtx.BidonKernel.SetActivationData(exepath, appname, guid, bip)
    End Sub

    Public Shared Sub SetFileInitialDirectory()
        LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("Setting initial path for projects", False)

        Dim pathproject As String = Nothing
        ' A non-zero result makes the code append the localized project folder name and write it
        ' back, e.g. C:\Docs becomes C:\Docs\<name>\; otherwise pathproject is only logged as
        ' returned.
        If LMWebCreatorCommon.Context.AppCtx.BidonKernel.GetOpenFileInitialDirectory("Path_Projects", pathproject) <> 0 Then
            pathproject = pathproject & "\" & LMWebCreatorCommon.Context.CoreCtx.ResManApp.GetString("RES_PROJECTDIRECTORY") & "\"
            LMWebCreatorCommon.Context.AppCtx.BidonKernel.SetOpenFileInitialDirectory("Path_Projects", pathproject)
        End If

        LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("    pathproject = " & pathproject, False)
    End Sub

    Private Sub LoadArguments()
        ' The first element is the executable path, so more than one element means real arguments
        ' were passed.
        Dim args = Environment.GetCommandLineArgs()
        m_fileNames = New List(Of String)()
        m_arguments = New List(Of String)()
        If args.Count > 1 Then
            ' Example: App.exe /silent C:\web\home.htm --debug gives Arguments [/silent] and
            ' FileNames [C:\web\home.htm]; entries starting with -- are dropped, and the
            ' executable path is skipped only because it ends in .exe, so any other .exe argument
            ' is dropped too.
            For Each argument In args
                If Not argument.StartsWith("--") Then
                    If argument.StartsWith("/") Then
                        m_arguments.Add(argument)
                    ElseIf Not argument.ToLower().EndsWith(".exe") Then
                        m_fileNames.Add(argument)
                    Else
                        ' EXE path
                    End If
                End If
            Next
        End If
    End Sub

    Friend Shared Sub CheckLicense()
        LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("Splash shown", False)

        ' Repaints the splash only if one exists; IsLimited also tolerates a missing splash.
        Instance.m_formLoad?.Update()
        LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("Splash updated", False)
        ' A limited license ends the whole process with End, skipping normal form shutdown.
        If IsLimited(Instance.m_formLoad) Then
            End
        End If
    End Sub

    Private Shared Function IsLimited(frmSplash As FormLoad) As Boolean
        LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("Loading base document", False)
        ' The license is read, published to the core context and its last ID saved before validity
        ' is checked.
        Dim lic As CLMLicence = GetLicence(LMWebCreatorCommon.Context.AppCtx.BidonKernel)
        LMWebCreatorCommon.Context.CoreCtx.SetLicense(lic)
        lic.SaveLastID()

        If Not LMWebCreatorCommon.Context.CoreCtx.LicenseIsValid Then
            ' The splash is hidden while the modal license dialog is up and shown again if startup
            ' continues.
            frmSplash?.HideAndPause()
            Dim dlg As New FormDemo(lic, LMWebCreatorCommon.Context.AppCtx.BidonKernel, Lang, LMWebCreatorCommon.Context.CoreCtx.ResManApp)
            ' Before the main window exists, FormApp is Nothing and the dialog has no owner.
            dlg.ShowDialog(FormApp)
            ' Re-checked after the dialog because the dialog works on the same license object; And
            ' evaluates both calls, and True is returned only when IsValid(0) gives 0 and no days
            ' remain.
            If lic.IsValid(0) = 0 And lic.GetDaysLeft() <= 0 Then
                frmSplash?.CloseEnd(True)
                ' Published again so the core context holds the state left after the dialog.
                LMWebCreatorCommon.Context.CoreCtx.SetLicense(lic)
                Return True
            Else
                frmSplash?.ShowAndResume()
            End If
        End If
        Return False
    End Function

    Public Shared Sub InitLicense()
        LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("Checking batch information", False)
        Dim api As String = LMWebCreatorCommon.Context.CoreCtx.ExecutablePath
        ' One of two fixed class identifiers is chosen by the mobile flag and passed with resource
        ' strings to the kernel as activation data.
        Dim guid As String = If(LMWebCreatorCommon.Context.CoreCtx.IsMobile, "{9e5715ee-67c5-4024-8774-40b2b43e9dc9}", "{FAC554A9-B2EC-4A34-B072-993F47163D67}")
        LMWebCreatorCommon.Context.AppCtx.BidonKernel.SetActivationData(api, LMWebCreatorCommon.Context.CoreCtx.ResManApp.GetString("RES_APPNAME"), guid, LMWebCreatorCommon.Context.CoreCtx.ResManString.GetString("RES_REGKEY"))
        ' When IsAppBatch returns False it has already shown a warning, and End stops the process
        ' before any license is loaded.
        If Not Instance.IsAppBatch Then
            End
        End If
        LoadLicense()
    End Sub

    Friend Shared Sub LoadLicense()
        LMWebCreatorCommon.Context.CoreCtx.WriteInitLogMessage("Loading license", False)

        ' A fresh license object is created on every call; validity is not checked here but in
        ' IsLimited.
        LMWebCreatorCommon.Context.CoreCtx.SetLicense(GetLicence(LMWebCreatorCommon.Context.AppCtx.BidonKernel))
    End Sub


    Private Shared Function GetLicence(ByVal kern As LMHypKernelWrp11.CLMKernel) As CLMLicence
        ' Creates the COM license object by class identifier; creation throws if that class is not
        ' registered.
        Dim licence As CLMLicence = CType(Activator.CreateInstance(Marshal.GetTypeFromCLSID(New Guid("3EFDA0F7-1FD6-42C1-A814-F012658773AD"))), CLMLicence)
        Dim filter As String

        If LMWebCreatorCommon.Context.CoreCtx.IsMobile Then
            filter = "MC3.lic"
        Else
            filter = "WC8.lic"
        End If

        ' The license file name depends only on the mobile flag.
        licence.Init(filter)

        Return licence

    End Function

    Private Function IsAppBatch() As Boolean
        ' Read with the en-US culture so the result does not vary with the user's language.
        Dim txtBatch As String = LMWebCreatorCommon.Context.CoreCtx.ResManString.GetString("RES_REGKEY", New Globalization.CultureInfo("en-US"))

        Dim i As Integer

        ' Checks characters 11 to 250, returning True at the first one that is not 2; Mid returns
        ' an empty string past the end, so a string of 10 characters or fewer returns True on the
        ' first pass, and False needs all 240 positions to be 2.
        For i = 10 To 249
            If Mid(txtBatch, i + 1, 1) <> "2" Then Return True
        Next i
        MsgBox(LMWebCreatorCommon.Context.CoreCtx.ResManString.GetString("RES_NOBATCHINFO"), MsgBoxStyle.OkOnly, LMWebCreatorCommon.Context.CoreCtx.ResManString.GetString("RES_WARNING"))
        Return False
    End Function

    Private Sub UpdateTaskCount(sender As Object, e As EventArgs)
        ' Runs on the task manager's CountsChanged event and shows the queued count in the main
        ' form's status bar.
        m_app.StatusBar.SetTaskCount(LMWebCreatorCommon.Context.AppCtx.TaskManager.Queued)
    End Sub

End Class


<DesignerCategory("Code")>
Public Class FormAppSkinner
    Inherits Component

    ''' <summary>
    ''' Owned by this component and disposed with it.
    ''' </summary>
    Private ReadOnly m_formFrameSkinner As New Elegant.Ui.FormFrameSkinner

    Public Sub New()
    End Sub

    Public Sub New(ByVal container As IContainer)
        ' Registering with the container lets a designer-generated components container dispose
        ' this skinner along with the form.
        MyClass.New()

        If container Is Nothing Then Return
        container.Add(Me)
    End Sub

    ''' <summary>
    ''' Attaches the frame skinner to the given form; the getter reads the form back from the
    ''' skinner.
    ''' </summary>
    Public Property Form As Form
        Get
            Return m_formFrameSkinner.Form
        End Get
        Set(ByVal value As Form)
            m_formFrameSkinner.Form = value
        End Set
    End Property

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            m_formFrameSkinner.Dispose()
        End If
        MyBase.Dispose(disposing)

    End Sub

    Friend Sub ApplyStyle()
        ' Glass is turned off first; the themes below are loaded through shared SkinManager
        ' methods, not through this component's skinner.
        m_formFrameSkinner.AllowGlass = False

        ' The mobile flag picks one theme for all three product areas: navigation bar, menu and
        ' ribbon.
        If LMWebCreatorCommon.Context.CoreCtx.IsMobile Then
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(Elegant.Ui.EmbeddedTheme.DarkCyan, Elegant.Ui.Product.NavigationBar)
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(Elegant.Ui.EmbeddedTheme.DarkCyan, Elegant.Ui.Product.Menu)
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(Elegant.Ui.EmbeddedTheme.DarkCyan, Elegant.Ui.Product.Ribbon)

        Else
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(Elegant.Ui.EmbeddedTheme.DarkOlive, Elegant.Ui.Product.NavigationBar)
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(Elegant.Ui.EmbeddedTheme.DarkOlive, Elegant.Ui.Product.Menu)
            Elegant.Ui.SkinManager.LoadEmbeddedTheme(Elegant.Ui.EmbeddedTheme.DarkOlive, Elegant.Ui.Product.Ribbon)

        End If

    End Sub

End Class
