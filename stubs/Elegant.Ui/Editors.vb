' Stand-in for the Elegant.Ui control library (commercial, not served by any registry): plain WinForms.
Imports System.ComponentModel

Namespace Global.Elegant.Ui

    Public Class Label
        Inherits System.Windows.Forms.Label

        Public Property TextAlignment As ContentAlignment
            Get
                Return TextAlign
            End Get
            Set(value As ContentAlignment)
                TextAlign = value
            End Set
        End Property
    End Class

    Public Class Panel
        Inherits System.Windows.Forms.Panel
    End Class

    Public Class TextBox
        Inherits System.Windows.Forms.TextBox

        Public Property Id As Object

        Public Property TextEditorWidth As Integer
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property
    End Class

    Public Class MaskedTextBox
        Inherits System.Windows.Forms.MaskedTextBox
    End Class

    ''' <summary>A WinForms combo box whose owner-drawn items are drawn through the DrawItem event with DrawComboBoxItemEventArgs.</summary>
    Public Class ComboBox
        Inherits System.Windows.Forms.ComboBox

        Public Property Id As Object
        Public Shadows Event DrawItem(sender As Object, e As DrawComboBoxItemEventArgs)
        Public Event StateChanged(sender As Object, e As ControlStateChangedEventArgs)

        Public Property Editable As Boolean
            Get
                Return DropDownStyle <> ComboBoxStyle.DropDownList
            End Get
            Set(value As Boolean)
                DropDownStyle = If(value, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            End Set
        End Property

        Public Property TextEditorWidth As Integer
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            MyBase.OnDrawItem(e)
            If e.Index >= 0 AndAlso e.Index < Items.Count Then RaiseEvent DrawItem(Me, New DrawComboBoxItemEventArgs(e))
        End Sub

        Protected Overrides Sub OnDropDown(e As EventArgs)
            MyBase.OnDropDown(e)
            RaiseEvent StateChanged(Me, New ControlStateChangedEventArgs())
        End Sub

        Protected Overrides Sub OnDropDownClosed(e As EventArgs)
            MyBase.OnDropDownClosed(e)
            RaiseEvent StateChanged(Me, New ControlStateChangedEventArgs())
        End Sub
    End Class

    Public Class DrawComboBoxItemEventArgs
        Inherits EventArgs

        Private ReadOnly m_e As DrawItemEventArgs

        Friend Sub New(e As DrawItemEventArgs)
            m_e = e
        End Sub

        Public ReadOnly Property Graphics As Graphics
            Get
                Return m_e.Graphics
            End Get
        End Property

        Public ReadOnly Property Bounds As Rectangle
            Get
                Return m_e.Bounds
            End Get
        End Property

        Public ReadOnly Property ItemIndex As Integer
            Get
                Return m_e.Index
            End Get
        End Property

        Public ReadOnly Property IsSelected As Boolean
            Get
                Return (m_e.State And DrawItemState.Selected) = DrawItemState.Selected
            End Get
        End Property

        Public Sub PaintNormalBackground()
            m_e.Graphics.FillRectangle(SystemBrushes.Window, m_e.Bounds)
        End Sub

        Public Sub PaintSelectedBackground()
            m_e.Graphics.FillRectangle(Brushes.LightSteelBlue, m_e.Bounds)
        End Sub
    End Class

    ''' <summary>A number editor TextEditorWidth pixels wide, with the control's Text as a caption on its left.</summary>
    Public Class NumericUpDown
        Inherits Control

        Private ReadOnly m_editor As New System.Windows.Forms.NumericUpDown With {.Dock = DockStyle.Right, .Width = 50, .Minimum = -100000}

        Public Property BannerTextStyle As FontStyle
        Public Event ValueChanged As EventHandler

        Public Sub New()
            Size = New Size(100, 22)
            Controls.Add(m_editor)
            AddHandler m_editor.ValueChanged, Sub() RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Property Value As Decimal
            Get
                Return m_editor.Value
            End Get
            Set(value As Decimal)
                m_editor.Value = Math.Min(Math.Max(value, m_editor.Minimum), m_editor.Maximum)
            End Set
        End Property

        Public Property Maximum As Decimal
            Get
                Return m_editor.Maximum
            End Get
            Set(value As Decimal)
                m_editor.Maximum = value
            End Set
        End Property

        Public Property TextEditorWidth As Integer
            Get
                Return m_editor.Width
            End Get
            Set(value As Integer)
                m_editor.Width = Math.Max(value, 40)
                Width = m_editor.Width + TextRenderer.MeasureText(Text, Font).Width + 4
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Width = m_editor.Width + TextRenderer.MeasureText(Text, Font).Width + 4
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            DrawText(e.Graphics, Text, Font, New Rectangle(0, 0, Width - m_editor.Width, Height), Enabled, TextFormatFlags.VerticalCenter)
        End Sub
    End Class

    Public Class TabPage
        Inherits System.Windows.Forms.TabPage

        Public Property KeyTip As Object
        Public Property ActiveControl As System.Windows.Forms.Control
    End Class

    Public Class TabPageChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class TabControl
        Inherits System.Windows.Forms.TabControl
        Implements ISupportInitialize

        Public Property TabImageDisplayMode As TabImageDisplayMode
        Public Property TabMeasureMode As TabMeasureMode
        Public Event SelectedTabPageChanged(sender As Object, e As TabPageChangedEventArgs)

        Public Property SelectedTabPage As TabPage
            Get
                Return TryCast(SelectedTab, TabPage)
            End Get
            Set(value As TabPage)
                If value IsNot Nothing Then SelectedTab = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedTabPageChanged(Me, New TabPageChangedEventArgs())
        End Sub
    End Class
End Namespace
