''' <summary>
''' Holds red, green and blue byte values with a display name, which ToString returns so lists show
''' the name.
''' </summary>
Public Class TextColor
    Public r, g, b As Byte
    Public colorName As String

    Public Sub New(ByVal pr As Byte, ByVal pg As Byte, ByVal pb As Byte, ByVal pname As String)
        r = pr
        g = pg
        b = pb
        colorName = pname
    End Sub
    Public Overrides Function ToString() As String
        Return colorName
    End Function
End Class
