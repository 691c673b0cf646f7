''' <summary>
''' Shows an error that nothing caught and returns the button chosen: Abort ends the program,
''' Retry and Ignore go on. The report button sends the error through CrashReport.
''' </summary>
Public Class FormUnhandledException : Inherits Form

    ''' <summary>
    ''' Full ex.ToString text, stack trace included, used both for display and for the report.
    ''' </summary>
    Private ReadOnly m_error As String
    Private ReadOnly txtError As New TextBox
    Private ReadOnly butReport As New Button

    Public Sub New(ByVal ex As Exception)
        m_error = ex.ToString()
        Text = "Unexpected error"
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(560, 330)
        Dim lbl As New Label With {.Text = "An unexpected error occurred: " & ex.Message, .Location = New Point(12, 12), .Size = New Size(536, 34)}
        ' Read-only, multiline and without wrapping, so long stack-trace lines stay whole and
        ' scroll sideways.
        txtError.Multiline = True : txtError.ReadOnly = True : txtError.ScrollBars = ScrollBars.Both : txtError.WordWrap = False
        txtError.Location = New Point(12, 50) : txtError.Size = New Size(536, 230) : txtError.Text = m_error
        butReport.Text = "Send report" : butReport.Location = New Point(12, 292) : butReport.Size = New Size(110, 26)
        AddHandler butReport.Click, AddressOf butReport_Click
        Dim butAbort As New Button With {.Text = "Quit", .DialogResult = DialogResult.Abort, .Location = New Point(238, 292), .Size = New Size(100, 26)}
        Dim butRetry As New Button With {.Text = "Retry", .DialogResult = DialogResult.Retry, .Location = New Point(343, 292), .Size = New Size(100, 26)}
        Dim butIgnore As New Button With {.Text = "Continue", .DialogResult = DialogResult.Ignore, .Location = New Point(448, 292), .Size = New Size(100, 26)}
        Controls.AddRange(New Control() {lbl, txtError, butReport, butAbort, butRetry, butIgnore})
        ' Enter and Esc both choose Continue, so leaving by keyboard never picks Quit.
        AcceptButton = butIgnore : CancelButton = butIgnore
    End Sub

    Private Sub butReport_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The error text goes to the CrashReport constructor; the instance is not kept.
        Dim report As New CrashReport(m_error)
        ' Disabled after the call, so the same dialog cannot send the error twice.
        butReport.Enabled = False
    End Sub
End Class
