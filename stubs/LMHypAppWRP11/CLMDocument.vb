' Stand-in for the maker's application wrapper LMHypAppWRP11 (not to be had): the application document that hands out the global kernel, and the application utilities.
Namespace Global.LMHypAppWRP11

    Public Class CLMDocument
        Implements IDisposable

        Private m_kernel As LMHypKernelWrp11.CLMKernel
        Friend Property AppName As String
        Friend Property Environment As String
        Friend Property ExecutablePath As String
        Friend Property VersionTag As String
        Friend Property IsMobile As Boolean

        Public Sub Initialise(owner As Object, regBaseKey As String, environment As String, exePath As String, appName As String, comName As String, wrpName As String, flags As Integer, isMobile As Boolean, versionTag As String)
            LMSettings.SetRegKeyBase(regBaseKey)
            ' The engine makes its environment key, where the program's dialogs keep their settings.
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(LMSettings.RegKeyBase & environment).Close()
            Me.AppName = appName
            Me.Environment = environment
            Me.ExecutablePath = exePath
            Me.IsMobile = isMobile
            Me.VersionTag = versionTag
            m_kernel = New LMHypKernelWrp11.CLMKernel()
        End Sub

        Public Sub GetKernel(ByRef kernel As Object)
            kernel = m_kernel
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_kernel = Nothing
        End Sub
    End Class

    Public Class CLMAppUtil
        Implements IDisposable

        Private m_exePath As String = ""

        Public Sub Init(exePath As String)
            m_exePath = exePath
        End Sub

        Public Sub ValidQuicktimeAndOS()
        End Sub

        Public Function GetPageThumbnailFilename(pageFile As String) As String
            Return IO.Path.Combine(IO.Path.GetDirectoryName(pageFile), "~tn_" & IO.Path.GetFileNameWithoutExtension(pageFile) & ".gif")
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
