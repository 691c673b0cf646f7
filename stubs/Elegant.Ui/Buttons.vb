' Stand-in for the Elegant.Ui control library (commercial, not served by any registry): plain WinForms.
Namespace Global.Elegant.Ui

    ''' <summary>A flat button that draws its image and text: large (image over text) when at least 56 pixels high, else small (image left of text).</summary>
    Public Class Button
        Inherits Control

        Private m_largeImage As Image
        Private m_smallImage As Image
        Protected m_hot As Boolean
        Protected m_down As Boolean
        Protected m_pressed As Boolean
        Protected m_lastX As Integer

        Public Property TextAlign As ContentAlignment = ContentAlignment.MiddleLeft

        Public Sub New()
            Size = New Size(80, 22)
        End Sub

        Public Property Command As Command
            Get
                Return Global.Elegant.Ui.Command.Named(CommandName)
            End Get
            Set(value As Command)
                CommandName = If(value Is Nothing, Nothing, value.Name)
            End Set
        End Property

        Public Property DefaultLargeImage As Image
            Get
                Return If(m_largeImage, LargeImages.First)
            End Get
            Set(value As Image)
                m_largeImage = value
                Invalidate()
            End Set
        End Property

        Public Property DefaultSmallImage As Image
            Get
                Return If(m_smallImage, SmallImages.First)
            End Get
            Set(value As Image)
                m_smallImage = value
                Invalidate()
            End Set
        End Property

        Friend Overridable ReadOnly Property HasArrow As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Whether a ribbon group shows it large: it has a large image and no small level is asked for.</summary>
        Friend Function WantsLarge() As Boolean
            Dim level As String = String.Concat(InformativenessFixedLevel, InformativenessMaximumLevel)
            Return DefaultLargeImage IsNot Nothing AndAlso Not level.Contains("Small")
        End Function

        Friend Function PreferredWidth(large As Boolean) As Integer
            Dim textWidth As Integer = TextRenderer.MeasureText(Text, Font).Width
            If large Then Return Math.Max(40, Math.Min(textWidth + 8, 90))
            Return textWidth + If(DefaultSmallImage Is Nothing AndAlso DefaultLargeImage Is Nothing, 8, 26) + If(HasArrow, 12, 0)
        End Function

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Return New Size(PreferredWidth(False), 22)
        End Function

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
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

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            m_down = e.Button = MouseButtons.Left
            m_lastX = e.X
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            m_down = False
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            DrawFace(g, ClientRectangle, m_hot AndAlso Enabled, m_down OrElse m_pressed)
            Dim arrow As Integer = If(HasArrow, 12, 0)
            If Height >= 56 Then
                Dim img As Image = If(DefaultLargeImage, DefaultSmallImage)
                If img IsNot Nothing Then g.DrawImage(img, (Width - 32) \ 2, 4, 32, 32)
                DrawText(g, Text, Font, New Rectangle(2, 38, Width - 4, Height - 40 - arrow \ 2), Enabled, TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak)
                If arrow > 0 Then DrawText(g, "▾", Font, New Rectangle(0, Height - 14, Width, 14), Enabled, TextFormatFlags.HorizontalCenter)
            Else
                Dim img As Image = If(DefaultSmallImage, DefaultLargeImage)
                Dim x As Integer = 4
                If img IsNot Nothing Then
                    g.DrawImage(img, 3, (Height - 16) \ 2, 16, 16)
                    x = 22 + ImageToTextSpace
                End If
                Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter
                If TextAlign = ContentAlignment.MiddleRight OrElse TextAlign = ContentAlignment.TopRight Then flags = flags Or TextFormatFlags.Right
                If TextAlign = ContentAlignment.MiddleCenter OrElse TextAlign = ContentAlignment.TopCenter Then flags = flags Or TextFormatFlags.HorizontalCenter
                DrawText(g, Text, Font, New Rectangle(x, 0, Width - x - arrow, Height), Enabled, flags)
                If arrow > 0 Then DrawText(g, "▾", Font, New Rectangle(Width - arrow - 2, 0, arrow, Height), Enabled, TextFormatFlags.VerticalCenter)
            End If
        End Sub
    End Class

    ''' <summary>A button that stays pressed or released; each click flips Pressed.</summary>
    Public Class ToggleButton
        Inherits Button

        Public Event PressedChanged As EventHandler
        Public Property RadioGroupName As String

        Public Property Pressed As Boolean
            Get
                Return m_pressed
            End Get
            Set(value As Boolean)
                If value = m_pressed Then Return
                m_pressed = value
                If value AndAlso Not String.IsNullOrEmpty(RadioGroupName) AndAlso Parent IsNot Nothing Then
                    For Each t As ToggleButton In Parent.Controls.OfType(Of ToggleButton)().Where(Function(x) x IsNot Me AndAlso x.RadioGroupName = RadioGroupName)
                        t.Pressed = False
                    Next
                End If
                Invalidate()
                RaiseEvent PressedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            If String.IsNullOrEmpty(RadioGroupName) Then
                Pressed = Not Pressed
            Else
                Pressed = True
            End If
            MyBase.OnClick(e)
        End Sub
    End Class

    ''' <summary>A button that opens its Popup when clicked.</summary>
    Public Class DropDown
        Inherits Button

        Public Property Popup As PopupMenu

        Friend Overrides ReadOnly Property HasArrow As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If Popup IsNot Nothing Then Popup.ShowBelow(Me)
        End Sub
    End Class

    ''' <summary>A button with an arrow part: the arrow opens the Popup, the rest raises ButtonClick (or Click when ButtonClick has no handler).</summary>
    Public Class SplitButton
        Inherits Button

        Public Property Popup As PopupMenu
        Public Property DescriptionText As Object
        Public Event ButtonClick As EventHandler
        Public Event MouseOverChanged As EventHandler

        Friend Overrides ReadOnly Property HasArrow As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            RaiseEvent MouseOverChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            RaiseEvent MouseOverChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            Dim onArrow As Boolean = If(Height >= 56, PointToClient(MousePosition).Y >= Height - 16, m_lastX >= Width - 16)
            If onArrow Then
                If Popup IsNot Nothing Then Popup.ShowBelow(Me)
            ElseIf ButtonClickEvent IsNot Nothing Then
                RaiseEvent ButtonClick(Me, e)
            Else
                MyBase.OnClick(e)
            End If
        End Sub
    End Class

    Public Class NavigationBarItem
        Inherits Button

        Public Property Pressed As Boolean
            Get
                Return m_pressed
            End Get
            Set(value As Boolean)
                m_pressed = value
                Invalidate()
            End Set
        End Property
    End Class

    Public Class BackstageViewButton
        Inherits Button
    End Class

    Public Class CheckBox
        Inherits Control

        Private m_checked As Boolean

        Public Event CheckedChanged As EventHandler
        Public ReadOnly Property ScreenTip As New ScreenTip

        Public Sub New()
            Size = New Size(100, 22)
        End Sub

        Public Property Checked As Boolean
            Get
                Return m_checked
            End Get
            Set(value As Boolean)
                If value = m_checked Then Return
                m_checked = value
                Invalidate()
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Return New Size(TextRenderer.MeasureText(Text, Font).Width + 24 + ImageToTextSpace, 22)
        End Function

        Protected Overrides Sub OnClick(e As EventArgs)
            Checked = Not Checked
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ControlPaint.DrawCheckBox(e.Graphics, New Rectangle(3, (Height - 13) \ 2, 13, 13), If(m_checked, ButtonState.Checked, ButtonState.Normal) Or If(Enabled, ButtonState.Normal, ButtonState.Inactive))
            DrawText(e.Graphics, Text, Font, New Rectangle(20 + ImageToTextSpace, 0, Width - 20, Height), Enabled, TextFormatFlags.VerticalCenter)
        End Sub
    End Class

    ''' <summary>A thin line: vertical when taller than wide.</summary>
    Public Class Separator
        Inherits Control

        Public Sub New()
            Size = New Size(6, 22)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Height > Width Then
                e.Graphics.DrawLine(SystemPens.ControlDark, Width \ 2, 2, Width \ 2, Height - 3)
            Else
                e.Graphics.DrawLine(SystemPens.ControlDark, 4, Height \ 2, Width - 5, Height \ 2)
            End If
        End Sub
    End Class

    Public Class BackstageViewSeparator
        Inherits Separator
    End Class
End Namespace
