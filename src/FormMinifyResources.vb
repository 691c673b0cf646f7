' Runs directory minification on a background thread while this form is shown modally, then
' rethrows any failure to the caller. StartMinify starts the worker before ShowDialog. ShowDialog
' blocks until the completion handler closes the form. The error captured by that handler is
' checked after the dialog returns.
Imports System.Threading

Public Class FormMinifyResources
    Protected m_kernel As LMHypKernelWrp11.CLMKernel
    Protected m_bgWorker As System.ComponentModel.BackgroundWorker
    Private m_minifyError As Exception

    Delegate Sub ModifyMinifyProgressBarDelegate(ByRef value As Integer)

    Public Sub New(ByRef kernel As LMHypKernelWrp11.CLMKernel)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        m_kernel = kernel
        ' Ajoutez une instance d'initialisation après l'appel InitializeComponent().
        m_bgWorker = New System.ComponentModel.BackgroundWorker
        m_bgWorker.WorkerReportsProgress = True
        AddHandler m_bgWorker.DoWork, AddressOf backgroundWorker_DoWork
        AddHandler m_bgWorker.ProgressChanged, AddressOf backgroundWorker_ProgressChanged
        AddHandler m_bgWorker.RunWorkerCompleted, AddressOf backgroundWorker_RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' Clears the previous run's error so it is not rethrown again.
    ''' </summary>
    Public Sub StartMinify()
        MinifyProgressBar.Value = 0
        m_minifyError = Nothing

        m_bgWorker.RunWorkerAsync()

        ' Blocks until backgroundWorker_RunWorkerCompleted closes the form, so the check below
        ' sees the final error.
        ShowDialog()

        If m_minifyError IsNot Nothing Then
            ' Keeps the worker exception as InnerException while raising it on the calling thread.
            Throw New Exception(m_minifyError.Message, m_minifyError)
        End If
    End Sub

    Private Sub backgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim value As Integer = 10
        ModifyMinifyProgressBar(value)

        ' Holds the bar at 10 for one second before the work starts.
        Thread.Sleep(1000)

        ' Exceptions thrown here are caught by the BackgroundWorker and passed to the completion
        ' handler as e.Error.
        m_kernel.MinifyDirectory(m_kernel.WebPath)

        value = 100

        ModifyMinifyProgressBar(value)

        Thread.Sleep(1000)
    End Sub

    Private Sub ModifyMinifyProgressBar(ByRef value As Integer)
        ' DoWork runs off the UI thread, so the update is sent through Invoke, which waits for the
        ' UI thread.
        If MyBase.InvokeRequired Then
            Dim d As New ModifyMinifyProgressBarDelegate(AddressOf ModifyMinifyProgressBarMain)
            Invoke(d, New Object() {value})

        Else
            ModifyMinifyProgressBarMain(value)

        End If
    End Sub

    Sub ModifyMinifyProgressBarMain(ByRef value As Integer)
        Try
            ' An exception from setting the value, such as a value outside the bar's range, is
            ' swallowed.
            MinifyProgressBar.Value = value
        Catch ex As Exception

        End Try
    End Sub

    Private Sub backgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        MinifyProgressBar.Value = e.ProgressPercentage
        Me.Text = e.ProgressPercentage.ToString()
    End Sub

    Private Sub backgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Nothing when DoWork finished without throwing.
        m_minifyError = e.Error
        Me.Close()
    End Sub
End Class
