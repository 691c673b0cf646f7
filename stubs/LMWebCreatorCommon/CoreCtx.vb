' Stand-in for the maker's shared library LMWebCreatorCommon (not to be had): the core context (edition, paths, resources, licence state, logs, exception routing).
Imports System.IO
Imports System.Resources
Imports LMHypAppWRP11

Namespace Global.LMWebCreatorCommon.Context

    Public Class CoreCtx
        Private Shared m_licence As CLMLicence
        Private Shared m_onException As Func(Of Exception, DialogResult)
        Private Shared m_resManString As ResourceManager
        Private Shared m_resManApp As ResourceManager

        Public Shared ReadOnly Property ExecutablePath As String
            Get
                Return GetType(CoreCtx).Assembly.Location
            End Get
        End Property

        Public Shared ReadOnly Property IsMobile As Boolean
            Get
                Return Path.GetFileName(ExecutablePath).IndexOf("MobileCreator", StringComparison.OrdinalIgnoreCase) >= 0
            End Get
        End Property

        Public Shared ReadOnly Property AssemblyVersion As Version
            Get
                Return GetType(CoreCtx).Assembly.GetName().Version
            End Get
        End Property

        Public Shared ReadOnly Property ResManString As ResourceManager
            Get
                If m_resManString Is Nothing Then m_resManString = New ResourceManager("QuaroTor.strings", GetType(CoreCtx).Assembly)
                Return m_resManString
            End Get
        End Property

        Public Shared ReadOnly Property ResManApp As ResourceManager
            Get
                If m_resManApp Is Nothing Then m_resManApp = New ResourceManager(If(IsMobile, "QuaroTor.mobilecreator", "QuaroTor.webcreator"), GetType(CoreCtx).Assembly)
                Return m_resManApp
            End Get
        End Property

        Public Shared ReadOnly Property LicenseIsValid As Boolean
            Get
                Return m_licence IsNot Nothing AndAlso m_licence.IsValid(0) <> 0
            End Get
        End Property

        Public Shared Sub Initialize(resetLog As Boolean)
            m_resManString = Nothing
            m_resManApp = Nothing
            If resetLog Then WriteLog("DEBUG.LOG", "Core initialized", True)
        End Sub

        Public Shared Sub SetLicense(licence As CLMLicence)
            m_licence = licence
        End Sub

        Public Shared Sub SetOnException(handler As Func(Of Exception, DialogResult))
            m_onException = handler
        End Sub

        Public Shared Sub ShowException(ex As Exception)
            DebugLog(ex.ToString())
            If m_onException IsNot Nothing Then
                m_onException(ex)
            Else
                MessageBox.Show(ex.ToString(), ex.GetType().Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Sub

        Public Shared Sub WriteInitLogMessage(msg As String, Optional reset As Boolean = False)
            WriteLog("WC8INIT.LOG", msg, reset)
        End Sub

        Public Shared Sub DebugLog(msg As String)
            WriteLog("DEBUG.LOG", msg, False)
        End Sub

        Private Shared Sub WriteLog(fileName As String, msg As String, reset As Boolean)
            Try
                Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DALSATIX", Path.GetFileName(ExecutablePath))
                Directory.CreateDirectory(folder)
                Dim line As String = Now.ToString("yyyy-MM-dd HH:mm:ss") & " --- " & msg & vbCrLf
                SyncLock GetType(CoreCtx)
                    If reset Then
                        File.WriteAllText(Path.Combine(folder, fileName), line)
                    Else
                        File.AppendAllText(Path.Combine(folder, fileName), line)
                    End If
                End SyncLock
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub
    End Class

End Namespace

Namespace Global.LMWebCreatorCommon.CoreCtx

    Public Module CoreCtxMembers
        Public ReadOnly Property IsMobile As Boolean
            Get
                Return Context.CoreCtx.IsMobile
            End Get
        End Property

        Public ReadOnly Property AssemblyVersion As Version
            Get
                Return Context.CoreCtx.AssemblyVersion
            End Get
        End Property

        Public ReadOnly Property LicenseIsValid As Boolean
            Get
                Return Context.CoreCtx.LicenseIsValid
            End Get
        End Property

        Public ReadOnly Property ExecutablePath As String
            Get
                Return Context.CoreCtx.ExecutablePath
            End Get
        End Property

        Public ReadOnly Property ResManString As Resources.ResourceManager
            Get
                Return Context.CoreCtx.ResManString
            End Get
        End Property

        Public ReadOnly Property ResManApp As Resources.ResourceManager
            Get
                Return Context.CoreCtx.ResManApp
            End Get
        End Property

        Public Sub ShowException(ex As Exception)
            Context.CoreCtx.ShowException(ex)
        End Sub

        Public Sub SetLicense(licence As LMHypAppWRP11.CLMLicence)
            Context.CoreCtx.SetLicense(licence)
        End Sub

        Public Sub Initialize(resetLog As Boolean)
            Context.CoreCtx.Initialize(resetLog)
        End Sub

        Public Sub SetOnException(handler As Func(Of Exception, DialogResult))
            Context.CoreCtx.SetOnException(handler)
        End Sub

        Public Sub WriteInitLogMessage(msg As String, Optional reset As Boolean = False)
            Context.CoreCtx.WriteInitLogMessage(msg, reset)
        End Sub

        Public Sub DebugLog(msg As String)
            Context.CoreCtx.DebugLog(msg)
        End Sub
    End Module

End Namespace
