' Paints a custom title over an Elegant.Ui RibbonGroup in place of the text of an attached label,
' and for container groups adds an image at the right edge; setting either property repaints
' through Invalidate.
Imports System.Drawing
Imports Elegant.Ui
Imports System.Windows.Forms


Public Class ClassRibbonGroupTitle

    Private WithEvents m_item As RibbonGroup
    Dim m_img As Image = Nothing
    Dim m_label As Elegant.Ui.Label = Nothing
    Private m_isContainer As Boolean = False
    Private m_text As String = ""

    Public Property IsContainer() As Boolean
        Get
            Return m_isContainer
        End Get
        Set(ByVal value As Boolean)
            m_isContainer = value
            m_item.Invalidate()
        End Set
    End Property

    Public Property Text() As String
        Get
            Return m_text
        End Get
        Set(ByVal value As String)
            m_text = value
            m_item.Invalidate()
            ' Cleared so only the painted title is visible.
            m_label.Text = ""

        End Set
    End Property

    Public Sub New(ByVal item As RibbonGroup, ByVal lbl As Elegant.Ui.Label, ByVal img As Image)
        m_item = item
        m_label = lbl
        m_img = img
        m_item.Invalidate()
    End Sub

    Private Sub m_item_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles m_item.Paint
        ' With no text nothing is drawn and the label keeps its own text.
        If m_text = "" Then Exit Sub
        m_label.Text = ""
        Using sf As New System.Drawing.StringFormat
            sf.Trimming = StringTrimming.EllipsisWord
            ' Drawn in the label's font inside a 15-pixel-high box 18 pixels narrower than the
            ' group, trimmed with an ellipsis at a word boundary.
            e.Graphics.DrawString(m_text, m_label.Font, Brushes.Black, New Rectangle(3, 3, m_item.Width - 18, 15), sf)
        End Using
        If m_isContainer Then
            If CInt(e.Graphics.MeasureString(m_item.Tag, m_item.Font).Width) > m_item.Width - 20 Then
                Dim w = m_item.Width - 20
            End If
            ' The image sits 7 pixels from the right edge and 4 from the top.
            e.Graphics.DrawImage(m_img, m_item.Width - 7 - m_img.Width, 4)


        End If

    End Sub
End Class
