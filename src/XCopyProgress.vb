' Cancellable progress form for a file-copy loop. The caller pushes each file name, which repaints
' a panel with the path trimmed to fit, and polls UserCancelled. The Cancel button only sets that
' flag and nothing clears it, so one form serves one run.
Imports LMHypKernelWrp11
Imports LMWebCreatorKernelRes11
Imports Microsoft.VisualBasic.FileIO

Public Class XCopyProgress

    Dim m_cancel As Boolean = False
    Dim m_filename As String = "N/A"

    Public Sub PushFilename(ByVal filename As String)
        m_filename = filename
        panFilename.Invalidate()
        ' Pumps messages so the panel repaints and a Cancel click is handled while the caller's
        ' copy loop holds the UI thread.
        Application.DoEvents()
    End Sub

    Public ReadOnly Property UserCancelled() As Boolean
        Get
            Return m_cancel
        End Get
    End Property

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        m_cancel = True
    End Sub

    Private Sub panFilename_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles panFilename.Paint
        Using fmt As New StringFormat(StringFormatFlags.NoWrap), br As New SolidBrush(Label1.ForeColor)
            ' EllipsisPath shortens the middle of a long path and keeps its start and the file
            ' name at the end visible.
            fmt.Trimming = StringTrimming.EllipsisPath
            e.Graphics.DrawString(m_filename, Label1.Font, br, New RectangleF(0, 0, panFilename.Width, panFilename.Height), fmt)
        End Using
    End Sub
End Class
