Namespace Common.UI

    ''' <summary>
    ''' Shows the log written while a page was loaded.
    ''' </summary>
    Public Class FormLoadLog : Inherits Form

        ''' <summary>
        ''' pageFile only goes into the title; logFile is read at once, so a missing or unreadable
        ''' file throws here and no form is created.
        ''' </summary>
        Public Sub New(ByVal pageFile As String, ByVal logFile As String)
            Text = "Page load log - " & pageFile
            StartPosition = FormStartPosition.CenterParent
            ShowInTaskbar = False
            ClientSize = New Size(600, 400)
            ' Anchoring on all four sides makes the text box grow with the form, and turning off
            ' word wrap keeps long log lines whole behind the scroll bars.
            Dim txtLog As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Location = New Point(12, 12), .Size = New Size(576, 340), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
            txtLog.Text = IO.File.ReadAllText(logFile)
            Dim butClose As New Button With {.Text = "Close", .DialogResult = DialogResult.OK, .Location = New Point(488, 362), .Size = New Size(100, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
            Controls.AddRange(New Control() {txtLog, butClose})
            ' Using one button for both Enter and Escape means either key closes the dialog with
            ' DialogResult.OK.
            AcceptButton = butClose : CancelButton = butClose
        End Sub
    End Class
End Namespace
