' Stand-in for the Elegant.Ui control library (commercial, not served by any registry): plain WinForms.
Namespace Global.Elegant.Ui

    Public Class RibbonTabPageCollection
        Inherits ItemList(Of RibbonTabPage)

        Friend Sub New(changed As Action)
            MyBase.New(changed)
        End Sub
    End Class

    ''' <summary>A strip with the application button, the captions of the TabPages and the quick access controls, over the current tab page.</summary>
    Public Class Ribbon
        Inherits Control

        Friend Const StripHeight As Integer = 26
        Friend Const PageHeight As Integer = 96
        Private ReadOnly m_host As New System.Windows.Forms.Panel
        Private ReadOnly m_qat As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .Height = 22, .BackColor = Color.Transparent}
        Private m_current As RibbonTabPage
        Private m_minimized As Boolean
        Private m_backstage As BackstageView

        Public ReadOnly Property TabPages As RibbonTabPageCollection
        Public Property ApplicationButtonText As String = "File"
        Public Property ApplicationButtonStyle As RibbonApplicationButtonStyle
        Public Property AllowRibbonContextMenu As Boolean
        Public Property QuickAccessToolbarCustomizationDialogEnabled As Boolean
        Public Property QuickAccessToolbarCustomizationEnabled As Boolean
        Public Property QuickAccessToolbarDropDownVisible As Boolean
        Public Property UseVisualThemeForBackground As Boolean
        Public Property UseVisualThemeForForeground As Boolean

        Public Event ApplicationButtonClick As EventHandler
        Public Event MinimizedChanged As EventHandler

        Public Sub New()
            TabPages = New RibbonTabPageCollection(AddressOf SyncPages)
            Dock = DockStyle.Top
            BackColor = Color.FromArgb(232, 236, 242)
            Controls.Add(m_host)
            Controls.Add(m_qat)
            AddHandler m_qat.ControlAdded, Sub(s, e) e.Control.Size = New Size(e.Control.GetPreferredSize(Size.Empty).Width, 22)
        End Sub

        Public ReadOnly Property QuickAccessToolbarControls As ControlCollection
            Get
                Return m_qat.Controls
            End Get
        End Property

        Public Shared Sub SetGalleryItemHeightMeasurementMode(gallery As Gallery, mode As GalleryItemHeightMeasurementMode)
        End Sub

        Public Property CurrentTabPage As RibbonTabPage
            Get
                Return m_current
            End Get
            Set(value As RibbonTabPage)
                m_current = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Public Property Minimized As Boolean
            Get
                Return m_minimized
            End Get
            Set(value As Boolean)
                If value = m_minimized Then Return
                m_minimized = value
                Height = 0
                PerformLayout()
                RaiseEvent MinimizedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BackstageView As BackstageView
            Get
                Return m_backstage
            End Get
            Set(value As BackstageView)
                m_backstage = value
                If value IsNot Nothing Then value.Ribbon = Me
            End Set
        End Property

        Public Property BackstageViewVisible As Boolean
            Get
                Return m_backstage IsNot Nothing AndAlso m_backstage.Visible
            End Get
            Set(value As Boolean)
                If m_backstage Is Nothing Then Return
                If value AndAlso m_backstage.Parent Is Nothing AndAlso Parent IsNot Nothing Then Parent.Controls.Add(m_backstage)
                m_backstage.Visible = value
            End Set
        End Property

        Private Sub SyncPages()
            For Each p As RibbonTabPage In TabPages
                If p.Parent IsNot m_host Then m_host.Controls.Add(p)
            Next
            For Each p As RibbonTabPage In m_host.Controls.OfType(Of RibbonTabPage)().Where(Function(x) Not TabPages.Contains(x)).ToList()
                m_host.Controls.Remove(p)
            Next
            If m_current Is Nothing OrElse Not TabPages.Contains(m_current) Then m_current = TabPages.FirstOrDefault()
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            MyBase.SetBoundsCore(x, y, width, StripHeight + If(m_minimized, 0, PageHeight), specified)
        End Sub

        Private Function PageShown(p As RibbonTabPage) As Boolean
            Return p.Visible OrElse Not m_host.Visible
        End Function

        Private Function AppButtonBounds() As Rectangle
            Return New Rectangle(0, 0, Math.Max(50, TextRenderer.MeasureText(ApplicationButtonText, Font).Width + 24), StripHeight)
        End Function

        Private Function TabBounds() As List(Of KeyValuePair(Of RibbonTabPage, Rectangle))
            Dim result As New List(Of KeyValuePair(Of RibbonTabPage, Rectangle))
            Dim x As Integer = AppButtonBounds().Right + 4
            For Each p As RibbonTabPage In TabPages
                If Not PageShown(p) Then Continue For
                Dim w As Integer = TextRenderer.MeasureText(p.Text, Font).Width + 20
                result.Add(New KeyValuePair(Of RibbonTabPage, Rectangle)(p, New Rectangle(x, 3, w, StripHeight - 3)))
                x += w
            Next
            Return result
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If m_current IsNot Nothing AndAlso Not PageShown(m_current) Then m_current = TabPages.FirstOrDefault(AddressOf PageShown)
            m_host.SetBounds(0, StripHeight, Width, PageHeight)
            For Each p As RibbonTabPage In TabPages
                p.SetBounds(0, If(p Is m_current, 0, -PageHeight - 10), Width, PageHeight)
            Next
            m_qat.Location = New Point(Width - m_qat.Width - 4, 2)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim app As Rectangle = AppButtonBounds()
            Using b As New SolidBrush(Color.FromArgb(43, 87, 154))
                g.FillRectangle(b, app)
            End Using
            TextRenderer.DrawText(g, ApplicationButtonText, Font, app, Color.White, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            For Each t As KeyValuePair(Of RibbonTabPage, Rectangle) In TabBounds()
                If t.Key Is m_current AndAlso Not m_minimized Then
                    Using b As New SolidBrush(t.Key.BackColor)
                        g.FillRectangle(b, t.Value.X, t.Value.Y, t.Value.Width, t.Value.Height + 1)
                    End Using
                    g.DrawLines(SystemPens.ControlDark, {New Point(t.Value.X, StripHeight), New Point(t.Value.X, t.Value.Y), New Point(t.Value.Right, t.Value.Y), New Point(t.Value.Right, StripHeight)})
                End If
                TextRenderer.DrawText(g, t.Key.Text, Font, t.Value, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
            g.DrawLine(SystemPens.ControlDark, 0, Height - 1, Width, Height - 1)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left OrElse e.Y >= StripHeight Then Return
            If AppButtonBounds().Contains(e.Location) Then
                RaiseEvent ApplicationButtonClick(Me, EventArgs.Empty)
                BackstageViewVisible = Not BackstageViewVisible
                Return
            End If
            For Each t As KeyValuePair(Of RibbonTabPage, Rectangle) In TabBounds()
                If Not t.Value.Contains(e.Location) Then Continue For
                BackstageViewVisible = False
                If e.Clicks > 1 Then
                    Minimized = Not Minimized
                Else
                    Minimized = False
                End If
                CurrentTabPage = t.Key
            Next
        End Sub
    End Class

    ''' <summary>A tab page of the ribbon (its Parent is the ribbon's page area); lays out its RibbonGroups left to right.</summary>
    Public Class RibbonTabPage
        Inherits Control

        Public Sub New()
            BackColor = Color.FromArgb(250, 251, 253)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If TypeOf Parent?.Parent Is Ribbon Then Parent.Parent.Invalidate()
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not TypeOf Parent?.Parent Is Ribbon Then Return
            Parent.Parent.PerformLayout()
            Parent.Parent.Invalidate()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim x As Integer = 2
            For Each c As System.Windows.Forms.Control In Controls
                If Not Shown(c) Then Continue For
                c.SetBounds(x, 2, c.Width, Height - 4)
                x += c.Width + 2
            Next
        End Sub
    End Class

    ''' <summary>A captioned group of a ribbon tab: large controls take a whole column, small ones stack three to a column; controls sharing a layout group name sit on one row.</summary>
    Public Class RibbonGroup
        Inherits Control

        Private Const CaptionHeight As Integer = 17
        Private ReadOnly m_layoutNames As New Dictionary(Of System.Windows.Forms.Control, String)

        Public Property DialogLauncherButtonVisible As Boolean = True
        Public Property DialogLauncherButtonEnabled As Boolean = True
        Public ReadOnly Property InformativenessExcludedLevels As New List(Of String)

        Public Sub New()
            Size = New Size(60, Ribbon.PageHeight - 4)
        End Sub

        Public Sub SetLayoutGroupName(control As System.Windows.Forms.Control, name As String)
            m_layoutNames(control) = name
            PerformLayout()
        End Sub

        Private Shared Function IsTall(c As System.Windows.Forms.Control) As Boolean
            Return TypeOf c Is Separator OrElse TypeOf c Is Gallery OrElse TypeOf c Is Panel OrElse (TypeOf c Is Button AndAlso DirectCast(c, Button).WantsLarge())
        End Function

        Private Shared Function TallWidth(c As System.Windows.Forms.Control) As Integer
            If TypeOf c Is Separator Then Return 6
            If TypeOf c Is Gallery Then Return DirectCast(c, Gallery).RibbonWidth()
            If TypeOf c Is Panel Then Return c.Width
            Return DirectCast(c, Button).PreferredWidth(True)
        End Function

        Private Shared Function SmallWidth(c As System.Windows.Forms.Control) As Integer
            If TypeOf c Is Button Then Return DirectCast(c, Button).PreferredWidth(False)
            If TypeOf c Is CheckBox Then Return c.GetPreferredSize(Size.Empty).Width
            Return Math.Max(c.Width, 20)
        End Function

        Private Function LayoutName(c As System.Windows.Forms.Control) As String
            Dim name As String = Nothing
            m_layoutNames.TryGetValue(c, name)
            Return name
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim top As Integer = 3
            Dim areaHeight As Integer = Height - CaptionHeight - top
            Dim rowHeight As Integer = areaHeight \ 3
            Dim list As List(Of System.Windows.Forms.Control) = Controls.Cast(Of System.Windows.Forms.Control)().Where(AddressOf Shown).ToList()
            Dim x As Integer = 4
            Dim row As Integer = 0
            Dim colWidth As Integer = 0
            Dim i As Integer = 0
            While i < list.Count
                Dim c As System.Windows.Forms.Control = list(i)
                If IsTall(c) Then
                    If row > 0 Then x += colWidth + 2
                    row = 0
                    colWidth = 0
                    Dim w As Integer = TallWidth(c)
                    c.SetBounds(x, top, w, areaHeight)
                    x += w + 2
                    i += 1
                    Continue While
                End If
                Dim unit As New List(Of System.Windows.Forms.Control) From {c}
                Dim name As String = LayoutName(c)
                While name IsNot Nothing AndAlso i + unit.Count < list.Count AndAlso Not IsTall(list(i + unit.Count)) AndAlso LayoutName(list(i + unit.Count)) = name
                    unit.Add(list(i + unit.Count))
                End While
                Dim ux As Integer = x
                For Each u As System.Windows.Forms.Control In unit
                    Dim w As Integer = SmallWidth(u)
                    u.SetBounds(ux, top + row * rowHeight, w, Math.Min(22, rowHeight))
                    ux += w + 1
                Next
                colWidth = Math.Max(colWidth, ux - x)
                row += 1
                If row = 3 Then
                    x += colWidth + 2
                    row = 0
                    colWidth = 0
                End If
                i += unit.Count
            End While
            If row > 0 Then x += colWidth + 2
            Dim width As Integer = Math.Max(x + 2, TextRenderer.MeasureText(Text, Font).Width + 12)
            If width <> Me.Width Then Me.Width = width
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            DrawText(e.Graphics, Text, Font, New Rectangle(0, Height - CaptionHeight, Width, CaptionHeight), Enabled, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            e.Graphics.DrawLine(SystemPens.ControlDark, Width - 1, 4, Width - 1, Height - 4)
        End Sub
    End Class
End Namespace
