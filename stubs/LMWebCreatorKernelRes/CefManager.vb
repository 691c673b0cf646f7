' Stand-in for the maker's LMWebCreatorKernelRes library (not to be had): the embedded browser is a plain renderer stand-in, so there is nothing to initialise or shut down.
Namespace Global.LMWebCreatorKernelRes

    Public Class Application
        Public Shared ReadOnly Property CefManager As New CefManager
    End Class

    Public Class CefManager
        Public Function EnsureInitialized(args As String(), path As String, flag As Boolean) As Boolean
            Return True
        End Function

        Public Sub Shutdown()
        End Sub
    End Class

End Namespace
