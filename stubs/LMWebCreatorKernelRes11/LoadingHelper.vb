' Stand-in for the maker's LoadingHelper of LMWebCreatorKernelRes11 (not to be had): a wait cursor while loading.
Namespace Global.LMWebCreatorKernelRes11

    Public Class LoadingHelper
        Implements IDisposable

        ''' <summary>
        ''' Shows the wait cursor until the returned object is disposed. The task is already complete.
        ''' </summary>
        Public Shared Function StartLoading() As Task(Of IDisposable)
            Application.UseWaitCursor = True
            Cursor.Current = Cursors.WaitCursor
            Return Task.FromResult(Of IDisposable)(New LoadingHelper())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Application.UseWaitCursor = False
            Cursor.Current = Cursors.Default
        End Sub

    End Class

End Namespace
