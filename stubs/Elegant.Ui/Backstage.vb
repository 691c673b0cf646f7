' Stand-in for the Elegant.Ui control library (commercial, not served by any registry): plain WinForms.
Namespace Global.Elegant.Ui

    Public Class BackstageViewPage
        Inherits Control
    End Class

    ''' <summary>A left column with the Items (a tab for each page, buttons, separators) beside the current page; while visible it covers its parent below the ribbon's tab strip.</summary>
    Public Class BackstageView
        Inherits Control

        Private ReadOnly m_nav As New System.Windows.Forms.Panel With {.Dock = DockStyle.Left, .Width = 200, .BackColor = Color.FromArgb(222, 230, 242)}
        Private ReadOnly m_pages As New System.Windows.Forms.Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly m_tabs As New Dictionary(Of BackstageViewPage, NavigationBarItem)
        Private m_current As BackstageViewPage
        Friend Ribbon As Ribbon

        Public Property Style As BackstageViewStyle
        Public Property NavigationBarMinimumWidth As Integer
        Public ReadOnly Property Items As ItemList(Of System.Windows.Forms.Control)

        Public Sub New()
            Items = New ItemList(Of System.Windows.Forms.Control)(AddressOf SyncItems)
            Visible = False
            BackColor = Color.White
            Controls.Add(m_pages)
            Controls.Add(m_nav)
        End Sub

        Public Property NavigationBarMaximumWidth As Integer
            Get
                Return m_nav.Width
            End Get
            Set(value As Integer)
                m_nav.Width = value
            End Set
        End Property

        Public Property CurrentPage As BackstageViewPage
            Get
                Return m_current
            End Get
            Set(value As BackstageViewPage)
                m_current = value
                For Each p As KeyValuePair(Of BackstageViewPage, NavigationBarItem) In m_tabs
                    p.Key.Visible = p.Key Is value
                    p.Value.Pressed = p.Key Is value
                Next
            End Set
        End Property

        Private Sub SyncItems()
            m_nav.Controls.Clear()
            m_pages.Controls.Clear()
            m_tabs.Clear()
            Dim y As Integer = 8
            For Each c As System.Windows.Forms.Control In Items
                Dim page As BackstageViewPage = TryCast(c, BackstageViewPage)
                Dim entry As System.Windows.Forms.Control = c
                If page IsNot Nothing Then
                    Dim tab As New NavigationBarItem With {.Text = page.Text, .DefaultSmallImage = page.SmallImages.First}
                    AddHandler tab.Click, Sub() CurrentPage = page
                    AddHandler page.TextChanged, Sub() tab.Text = page.Text
                    m_tabs(page) = tab
                    page.Dock = DockStyle.Fill
                    m_pages.Controls.Add(page)
                    entry = tab
                End If
                Dim h As Integer = If(TypeOf c Is Separator, 10, 34)
                entry.SetBounds(0, y, m_nav.Width, h)
                entry.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
                m_nav.Controls.Add(entry)
                y += h
            Next
            CurrentPage = If(m_current, m_tabs.Keys.FirstOrDefault())
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            If Visible AndAlso Parent IsNot Nothing AndAlso TypeOf Parent Is Form Then
                Dim top As Integer = If(Ribbon IsNot Nothing AndAlso Ribbon.Parent Is Parent, Ribbon.Top + Ribbon.StripHeight, 0)
                Dock = DockStyle.None
                SetBounds(0, top, Parent.ClientSize.Width, Parent.ClientSize.Height - top)
                Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top Or AnchorStyles.Bottom
                BringToFront()
            End If
            MyBase.OnVisibleChanged(e)
        End Sub
    End Class
End Namespace
