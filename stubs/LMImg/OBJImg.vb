' Stand-in for the maker's image object library LMImg (not to be had): the manager of an image object of the page model; masks tint a source image into a generated file.
Imports LMUtilRes11

Namespace Global.LMImg

    Public Class OBJImg
        Inherits KernelManageObject.CLMManageObject

        Public m_srcfilename As String
        Public m_masks As CMask()

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, obj As LMHypKernelWrp11.CLMObject)
            MyBase.New(kernel, obj)
        End Sub

        Public Property Filename As String
            Get
                Return m_filename
            End Get
            Set(value As String)
                m_filename = value
            End Set
        End Property

        Public Overrides Sub GetDefaultWH(ByRef w As Long, ByRef h As Long)
            Dim bmp As New CBmp(Filename)
            If bmp.Active() Then
                w = bmp.Width
                h = bmp.Height
                bmp.Clear()
            Else
                MyBase.GetDefaultWH(w, h)
            End If
        End Sub

        Public Sub ReGenerate()
            If String.IsNullOrEmpty(m_srcfilename) OrElse m_masks Is Nothing OrElse m_masks.Length = 0 Then Return
            Dim src As New CBmp(m_srcfilename)
            If Not src.Active() Then Return
            Dim result As Bitmap = src.GetCopyBitmap()
            src.Clear()
            For Each mask As CMask In m_masks
                Dim m As New CBmp(mask.filename)
                If Not m.Active() Then Continue For
                Dim alphaMap As Bitmap = m.GetCopyBitmap()
                m.Clear()
                Dim c As Color = MaskColor(mask.maskcolor.name)
                For y As Integer = 0 To Math.Min(result.Height, alphaMap.Height) - 1
                    For x As Integer = 0 To Math.Min(result.Width, alphaMap.Width) - 1
                        Dim a As Double = alphaMap.GetPixel(x, y).GetBrightness()
                        Dim p As Color = result.GetPixel(x, y)
                        result.SetPixel(x, y, Color.FromArgb(p.A, CInt(p.R + (CInt(c.R) - p.R) * a), CInt(p.G + (CInt(c.G) - p.G) * a), CInt(p.B + (CInt(c.B) - p.B) * a)))
                    Next
                Next
                alphaMap.Dispose()
            Next
            Dim generated As String = IO.Path.Combine(IO.Path.GetDirectoryName(m_srcfilename), IO.Path.GetFileNameWithoutExtension(m_srcfilename) & "_gen.png")
            result.Save(generated, Imaging.ImageFormat.Png)
            result.Dispose()
            Filename = generated
        End Sub

        Private Function MaskColor(name As String) As Color
            For i As Integer = 0 To m_kernel.GetNMaskColor() - 1
                Dim r, g, b As Byte, t As Integer, colorName As String = Nothing
                m_kernel.GetMaskColorAt(i, r, g, b, t, colorName)
                If String.Equals(name, colorName, StringComparison.OrdinalIgnoreCase) OrElse name = CStr(i) Then Return Color.FromArgb(r, g, b)
            Next
            Return If(name.StartsWith("#"), ColorTranslator.FromHtml(name), Color.FromName(name))
        End Function
    End Class

End Namespace
