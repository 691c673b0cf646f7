''' <summary>
''' Tells the user that a .NET Framework component the program needs is missing.
''' </summary>
Public Class FormRequiresDotnet : Inherits Form

    ''' <summary>
    ''' OK is the only button and the AcceptButton, and no CancelButton is set, so Esc does not
    ''' close this dialog; it also keeps its taskbar entry, unlike the other dialogs.
    ''' </summary>
    Public Sub New()
        Text = "Microsoft .NET Framework required"
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(420, 120)
        Dim lbl As New Label With {.Text = "A component of the Microsoft .NET Framework that this program needs is missing. Please install or repair the .NET Framework 4.8, then start the program again.", .Location = New Point(12, 12), .Size = New Size(396, 60)}
        Dim butOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(308, 84), .Size = New Size(100, 26)}
        Controls.AddRange(New Control() {lbl, butOk})
        AcceptButton = butOk
    End Sub
End Class
