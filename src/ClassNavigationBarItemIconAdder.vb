' Draws a fixed image near the top-right corner of a navigation bar item on each Paint, and
' repaints once at construction.
Imports Elegant.Ui
Public Class ClassNavigationBarItemIconAdder
    Private WithEvents m_item As NavigationBarItem

    Private m_img As Image = Nothing

    Public Sub New(ByVal item As NavigationBarItem, ByVal img As Image)
        m_item = item
        m_img = img
        m_item.Invalidate()
    End Sub

    Private Sub m_item_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles m_item.Paint
        e.Graphics.DrawImage(m_img, m_item.Width - m_img.Width - 5, 5)
    End Sub
End Class
