' Stand-in for the maker's page snapshot library LMSnapPhantomJS (not to be had): there is no snapshot process to start.
Namespace Global.LMSnapPhantomJS

    Public Class LMSnapPhantomJS
        Public Shared Sub GetInstance(use As Boolean, value As Integer)
        End Sub
    End Class

End Namespace
