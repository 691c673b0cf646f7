' Explicitly initialised singleton around the native kernel wrappers. InitBidon must run first,
' since Instance throws until then. It creates the global kernel, a document and the kernel that
' document exposes. InitLicense, SetFileInitialDirectory, GetAppSwitch and IsLimited all work
' through that document's kernel. RunApp builds the task manager and main form and blocks in the
' message loop. Shutdown then releases the document, its kernel and the global kernel in reverse
' order of creation.
Imports LMHypKernelWrp11
Imports LMHypAppWRP11
Imports LMWebCreatorCommon

<CLSCompliant(False)>
Public Class KernelCtx
   ''' <summary>
   ''' HasInstance and OptionalLicense read this field directly so they can be used before InitBidon
   ''' without throwing.
   ''' </summary>
   Public Shared m_instance As KernelCtx
   Private m_globalKernel As CLMKernel
   Private m_taskManager As KeyedTaskManager
   Private m_bidonkernel As LMHypKernelWrp11.CLMKernel
   Private m_bidondocument As CLMDocument
   Private m_licence As CLMLicence
   Private m_app As FormApp

   Private Sub New()

   End Sub

   Public Shared ReadOnly Property HasInstance As Boolean
      Get
         Return m_instance IsNot Nothing
      End Get
   End Property
   Public Shared ReadOnly Property Instance As KernelCtx
      Get
         If m_instance Is Nothing Then
            ' Any access before InitBidon fails here rather than with a null reference deeper
            ' down.
            Throw New TypeInitializationException("Need to set m_instance before accessing the Instance.", Nothing)
         End If
         Return m_instance
      End Get
   End Property

   Public Shared ReadOnly Property BidonKernel As CLMKernel
      Get
         Return Instance.m_bidonkernel
      End Get
   End Property

   Friend Shared Property Licence As CLMLicence
      Get
         Return Instance.m_licence
      End Get
      Private Set(value As CLMLicence)
         ' Setting the licence also passes it to CoreCtx, so both hold the same object.
         Instance.m_licence = value
         CoreCtx.SetLicense(Instance.m_licence)
      End Set
   End Property
   Friend Shared ReadOnly Property OptionalLicense As CLMLicence
      Get
         Return m_instance?.m_licence
      End Get
   End Property

   Public Shared ReadOnly Property FormApp As FormApp
      Get
         Return Instance.m_app
      End Get
   End Property

   Public Shared Sub RunApp()
      Instance.DoRun()
   End Sub

   Private Sub DoRun()
      m_taskManager = New KeyedTaskManager(10, 200)
      m_app = New FormApp(m_taskManager)

      ' Every change in task counts pushes the queued count to the main form's status bar.
      AddHandler m_taskManager.CountsChanged, Sub(a, b) UpdateTaskCount()

      ' Blocks until the main form closes.
      Application.Run(m_app)
   End Sub

   Public Shared Sub SetActivationData(exepath As String, appname As String, guid As String, bip As String)
      Instance.m_globalKernel.SetActivationData(exepath, appname, guid, bip)
   End Sub

   Public Shared Sub Shutdown()
      If Instance.m_bidondocument IsNot Nothing Then
         Instance.m_bidondocument.Dispose()
         Instance.m_bidondocument = Nothing
      End If

      If Instance.m_bidonkernel IsNot Nothing Then
         Instance.m_bidonkernel.Dispose()
         Instance.m_bidonkernel = Nothing
      End If

      If Instance.m_globalKernel IsNot Nothing Then
         ' DllExit pairs with the DllInit call in InitBidon and runs before the wrapper is
         ' disposed.
         Instance.m_globalKernel.DllExit()
         Instance.m_globalKernel.Dispose()
         Instance.m_globalKernel = Nothing
      End If
   End Sub

   Private Sub UpdateTaskCount()
      m_app.StatusBar.SetTaskCount(m_taskManager.Queued)
   End Sub

   Public Shared Function GetAppSwitch(category As String, name As String, defaultValue As Integer) As Integer
      Return Instance.m_bidonkernel.GetAppSwitch(category, name, defaultValue)
   End Function

   Public Shared Sub SetFileInitialDirectory()
      AppCtx.WriteInitLogMessage("Setting initial path for projects")
      Dim pathProject As String = Nothing
      ' When a stored projects path exists (nonzero return), the resource-defined subfolder is
      ' appended and saved back, e.g. "C:\Docs" becomes "C:\Docs\<RES_PROJECTDIRECTORY>\".
      If Instance.m_bidonkernel.GetOpenFileInitialDirectory("Path_Projects", pathProject) <> 0 Then
         pathProject &= "\" & AppCtx.ResManApp.GetString("RES_PROJECTDIRECTORY") & "\"
         Instance.m_bidonkernel.SetOpenFileInitialDirectory("Path_Projects", pathProject)
      End If
      AppCtx.WriteInitLogMessage("    pathproject = " & pathProject)
   End Sub

   Public Shared Sub InitBidon()
      ' Each call replaces any existing singleton with a new one.
      m_instance = New KernelCtx()

      m_instance.m_globalKernel = New CLMKernel()
      m_instance.m_globalKernel.DllInit()

      Instance.m_bidondocument = New CLMDocument()
      With Instance.m_bidondocument
         .Initialise(Nothing, AppCtx.ResManApp.GetString("RES_APPREGBASEKEY"), AppCtx.ResManString.GetString("RES_ENVIRONMENT"), AppCtx.ExecutablePath, AppCtx.ResManApp.GetString("RES_APPNAME"), AppCtx.ResManApp.GetString("RES_COMNAME"), AppCtx.ResManApp.GetString("RES_WRPNAME"), 0,
                     CoreCtx.IsMobile, AppCtx.VersionTag)

         Dim globK As Object = Nothing
         ' The kernel comes back through a ByRef Object and is converted on assignment to the
         ' typed field.
         Instance.m_bidondocument.GetKernel(globK)

         Instance.m_bidonkernel = globK
      End With
   End Sub

   ''' <summary>
   ''' Loads and records the licence; if IsValid(1) is 0, the splash pauses and the licence dialog
   ''' runs modally. The method returns True (and the caller ends the process) only when IsValid(0)
   ''' is still 0 and no days are left. For example, IsValid(0) = 0 with 3 days left resumes the
   ''' splash and returns False.
   ''' </summary>
   Public Function IsLimited(frmSplash As FormLoad) As Boolean
      AppCtx.WriteInitLogMessage("Loading base document")
      Licence = GetLicence(Instance.m_bidonkernel)
      Licence.SaveLastID()
      If Licence.IsValid(1) = 0 Then
         frmSplash.HideAndPause()
         Dim frmLicence As New FormDemo(m_licence, m_bidonkernel, AppCtx.Lang, AppCtx.ResManApp)
         frmLicence.ShowDialog(m_app)

         ' And (not AndAlso) evaluates GetDaysLeft even when the first test fails.
         If m_licence.IsValid(0) = 0 And
         m_licence.GetDaysLeft() <= 0 Then
            frmSplash.CloseEnd(True)
            Return True
         Else
            frmSplash.ShowAndResume()
         End If
      End If
      Return False
   End Function

   ''' <summary>
   ''' Registers activation data with the edition's identifier, ends the process through End if
   ''' IsAppBatch returns False, then loads the licence into the Licence property.
   ''' </summary>
   Public Shared Sub InitLicense()
      AppCtx.WriteInitLogMessage("Checking batch information")
      Dim applicationToLaunch As String = If(CoreCtx.IsMobile, "MobileCreator3.exe", "WebCreatorPro8.exe")
      Dim pathExe As String = AppCtx.ExecutablePath.Replace(applicationToLaunch, "Batch\WebCreatorPro5.exe")
      '          TO SET REGISTRY KEYS FOR LICENCE INFO TO BE UPDATES (GETLASTID()
      If CoreCtx.IsMobile Then
         Instance.m_bidonkernel.SetActivationData(AppCtx.ExecutablePath, AppCtx.ResManApp.GetString("RES_APPNAME"), "{9e5715ee-67c5-4024-8774-40b2b43e9dc9}", AppCtx.ResManString.GetString("RES_REGKEY", New Globalization.CultureInfo("en-US")))
         If Not Instance.IsAppBatch Then End
      Else
         Instance.m_bidonkernel.SetActivationData(AppCtx.ExecutablePath, AppCtx.ResManApp.GetString("RES_APPNAME"), "{FE3D2B5A-0452-4e27-825E-75E9BD19D9FE}", AppCtx.ResManString.GetString("RES_REGKEY", New Globalization.CultureInfo("en-US")))
         If Not Instance.IsAppBatch Then End
      End If
      AppCtx.WriteInitLogMessage("Loading license")
      Licence = GetLicence(Instance.m_bidonkernel)
   End Sub

   ''' <summary>
   ''' Checks positions 11 through 250 of the key resource (Mid is 1-based): any character other
   ''' than "2", including a position past the string's end, returns True; only when all 240 are "2"
   ''' does it warn and return False.
   ''' </summary>
   Private Function IsAppBatch() As Boolean
      'Retrieves the licence key from resources
      Dim licence As String = AppCtx.ResManString.GetString("RES_REGKEY", New Globalization.CultureInfo("en-US"))
      For lfc As Integer = 10 To 249
         If Mid(licence, lfc + 1, 1) <> "2" Then
            Return True
         End If
      Next
      MsgBox(AppCtx.ResManString.GetString("RES_NOBATCHINFO"), MsgBoxStyle.OkOnly, AppCtx.ResManString.GetString("RES_WARNING"))
      Return False
   End Function
   ''' <summary>
   ''' The licence file name depends on the edition; the new licence object is initialised from that
   ''' file.
   ''' </summary>
   Private Shared Function GetLicence(kern As CLMKernel) As CLMLicence
      Dim myLic As New CLMLicence()
      Dim licFile As String
      If CoreCtx.IsMobile Then
         licFile = "MC3.lic"
      Else
         licFile = "WC8.lic"
      End If
      myLic.Init(licFile)
      Return myLic
   End Function
End Class
