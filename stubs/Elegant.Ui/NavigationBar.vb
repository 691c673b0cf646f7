' Stand-in for the Elegant.Ui control library (commercial, not served by any registry): plain WinForms.
Namespace Global.Elegant.Ui

    ''' <summary>Its Groups stacked top to bottom in a scrolling area.</summary>
    Public Class GroupedNavigationBar
        Inherits Control

        Private ReadOnly m_body As New System.Windows.Forms.Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = SystemColors.Window}

        Public Property AddOrRemoveButtonsItemVisible As Boolean
        Public Property AllowCollapseAllGroups As Boolean = True
        Public Property BehaviorMode As GroupedNavigationBarBehaviorMode
        Public Property CaptionVisible As Boolean
        Public Property GroupExpandButtonsVisible As Boolean = True
        Public Property ItemActionMode As GroupedNavigationBarItemActionMode
        Public Property ItemDisplayMode As GroupedNavigationBarItemDisplayMode
        Public Property OnlyOneGroupCanBeExpanded As Boolean
        Public Property OutlookHeadersSplitterVisible As Boolean
        Public Property OutlookIconBarDropDownVisible As Boolean
        Public Property ShowFewerButtonsItemVisible As Boolean
        Public Property ShowMoreButtonsItemVisible As Boolean
        Public Property VisibleOutlookGroupHeadersCount As Integer

        Public Sub New()
            Controls.Add(m_body)
            AddHandler m_body.Layout, Sub() LayoutGroups()
        End Sub

        Public ReadOnly Property Groups As ControlCollection
            Get
                Return m_body.Controls
            End Get
        End Property

        Public Sub ExpandFirstVisibleGroup()
            Dim first As NavigationBarGroup = m_body.Controls.OfType(Of NavigationBarGroup)().FirstOrDefault(Function(g) g.Visible OrElse Not m_body.Visible)
            If first IsNot Nothing Then first.Expanded = True
        End Sub

        Friend Sub GroupExpanded(group As NavigationBarGroup)
            If Not OnlyOneGroupCanBeExpanded Then Return
            For Each g As NavigationBarGroup In m_body.Controls.OfType(Of NavigationBarGroup)().Where(Function(x) x IsNot group).ToList()
                g.Expanded = False
            Next
        End Sub

        Friend Function CanCollapse(group As NavigationBarGroup) As Boolean
            Return AllowCollapseAllGroups OrElse m_body.Controls.OfType(Of NavigationBarGroup)().Any(Function(g) g IsNot group AndAlso g.Expanded)
        End Function

        Private Sub LayoutGroups()
            Dim y As Integer = 0
            Dim w As Integer = m_body.ClientSize.Width
            For Each g As NavigationBarGroup In m_body.Controls.OfType(Of NavigationBarGroup)()
                If Not (g.Visible OrElse Not m_body.Visible) Then Continue For
                Dim h As Integer = g.PreferredHeight(w)
                g.SetBounds(0, y + m_body.AutoScrollPosition.Y, w, h)
                y += h
            Next
            If m_body.AutoScrollMinSize.Height <> y Then m_body.AutoScrollMinSize = New Size(0, y)
        End Sub
    End Class

    ''' <summary>A title bar that expands or collapses the ContentControl under it.</summary>
    Public Class NavigationBarGroup
        Inherits Control

        Private Const TitleHeight As Integer = 24
        Private m_content As NavigationBarGroupItemsContainer
        Private m_expanded As Boolean = True
        Private m_title As String
        Private m_visible As Boolean = True

        ''' <summary>The group's own flag, also before the bar is shown.</summary>
        Public Shadows Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                m_visible = value
                MyBase.Visible = value
            End Set
        End Property

        Public Property Title As String
            Get
                Return m_title
            End Get
            Set(value As String)
                m_title = value
                Invalidate()
            End Set
        End Property

        Public Property ContentControl As NavigationBarGroupItemsContainer
            Get
                Return m_content
            End Get
            Set(value As NavigationBarGroupItemsContainer)
                If m_content IsNot Nothing Then Controls.Remove(m_content)
                m_content = value
                If value IsNot Nothing Then
                    value.Visible = m_expanded
                    Controls.Add(value)
                End If
                Relayout()
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return m_expanded
            End Get
            Set(value As Boolean)
                If value = m_expanded Then Return
                m_expanded = value
                If m_content IsNot Nothing Then m_content.Visible = value
                Dim bar As GroupedNavigationBar = OwnerBar()
                If value AndAlso bar IsNot Nothing Then bar.GroupExpanded(Me)
                Relayout()
            End Set
        End Property

        Private Function OwnerBar() As GroupedNavigationBar
            Return If(Parent Is Nothing, Nothing, TryCast(Parent.Parent, GroupedNavigationBar))
        End Function

        Friend Sub Relayout()
            Invalidate()
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

        Friend Function PreferredHeight(width As Integer) As Integer
            Return TitleHeight + If(m_expanded AndAlso m_content IsNot Nothing, m_content.PreferredHeight(width), 0)
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If m_content IsNot Nothing Then m_content.SetBounds(0, TitleHeight, Width, Math.Max(0, Height - TitleHeight))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As New Rectangle(0, 0, Width, TitleHeight)
            Using b As New SolidBrush(Color.FromArgb(222, 230, 242))
                e.Graphics.FillRectangle(b, r)
            End Using
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, TitleHeight - 1, Width, TitleHeight - 1)
            Using f As New Font(Font, FontStyle.Bold)
                DrawText(e.Graphics, If(m_expanded, "▾ ", "▸ ") & m_title, f, New Rectangle(4, 0, Width - 8, TitleHeight), Enabled, TextFormatFlags.VerticalCenter)
            End Using
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Y >= TitleHeight OrElse e.Button <> MouseButtons.Left Then Return
            Dim bar As GroupedNavigationBar = OwnerBar()
            If Not m_expanded Then
                Expanded = True
            ElseIf bar Is Nothing OrElse bar.CanCollapse(Me) Then
                Expanded = False
            End If
        End Sub
    End Class

    ''' <summary>Its Items as rows of small icon and text (as tiles of large icon over text in ImageAndText mode), in as many columns as fit.</summary>
    Public Class NavigationBarGroupItemsContainer
        Inherits Control

        Private m_mode As GroupedNavigationBarItemDisplayMode = GroupedNavigationBarItemDisplayMode.SmallImageAndText

        Public Sub New()
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Items As ControlCollection
            Get
                Return Controls
            End Get
        End Property

        Public Property ItemDisplayMode As GroupedNavigationBarItemDisplayMode
            Get
                Return m_mode
            End Get
            Set(value As GroupedNavigationBarItemDisplayMode)
                m_mode = value
                PerformLayout()
                If Parent IsNot Nothing Then Parent.PerformLayout()
                If Parent IsNot Nothing AndAlso Parent.Parent IsNot Nothing Then Parent.Parent.PerformLayout()
            End Set
        End Property

        Private Function CellSize(width As Integer) As Size
            If m_mode = GroupedNavigationBarItemDisplayMode.ImageAndText Then Return New Size(80, 64)
            Return New Size(Math.Max(100, width \ Math.Max(1, width \ 140)), 24)
        End Function

        Friend Function PreferredHeight(width As Integer) As Integer
            Dim cell As Size = CellSize(width)
            Dim columns As Integer = Math.Max(1, width \ cell.Width)
            Dim count As Integer = Controls.Cast(Of System.Windows.Forms.Control)().Count(AddressOf Shown)
            Return ((count + columns - 1) \ columns) * cell.Height + 4
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim cell As Size = CellSize(Width)
            Dim columns As Integer = Math.Max(1, Width \ cell.Width)
            Dim i As Integer = 0
            For Each c As System.Windows.Forms.Control In Controls
                If Not Shown(c) Then Continue For
                c.SetBounds(2 + (i Mod columns) * cell.Width, 2 + (i \ columns) * cell.Height, cell.Width - 2, cell.Height - 2)
                i += 1
            Next
            If Parent IsNot Nothing AndAlso Parent.Parent IsNot Nothing AndAlso Height <> PreferredHeight(Width) Then Parent.Parent.PerformLayout()
        End Sub
    End Class
End Namespace
