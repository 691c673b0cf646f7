' Stand-in for the maker's utility library LMUtilRes11 (not to be had): a bitmap wrapper, a mask entry and two plain controls.
Imports System.Drawing.Imaging

Namespace Global.LMUtilRes11

    Public Class CBmp
        Private m_bmp As Bitmap

        Public Sub New()
        End Sub

        Public Sub New(filename As String)
            Try
                Using ms As New IO.MemoryStream(IO.File.ReadAllBytes(filename)), img As Image = Image.FromStream(ms)
                    m_bmp = New Bitmap(img)
                End Using
            Catch
                m_bmp = Nothing
            End Try
        End Sub

        Public Sub New(width As Integer, height As Integer, format As PixelFormat)
            m_bmp = New Bitmap(width, height, format)
        End Sub

        Public Function Active() As Boolean
            Return m_bmp IsNot Nothing
        End Function

        Public ReadOnly Property Width As Integer
            Get
                Return If(m_bmp Is Nothing, 0, m_bmp.Width)
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return If(m_bmp Is Nothing, 0, m_bmp.Height)
            End Get
        End Property

        Public ReadOnly Property GetGraphics As Graphics
            Get
                Return Graphics.FromImage(m_bmp)
            End Get
        End Property

        Public Sub Clear()
            If m_bmp IsNot Nothing Then m_bmp.Dispose()
            m_bmp = Nothing
        End Sub

        Public Sub FromHBitmap(hbitmap As IntPtr)
            Clear()
            Try
                m_bmp = Image.FromHbitmap(hbitmap)
            Catch
                m_bmp = Nothing
            End Try
        End Sub

        Public Sub Draw(g As Graphics, x As Integer, y As Integer, w As Integer, h As Integer)
            If m_bmp IsNot Nothing Then g.DrawImage(m_bmp, x, y, w, h)
        End Sub

        Public Sub DrawBestFit(g As Graphics, x As Integer, y As Integer, w As Integer, h As Integer)
            Dim r As Rectangle
            GetBmpBestFitRect(w, h, r)
            Draw(g, x + r.X, y + r.Y, r.Width, r.Height)
        End Sub

        Public Sub GetBmpBestFitRect(maxWidth As Integer, maxHeight As Integer, ByRef rect As Rectangle)
            If m_bmp Is Nothing OrElse m_bmp.Width = 0 OrElse m_bmp.Height = 0 Then
                rect = Rectangle.Empty
                Return
            End If
            Dim scale As Double = Math.Min(maxWidth / m_bmp.Width, maxHeight / m_bmp.Height)
            Dim w As Integer = CInt(m_bmp.Width * scale), h As Integer = CInt(m_bmp.Height * scale)
            rect = New Rectangle((maxWidth - w) \ 2, (maxHeight - h) \ 2, w, h)
        End Sub

        Public Function GetCopyBitmap() As Bitmap
            If m_bmp Is Nothing Then Return Nothing
            Return New Bitmap(m_bmp)
        End Function

        Public Sub SetTransparentColorEnable(c As Color)
            If m_bmp IsNot Nothing Then m_bmp.MakeTransparent(c)
        End Sub
    End Class

    Public Class CMask
        Public filename As String
        Public maskcolor As New CMaskColor
    End Class

    Public Class CMaskColor
        Public name As String
    End Class

    Public Class LMShadowLine
        Inherits Control

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Width, 0)
            e.Graphics.DrawLine(SystemPens.ControlLightLight, 0, 1, Width, 1)
        End Sub
    End Class

    Public Class LMPathBox
        Inherits TextBox

        Public Sub New()
            [ReadOnly] = True
        End Sub
    End Class

End Namespace
