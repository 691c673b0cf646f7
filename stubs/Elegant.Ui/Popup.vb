' Stand-in for the Elegant.Ui control library (commercial, not served by any registry): plain WinForms.
Imports System.ComponentModel

Namespace Global.Elegant.Ui

    ''' <summary>A drop-down window listing its Items one under the other (below an optional content such as a gallery); a click on an item closes it.</summary>
    Public Class Popup
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_items As New System.Windows.Forms.Panel
        Private m_dropDown As ToolStripDropDown

        Public Property Size As Size
        Public Property PlacementMode As PopupPlacementMode
        Public Property KeepPopupsWithOffsetPlacementWithinPlacementArea As Boolean

        Public Sub New()
            AddHandler m_items.ControlAdded, Sub(s, e) AddHandler e.Control.Click, AddressOf ItemClicked
            AddHandler m_items.ControlRemoved, Sub(s, e) RemoveHandler e.Control.Click, AddressOf ItemClicked
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public ReadOnly Property Items As System.Windows.Forms.Control.ControlCollection
            Get
                Return m_items.Controls
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub Hide(animate As Boolean)
            If m_dropDown IsNot Nothing Then m_dropDown.Close()
        End Sub

        Private Sub ItemClicked(sender As Object, e As EventArgs)
            Hide(False)
        End Sub

        Friend Sub ShowBelow(anchor As System.Windows.Forms.Control)
            Show(anchor, Nothing)
        End Sub

        Friend Sub Show(anchor As System.Windows.Forms.Control, content As System.Windows.Forms.Control)
            Hide(False)
            Dim body As New System.Windows.Forms.Panel With {.BackColor = SystemColors.Window}
            Dim w As Integer = If(content Is Nothing, 120, content.Width)
            For Each c As System.Windows.Forms.Control In m_items.Controls
                w = Math.Max(w, c.GetPreferredSize(System.Drawing.Size.Empty).Width)
            Next
            Dim y As Integer = 0
            If content IsNot Nothing Then
                content.Location = Point.Empty
                body.Controls.Add(content)
                y = content.Height
            End If
            Dim itemsHeight As Integer = 0
            For Each c As System.Windows.Forms.Control In m_items.Controls
                c.SetBounds(0, itemsHeight, w, 22)
                itemsHeight += 22
            Next
            m_items.SetBounds(0, y, w, itemsHeight)
            body.Controls.Add(m_items)
            body.Size = New Size(w, y + itemsHeight)
            m_dropDown = New ToolStripDropDown With {.Padding = Padding.Empty}
            m_dropDown.Items.Add(New ToolStripControlHost(body) With {.AutoSize = False, .Size = body.Size, .Margin = Padding.Empty, .Padding = Padding.Empty})
            Dim dropDown As ToolStripDropDown = m_dropDown
            AddHandler dropDown.Closed, Sub()
                                            body.Controls.Clear()
                                            If m_dropDown Is dropDown Then m_dropDown = Nothing
                                        End Sub
            dropDown.Show(anchor, New Point(0, anchor.Height))
        End Sub
    End Class

    Public Class PopupMenu
        Inherits Popup

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class
End Namespace
