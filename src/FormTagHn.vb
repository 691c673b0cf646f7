Imports LMHypAppWRP11
Imports LMHypPageWRP11
Imports LMHypKernelWrp11

''' <summary>
''' Edits the page's heading tags H1 to H6.
''' </summary>
Public Class FormTagHn : Inherits Form

    Public m_project As CLMProject
    Public m_page As CLMPage
    Public m_kernel As CLMKernel
    ''' <summary>
    ''' Six boxes, index 0 to 5 holding heading levels 1 to 6.
    ''' </summary>
    Private ReadOnly txtHn(5) As TextBox

    Public Sub New(ByVal proj As CLMProject, ByVal pag As CLMPage)
        m_project = proj
        m_page = pag
        ' m_kernel is passed to GetKernel here and used later in butOk_Click to record the undo
        ' step.
        m_project.GetKernel(m_kernel)
        Text = "Headings (H1 to H6)"
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(460, 250)
        For i As Integer = 0 To 5
            Controls.Add(New Label With {.Text = "H" & (i + 1) & ":", .Location = New Point(12, 15 + i * 32), .Size = New Size(40, 20)})
            ' Row i shows level i+1, rows 32 pixels apart; H3 is index 2, so its box sits at y
            ' 12+2*32 = 76.
            txtHn(i) = New TextBox With {.Location = New Point(56, 12 + i * 32), .Size = New Size(392, 20), .Text = m_page.GetTagHn(i + 1)}
            Controls.Add(txtHn(i))
        Next
        ' Unlike Cancel, OK has no DialogResult, so its handler runs the save first and only then
        ' sets the result and closes.
        Dim butOk As New Button With {.Text = "OK", .Location = New Point(242, 214), .Size = New Size(100, 26)}
        AddHandler butOk.Click, AddressOf butOk_Click
        Dim butCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(348, 214), .Size = New Size(100, 26)}
        Controls.AddRange(New Control() {butOk, butCancel})
        AcceptButton = butOk : CancelButton = butCancel
    End Sub

    Private Sub butOk_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' One undo snapshot of the page is taken before any SetTagHn, so a single undo restores
        ' all six headings; every level is written back even when unchanged.
        m_kernel.PushUndoModifyObject(m_page, False)
        For i As Integer = 0 To 5
            m_page.SetTagHn(i + 1, txtHn(i).Text)
        Next
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
