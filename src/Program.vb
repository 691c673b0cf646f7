' Runs the desktop application's startup sequence from Main. Main wraps InnerMain so that any
' escaping exception goes to Runner.OnException. InnerMain first initialises the core context and
' logging, then sets DPI mode and handles the /init activation-only run. After that it initialises
' CefSharp, the application, the kernel and the license, then checks for other instances, missing
' language resources and older companion installs. It then runs the kernel. Kernel and CefSharp
' shutdown happen in a Finally block, so they run even when RunApp throws.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports LMWebCreatorCommon
Imports LMWebCreatorKernelRes11

''' <summary>
''' Keeps no state of its own. Each helper reads the shared AppCtx, CoreCtx and KernelCtx, which
''' InnerMain initialises before calling them.
''' </summary>
Public Module Program

#Region "Hi DPI"
    ''' <summary>
    ''' Windows handle values for DPI awareness contexts; the API takes them as pseudo-handles, so
    ''' the Integer widens to IntPtr when passed.
    ''' </summary>
    Private Const DPI_AWARENESS_CONTEXT_UNAWARE_GDISCALED As Integer = -5
    Private Const DPI_AWARENESS_CONTEXT_UNAWARE As Integer = -1

    ''' <summary>
    ''' The P/Invoke exists only on Windows 10 build 15063 and later, which is why InnerMain checks
    ''' the OS version before calling it.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True)>
    Public Function SetProcessDpiAwarenessContext(ByVal dpiAWarenessContext As IntPtr) As Boolean
    End Function
#End Region

    ''' <summary>
    ''' Logging the OS name must never stop startup. If reading the full name throws, the fallback
    ''' logs the numeric version plus the exception text instead.
    ''' </summary>
    Private Sub WriteOsInfo()
        Try
            Dim osFullName As String = My.Computer.Info.OSFullName & " " & Environment.OSVersion.Version.ToString()
            AppCtx.WriteInitLogMessage(osFullName)
        Catch ex As Exception
            AppCtx.WriteInitLogMessage("Failed to get OS FullName (" & Environment.OSVersion.Version.ToString() & ") " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' if Another instance already run, ask user how to continue
    ''' </summary>
    ''' <returns>true if software can continue to run, false if must quit</returns>
    Private Function CheckNotRunning() As Boolean
        ' Multiple instances are allowed when either the per-user registry flag or the
        ' command-line switch says so; both default to off.
        Dim allowMultiInstances As Boolean = False

        ' OpenSubKey returns Nothing when the key is absent. GetValue defaults to "false", and the
        ' value is lower-cased, so "True" and "TRUE" also enable it.
        Using softReg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\DALSATIX\", True)
            If softReg IsNot Nothing AndAlso softReg.GetValue("EnableMultiInstances", "false").ToString().ToLower() = "true" Then
                allowMultiInstances = True
            End If
        End Using

        If AppCtx.Arguments.Contains("/allowMulti") Then
            allowMultiInstances = True
        End If

        ' The process scan runs only when multiple instances are not allowed. Any dialog result
        ' other than Cancel lets startup continue.
        If Not allowMultiInstances AndAlso FormInstanceHunter.CheckExistRunningProcess() Then
            Using fm As New FormInstanceHunter(CoreCtx.IsMobile)
                Try
                    AppCtx.WriteInitLogMessage("Detect if there is other running instance of this software")
                    Dim dr As DialogResult = fm.ShowDialog()
                    If dr = System.Windows.Forms.DialogResult.Cancel Then
                        AppCtx.WriteInitLogMessage("User choosed to cancel, so the app will be closed")
                        Return False
                    End If
                Catch ex As Exception

                End Try
            End Using
        End If

        ' Reached when no other instance exists, multi-instance is allowed, or the user did not
        ' cancel.
        Return True
    End Function

    ''' <summary>
    ''' Finds the companion product through its shell open command in HKLM. If its file version is
    ''' lower than this assembly's version, the user is offered the download page. Any failure is
    ''' swallowed, so this check never blocks startup.
    ''' </summary>
    Private Sub CheckInstalledVersionsMismatch()
        Try
            If CoreCtx.IsMobile Then
                Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\DALSATIX Web Creator Pro\shell\open\command", False)
                    If regKey IsNot Nothing Then
                        ' The unnamed default value holds the open command; removing " %1" leaves
                        ' just the executable path when it is stored unquoted.
                        Dim currentAppPath As String = regKey.GetValue("").ToString().Replace(" %1", "")
                        If File.Exists(currentAppPath) Then
                            Dim currentAppVersion As String = System.Diagnostics.FileVersionInfo.GetVersionInfo(currentAppPath).FileVersion
                            Dim currentVersionRaw As String = New String("3" &
                                                                         (From c In currentAppVersion.ToList()
                                                                          Skip 1
                                                                          Select c).ToArray())

                            Dim currentVersion As Version = Version.Parse(currentVersionRaw)
                            If currentVersion < AppCtx.AssemblyVersion Then
                                If MessageBox.Show(strings.SameVersionRequiredDownloadWC, AppCtx.ResManApp.GetString("RES_APPNAME"), MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                                    Process.Start("https://updates.example/update/WebCreator8/details?_locale=" & AppCtx.Locale)
                                End If
                            End If
                        End If
                    End If
                End Using
            Else
                Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\DALSATIX Mobile Creator 3\shell\open\command", False)
                    If regKey IsNot Nothing Then
                        Dim currentAppPath As String = regKey.GetValue("").ToString().Replace(" %1", "")
                        If File.Exists(currentAppPath) Then
                            Dim currentAppVersion As String = System.Diagnostics.FileVersionInfo.GetVersionInfo(currentAppPath).FileVersion
                            Dim currentVersionRaw As String = New String("8" &
                                                                         (From c In currentAppVersion.ToList()
                                                                          Skip 1
                                                                          Select c).ToArray())

                            Dim currentVersion As Version = Version.Parse(currentVersionRaw)
                            If currentVersion < AppCtx.AssemblyVersion Then
                                If MessageBox.Show(strings.SameVersionRequiredDownloadMC, AppCtx.ResManApp.GetString("RES_APPNAME"), MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                                    Process.Start("https://updates.example/update/MobileCreator3/details?_locale=" & AppCtx.Locale)
                                End If
                            End If
                        End If
                    End If
                End Using
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Windows Forms dialogs and COM-based controls need the main thread in a single-threaded
    ''' apartment.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Try
            InnerMain()
        Catch ex As Exception
            Runner.OnException(ex)
        End Try
    End Sub

    Private Sub InnerMain()
        ' The first element is the executable path; ManageInit and CefSharp both receive the full
        ' array.
        Dim arg() As String = Environment.GetCommandLineArgs()

        ' Must run first, since CoreCtx.IsMobile and logging are used by every later step.
        CoreCtx.Initialize(True)

        If Not FormInstanceHunter.CheckExistRunningProcess() Then
            'It means that it's the first instance, so we can now clearing all logs, caches and temp files from previous executions
            AppCtx.ClearLogsAndCache()
        End If

        AppCtx.WriteInitLogMessage("*** Application starting ***", True)

        WriteOsInfo()

        'Specific code because some user had crash because of it.
        'Hired to fix issue that happened with Window8 (http://www.vbforums.com/showthread.php?377410-SetProcessDPIAware())
        'We are facing exactly the same problem
        Dim OsVersionMin As New Version("10.0.15063")
        ' Version comparison covers all four parts, so 10.0.15063.0 and any later build pass, and
        ' Windows 8.1 (6.3) is skipped.
        If Environment.OSVersion.Version >= OsVersionMin Then
            SetProcessDpiAwarenessContext(DPI_AWARENESS_CONTEXT_UNAWARE)
        End If

        'If the programe is call to init asso and environnement
        If ManageInit(arg) Then
            ' The /init run only writes activation data, so the process ends before any UI or
            ' CefSharp setup.
            AppCtx.WriteInitLogMessage("! ManageInit returned True, exiting")
            Return
        End If

        ' A False return means CefSharp could not be set up. The app then quits without creating
        ' its UI, and no Shutdown call is made.
        If Not LMWebCreatorKernelRes.Application.CefManager.EnsureInitialized(arg, Application.ExecutablePath, String.IsNullOrEmpty(AppCtx.BetaSuffix)) Then
            AppCtx.WriteInitLogMessage("! CefSharp not intiliazed, quitting")
            Return
        End If

        Runner.InitApplication()

        AppCtx.ShowLoadingScreen()

        'Start
        KernelCtx.InitBidon()

        KernelCtx.InitLicense()

        'See if license is loaded, if not, the application is not realy creator and treated like viewer
        AppCtx.CheckLicense()

        'if an other instance is running ask how to failover
        If Not CheckNotRunning() Then
            AppCtx.WriteInitLogMessage("! Another instance is running, quitting")
            Return
        End If

        ' A missing language object means resources failed to load. The user is shown a message
        ' and the product's update page, then the process exits with code -1.
        If ((AppCtx.Lang Is Nothing)) Then
            MessageBox.Show(strings.ProblemsWithDll)

            Dim productPath As String = If(CoreCtx.IsMobile, "MobileCreator3", "WebCreator8")
            Process.Start("https://updates.example/update/" & productPath & "/details?_locale=" & AppCtx.Locale)

            ' Environment.Exit ends the process at once, so the following Return is never reached.
            Environment.Exit(-1)
            Return
        End If

        'Check if installed apps when downloading version come from the prop editor mismatch (version viewer > version editor)
        CheckInstalledVersionsMismatch()

        AppCtx.WriteInitLogMessage("*** Launching the App ***")

        ' Exceptions from RunApp are reported here rather than in Main. The Finally block shuts
        ' down the kernel before CefSharp whether or not RunApp threw.
        Try
            ' Execute
            KernelCtx.RunApp()
        Catch ex As Exception
            Runner.OnException(ex)
        Finally
            'end the application
            KernelCtx.Shutdown()
            LMWebCreatorKernelRes.Application.CefManager.Shutdown()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when "/init" is among the arguments, after activation data has been
    ''' registered. For any other arguments it changes nothing and returns False.
    ''' </summary>
    Private Function ManageInit(
        args As String()) As Boolean

        Dim mainAsm As Assembly = Assembly.GetExecutingAssembly()

        If args.Contains("/init") Then
            ' Resource base names are resolved against the executing assembly; the app-name set
            ' depends on the mobile flag.
            Dim resmanKernel As New ResourceManager("QuaroTor.strings", mainAsm)
            Dim resmanApp As ResourceManager
            If CoreCtx.IsMobile Then
                resmanApp = New ResourceManager("QuaroTor.mobilecreator", mainAsm)
            Else
                resmanApp = New ResourceManager("QuaroTor.webcreator", mainAsm)
            End If
            Dim VWExePath As String
            If CoreCtx.IsMobile Then
                VWExePath = "MobileCreator3.exe"
            Else
                VWExePath = "WebCreatorPro8.exe"
            End If
            Dim asepath As String = Application.ExecutablePath.Replace(VWExePath, "Batch\WebCreatorPro5.exe")
            ' The activation data is written through the global kernel, which InitBidon creates.
            KernelCtx.InitBidon()

            ' The mobile branch reads RES_REGKEY with the en-US culture explicitly. The other
            ' branch uses the current UI culture, so a localized value may be returned there.
            If CoreCtx.IsMobile Then
                'MC3
                KernelCtx.SetActivationData(Application.ExecutablePath, resmanApp.GetString("RES_APPNAME"), "{9e5715ee-67c5-4024-8774-40b2b43e9dc9}", resmanKernel.GetString("RES_REGKEY", New CultureInfo("en-US")))
            Else
                'WC8
                KernelCtx.SetActivationData(Application.ExecutablePath, resmanApp.GetString("RES_APPNAME"), "{FE3D2B5A-0452-4e27-825E-75E9BD19D9FE}", resmanKernel.GetString("RES_REGKEY"))
            End If
            Return True
        End If

        Return False

    End Function

End Module
