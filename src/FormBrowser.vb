Imports LMHypKernelWrp11

''' <summary>
''' Adds or edits a preview browser: its name and the path of its executable.
''' </summary>
Public Class FormBrowser : Inherits Form

    ''' <summary>
    ''' Kernel handed in by the caller and kept on the form; the browse and OK steps below do not
    ''' read it.
    ''' </summary>
    Public m_kernel As CLMKernel
    Public txtBrowserName As New TextBox
    Public txtFilename As New TextBox

    ''' <summary>
    ''' OK and Cancel close the dialog through their DialogResult alone, with no click handler, so
    ''' nothing is checked here and an empty name or path comes back as typed.
    ''' </summary>
    Public Sub New(ByVal kernel As CLMKernel)
        m_kernel = kernel
        Text = "Browser"
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(460, 130)
        Dim lblName As New Label With {.Text = "Name:", .Location = New Point(12, 15), .Size = New Size(80, 20)}
        txtBrowserName.Location = New Point(96, 12) : txtBrowserName.Size = New Size(352, 20)
        Dim lblFile As New Label With {.Text = "Executable:", .Location = New Point(12, 49), .Size = New Size(80, 20)}
        txtFilename.Location = New Point(96, 46) : txtFilename.Size = New Size(270, 20)
        Dim butBrowse As New Button With {.Text = "Browse...", .Location = New Point(372, 44), .Size = New Size(76, 24)}
        AddHandler butBrowse.Click, AddressOf butBrowse_Click
        Dim butOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(242, 94), .Size = New Size(100, 26)}
        Dim butCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(348, 94), .Size = New Size(100, 26)}
        Controls.AddRange(New Control() {lblName, txtBrowserName, lblFile, txtFilename, butBrowse, butOk, butCancel})
        ' Enter presses OK and Esc presses Cancel.
        AcceptButton = butOk : CancelButton = butCancel
    End Sub

    Private Sub butBrowse_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Seeding FileName with the current text opens the picker on the path already typed; an
        ' empty box starts it with no file chosen.
        Using dlg As New OpenFileDialog With {.Filter = "Programs (*.exe)|*.exe|All files (*.*)|*.*", .FileName = txtFilename.Text}
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                txtFilename.Text = dlg.FileName
                ' The name is filled in only while it is empty, so a name the user typed survives;
                ' picking C:\Tools\viewer.exe into an empty name gives "viewer".
                If txtBrowserName.Text = "" Then txtBrowserName.Text = IO.Path.GetFileNameWithoutExtension(dlg.FileName)
            End If
        End Using
    End Sub
End Class
