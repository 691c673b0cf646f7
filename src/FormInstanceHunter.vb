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
        Dim current = Process.GetCurrentProcess()
        ' Copies match by process name alone, excluding this process by Id. One name is returned
        ' per copy, so two copies list the name twice.
        Return Process.GetProcesses().Where(Function(p) p.ProcessName = current.ProcessName AndAlso p.Id <> current.Id).Select(Function(p) p.ProcessName).ToList()
    End Function

    ''' <summary>
    ''' Attempt to kill all copy of the actually running process
    ''' </summary>
    Protected Sub KillRunningProcess()
        Dim current = Process.GetCurrentProcess()
        Dim lst = Process.GetProcesses().Where(Function(p) p.ProcessName = current.ProcessName AndAlso p.Id <> current.Id)
        Try
            For Each p In lst
                ' A Win32Exception from any Kill ends the loop, so later copies stay running.
                p.Kill()
            Next
        Catch ex As Win32Exception
            MessageBox.Show(strings.RES_INSTANCE_HUNTER_CannotKillProcess)
            'already closed by user before we try to kill it
        End Try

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
