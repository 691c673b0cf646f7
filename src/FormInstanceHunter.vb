Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Form displayed if another instance of application's process is running
''' </summary>
''' <remarks>Can only be used if <see cref="LMWebCreatorProApp.ApplicationWantsAutorizeMultipleInstance"/> return false</remarks>
Public Class FormInstanceHunter

    ''' <summary>
    ''' Does the Hunter has to check with mobile icon or not
    ''' </summary>
    Dim isMobile As Boolean

    Sub New(Optional mobile As Boolean = False)

        isMobile = mobile
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        If isMobile Then
            Dim bappFileInfo As New FileInfo(Application.ExecutablePath)
            ' mobile.ico must sit beside the executable; if absent, the Icon constructor throws
            ' and the dialog is never built.
            Me.Icon = New Icon(bappFileInfo.Directory.FullName & "\mobile.ico")
        End If

        Dim lst = GetRunningProcess()

        ' One line per other copy; empty when none is running.
        ProcessListLabel.Text = String.Join(vbCrLf, lst)

    End Sub

    ''' <summary>
    ''' Kill old instance of process and validate the dialog
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CloseOlds_Click(sender As System.Object, e As System.EventArgs) Handles CloseOlds.Click
        KillRunningProcess()
        Me.DialogResult = DialogResult.Yes
        ' defined inside application startup
        Me.Close()
    End Sub

    ''' <summary>
    ''' collect all running process
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function CheckExistRunningProcess() As Boolean

        Return GetRunningProcess().Any()
    End Function

    ''' <summary>
    ''' collect all running process
    ''' </summary>
    ''' <returns></returns>
    Private Shared Function GetRunningProcess() As List(Of String)
        Using current = Process.GetCurrentProcess()
            Dim procs = Process.GetProcesses()
            Try
                ' Copies match by process name alone, excluding this process by Id. One name is returned
                ' per copy, so two copies list the name twice.
                Return procs.Where(Function(p) p.ProcessName = current.ProcessName AndAlso p.Id <> current.Id).Select(Function(p) p.ProcessName).ToList()
            Finally
                For Each p In procs
                    p.Dispose()
                Next
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Attempt to kill all copy of the actually running process
    ''' </summary>
    Protected Sub KillRunningProcess()
        Using current = Process.GetCurrentProcess()
            Dim procs = Process.GetProcesses()
            Dim failed As Boolean = False
            Try
                Dim lst = procs.Where(Function(p) p.ProcessName = current.ProcessName AndAlso p.Id <> current.Id)
                For Each p In lst
                    ' A failed Kill is reported once; the loop goes on with later copies.
                    Try
                        p.Kill()
                    Catch ex As Win32Exception
                        failed = True
                    Catch ex As InvalidOperationException
                        'already closed by user before we try to kill it
                    End Try
                Next
            Finally
                For Each p In procs
                    p.Dispose()
                Next
            End Try
            If failed Then
                MessageBox.Show(strings.RES_INSTANCE_HUNTER_CannotKillProcess)
            End If
        End Using

    End Sub

    Private Sub KeepAllButton_Click(sender As System.Object, e As System.EventArgs) Handles KeepAllButton.Click
        ' Same result as CloseOlds, so the caller continues startup either way; only the kill
        ' differs.
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub CloseNew_Click(sender As System.Object, e As System.EventArgs) Handles CloseNew.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
