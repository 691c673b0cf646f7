' Stand-in for the Elegant.Ui control library (commercial, not served by any registry): plain WinForms.
Imports System.ComponentModel

Namespace Global.Elegant.Ui

    Public Class GalleryItem
        Inherits Component

        Public Property Data As Object
        Public ReadOnly Property Image As Image
        Public ReadOnly Property TooltipText As String
        Friend ReadOnly Category As String

        Public Sub New(image As Image, text As String, Optional category As String = Nothing)
            Me.Image = image
            TooltipText = text
            Me.Category = category
        End Sub
    End Class

    Public Class GalleryItemCategory
        Friend ReadOnly Text As String
        Friend ReadOnly Name As String

        Public Sub New(text As String, name As String, Optional visible As Boolean = True, Optional expanded As Boolean = True)
            Me.Text = text
            Me.Name = name
        End Sub
    End Class

    Public Class GalleryDrawItemEventArgs
        Inherits EventArgs

        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Item As GalleryItem

        Friend Sub New(g As Graphics, bounds As Rectangle, item As GalleryItem)
            Graphics = g
            Me.Bounds = bounds
            Me.Item = item
        End Sub

        Public ReadOnly Property RelativeBounds As Rectangle
            Get
                Return Bounds
            End Get
        End Property
    End Class

    Public Class GalleryItemClickEventArgs
        Inherits EventArgs

        Public ReadOnly Property Item As GalleryItem

        Friend Sub New(item As GalleryItem)
            Me.Item = item
        End Sub
    End Class

    Public Class GallerySelectedItemChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>Items laid out in rows of ItemWidth x ItemHeight under their category titles, each drawn through DrawItem (or as image and text).
    ''' In a ribbon it shows MaximumItemsInRowCount items per row with a button opening the Popup with all items; with a "DropDown" level it is only that button.</summary>
    Public Class Gallery
        Inherits Control

        Private ReadOnly m_grid As GalleryGrid
        Private ReadOnly m_more As New System.Windows.Forms.Button With {.Dock = DockStyle.Right, .Width = 16, .Text = "▾", .FlatStyle = FlatStyle.Flat}
        Private m_popupGrid As GalleryGrid
        Private m_selected As GalleryItem
        Private m_hot As Boolean

        Public Property ItemDrawMode As GalleryItemDrawMode
        Public Property ItemWidth As Integer = 64
        Public Property ItemHeight As Integer = 64
        Public Property MaximumItemsInRowCount As Integer = 3
        Public Property MinimumItemsInRowCount As Integer
        Public Property PopupMaximumItemsInRowCount As Integer = 5
        Public Property PopupMinimumItemsInRowCount As Integer
        Public ReadOnly Property Popup As New Popup
        Public ReadOnly Property Items As ItemList(Of GalleryItem)
        Public ReadOnly Property ItemCategories As ItemList(Of GalleryItemCategory)

        Public Event DrawItem(sender As Object, e As GalleryDrawItemEventArgs)
        Public Event ItemClick(sender As Object, e As GalleryItemClickEventArgs)
        Public Event SelectedItemChanged(sender As Object, e As GallerySelectedItemChangedEventArgs)

        Public Sub New()
            Items = New ItemList(Of GalleryItem)(AddressOf InvalidateItems)
            ItemCategories = New ItemList(Of GalleryItemCategory)(AddressOf InvalidateItems)
            m_grid = New GalleryGrid(Me, False) With {.Dock = DockStyle.Fill}
            Controls.Add(m_grid)
            Controls.Add(m_more)
            AddHandler m_more.Click, Sub() ShowPopup()
            Size = New Size(200, 70)
        End Sub

        Private ReadOnly Property IsDropDown As Boolean
            Get
                Return String.Concat(InformativenessFixedLevel).Contains("DropDown")
            End Get
        End Property

        Friend Function RibbonWidth() As Integer
            If IsDropDown Then Return Math.Max(44, Math.Min(TextRenderer.MeasureText(Text, Font).Width + 8, 90))
            Return Math.Max(1, MaximumItemsInRowCount) * ItemWidth + m_more.Width + SystemInformation.VerticalScrollBarWidth + 2
        End Function

        Public Property SelectedItem As GalleryItem
            Get
                Return m_selected
            End Get
            Set(value As GalleryItem)
                If value Is m_selected Then Return
                m_selected = value
                InvalidateItems()
                RaiseEvent SelectedItemChanged(Me, New GallerySelectedItemChangedEventArgs())
            End Set
        End Property

        Public Sub InvalidateItems()
            m_grid.UpdateExtent()
            If m_popupGrid IsNot Nothing Then m_popupGrid.UpdateExtent()
        End Sub

        Public Sub EnsureItemVisible(item As GalleryItem)
            m_grid.ScrollTo(item)
        End Sub

        Friend Sub ItemClicked(item As GalleryItem)
            SelectedItem = item
            RaiseEvent ItemClick(Me, New GalleryItemClickEventArgs(item))
            Popup.Hide(False)
        End Sub

        Friend Sub PaintItem(g As Graphics, item As GalleryItem, r As Rectangle, hot As Boolean)
            If item Is m_selected OrElse hot Then DrawFace(g, r, True, item Is m_selected)
            g.SetClip(r)
            If DrawItemEvent IsNot Nothing Then
                RaiseEvent DrawItem(Me, New GalleryDrawItemEventArgs(g, r, item))
            Else
                Dim textTop As Integer = r.Y + 2
                If item.Image IsNot Nothing Then
                    Dim w As Integer = Math.Min(item.Image.Width, r.Width - 4)
                    Dim h As Integer = Math.Min(item.Image.Height, r.Height - 18)
                    g.DrawImage(item.Image, r.X + (r.Width - w) \ 2, r.Y + 2, w, h)
                    textTop += h + 1
                End If
                DrawText(g, item.TooltipText, Font, New Rectangle(r.X + 2, textTop, r.Width - 4, r.Bottom - textTop), Enabled, TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak)
            End If
            g.ResetClip()
        End Sub

        Private Sub ShowPopup()
            Dim columns As Integer = Math.Max(1, PopupMaximumItemsInRowCount)
            m_popupGrid = New GalleryGrid(Me, True)
            Dim screenHeight As Integer = Screen.FromControl(Me).WorkingArea.Height
            m_popupGrid.Size = New Size(columns * ItemWidth + SystemInformation.VerticalScrollBarWidth + 2, Math.Min(m_popupGrid.ContentHeight(columns * ItemWidth) + 2, screenHeight * 2 \ 3))
            m_popupGrid.UpdateExtent()
            Popup.Show(Me, m_popupGrid)
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            m_grid.Visible = Not IsDropDown
            m_more.Visible = Not IsDropDown
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If IsDropDown Then ShowPopup()
        End Sub

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            m_hot = True
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            m_hot = False
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not IsDropDown Then Return
            DrawFace(e.Graphics, ClientRectangle, m_hot AndAlso Enabled, False)
            Dim img As Image = If(LargeImages.First, SmallImages.First)
            If img IsNot Nothing Then e.Graphics.DrawImage(img, (Width - 32) \ 2, 4, 32, 32)
            DrawText(e.Graphics, Text & " ▾", Font, New Rectangle(2, 38, Width - 4, Height - 40), Enabled, TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak)
        End Sub
    End Class

    ''' <summary>The scrolling grid of a gallery's items, in the ribbon or in its popup.</summary>
    Friend Class GalleryGrid
        Inherits System.Windows.Forms.Panel

        Private ReadOnly m_owner As Gallery
        Private ReadOnly m_popup As Boolean
        Private m_hot As GalleryItem

        Friend Sub New(owner As Gallery, popup As Boolean)
            m_owner = owner
            m_popup = popup
            AutoScroll = True
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        ''' <summary>Category titles (as strings) and items with their places, for the given width.</summary>
        Private Function Cells(width As Integer) As List(Of KeyValuePair(Of Object, Rectangle))
            Dim result As New List(Of KeyValuePair(Of Object, Rectangle))
            Dim iw As Integer = Math.Max(1, m_owner.ItemWidth)
            Dim ih As Integer = Math.Max(1, m_owner.ItemHeight)
            Dim columns As Integer = Math.Max(1, width \ iw)
            Dim groups As New List(Of KeyValuePair(Of String, List(Of GalleryItem)))
            Dim rest As List(Of GalleryItem) = m_owner.Items.ToList()
            For Each c As GalleryItemCategory In m_owner.ItemCategories
                Dim cat As GalleryItemCategory = c
                Dim inCat As List(Of GalleryItem) = rest.Where(Function(i) i.Category IsNot Nothing AndAlso (i.Category = cat.Text OrElse i.Category = cat.Name)).ToList()
                rest = rest.Except(inCat).ToList()
                groups.Add(New KeyValuePair(Of String, List(Of GalleryItem))(c.Text, inCat))
            Next
            groups.Add(New KeyValuePair(Of String, List(Of GalleryItem))(Nothing, rest))
            Dim y As Integer = 0
            For Each g As KeyValuePair(Of String, List(Of GalleryItem)) In groups
                If g.Value.Count = 0 Then Continue For
                If g.Key IsNot Nothing AndAlso m_popup Then
                    result.Add(New KeyValuePair(Of Object, Rectangle)(g.Key, New Rectangle(0, y, width, 20)))
                    y += 20
                End If
                For i As Integer = 0 To g.Value.Count - 1
                    result.Add(New KeyValuePair(Of Object, Rectangle)(g.Value(i), New Rectangle((i Mod columns) * iw, y + (i \ columns) * ih, iw, ih)))
                Next
                y += ((g.Value.Count + columns - 1) \ columns) * ih
            Next
            Return result
        End Function

        Friend Function ContentHeight(width As Integer) As Integer
            Return Cells(width).Select(Function(c) c.Value.Bottom).DefaultIfEmpty(0).Max()
        End Function

        Private Function ContentWidth() As Integer
            Return ClientSize.Width - If(VerticalScroll.Visible, 0, SystemInformation.VerticalScrollBarWidth)
        End Function

        Friend Sub UpdateExtent()
            AutoScrollMinSize = New Size(0, ContentHeight(ContentWidth()))
            Invalidate()
        End Sub

        Friend Sub ScrollTo(item As GalleryItem)
            For Each c As KeyValuePair(Of Object, Rectangle) In Cells(ContentWidth())
                If c.Key Is item Then AutoScrollPosition = New Point(0, c.Value.Y)
            Next
        End Sub

        Private Function HitTest(p As Point) As GalleryItem
            Dim at As New Point(p.X - AutoScrollPosition.X, p.Y - AutoScrollPosition.Y)
            Return Cells(ContentWidth()).Where(Function(c) TypeOf c.Key Is GalleryItem AndAlso c.Value.Contains(at)).Select(Function(c) DirectCast(c.Key, GalleryItem)).FirstOrDefault()
        End Function

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            UpdateExtent()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each c As KeyValuePair(Of Object, Rectangle) In Cells(ContentWidth())
                Dim r As Rectangle = c.Value
                r.Offset(AutoScrollPosition)
                If Not r.IntersectsWith(e.ClipRectangle) Then Continue For
                If TypeOf c.Key Is String Then
                    e.Graphics.FillRectangle(SystemBrushes.Control, r)
                    TextRenderer.DrawText(e.Graphics, CStr(c.Key), New Font(Font, FontStyle.Bold), r, SystemColors.ControlText, TextFormatFlags.VerticalCenter)
                Else
                    m_owner.PaintItem(e.Graphics, DirectCast(c.Key, GalleryItem), r, c.Key Is m_hot)
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hot As GalleryItem = HitTest(e.Location)
            If hot IsNot m_hot Then
                m_hot = hot
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            m_hot = Nothing
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim item As GalleryItem = HitTest(e.Location)
            If item IsNot Nothing AndAlso e.Button = MouseButtons.Left Then m_owner.ItemClicked(item)
        End Sub
    End Class
End Namespace
