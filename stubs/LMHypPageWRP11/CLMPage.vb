' Stand-in for the maker's page wrapper LMHypPageWRP11 (not to be had): the page of the page model, holding its objects back to front.
Namespace Global.LMHypPageWRP11

    Public Interface ILMPage
        Sub GetWebExtension(ByRef extension As String)
        Sub SetWebExtension(extension As String)
    End Interface

    Public Class CLMPage
        Inherits LMHypKernelWrp11.CLMObject
        Implements ILMPage

        Friend Objects As New List(Of LMHypKernelWrp11.CLMObject)
        Friend Masks As New List(Of String)

        Public Property Filename As String = ""
        Public Property CaptionTitle As String = ""
        Public Property BackgroundFile As String = ""
        Public Property GoogleAnalytics As String = ""
        Public Property Metatags As String = ""
        Public Property UseProjectMeta As Boolean = True
        Friend Property WebExtension As String = ".html"
        Friend Property MaskSource As String = ""
        Friend Property TagHn As String = vbTab & vbTab & vbTab & vbTab & vbTab

        Friend Sub New()
        End Sub

        Friend Sub New(kernel As LMHypKernelWrp11.CLMKernel, fileName As String)
            MyBase.New(kernel, "LMPAGE", "Page")
            Me.Filename = fileName
            CaptionTitle = IO.Path.GetFileNameWithoutExtension(fileName)
            w = 1000
            h = 800
        End Sub

        Public Sub GetWebExtension(ByRef extension As String) Implements ILMPage.GetWebExtension
            extension = WebExtension
        End Sub

        Public Sub SetWebExtension(extension As String) Implements ILMPage.SetWebExtension
            WebExtension = extension
            m_kernel?.Changed()
        End Sub

        Public Function GetTagHn(level As Integer) As String
            Return TagHn.Split(ControlChars.Tab)(level - 1)
        End Function

        Public Sub SetTagHn(level As Integer, text As String)
            Dim tags = TagHn.Split(ControlChars.Tab)
            tags(level - 1) = If(text, "").Replace(vbTab, " ")
            TagHn = String.Join(vbTab, tags)
            m_kernel?.Changed()
        End Sub

        Public Sub ClearMasks()
            Masks.Clear()
        End Sub

        Public Sub SetMaskSource(file As String)
            MaskSource = file
        End Sub

        Public Sub AddMask(file As Object, color As Object)
            Masks.Add(CStr(file) & "|" & CStr(color))
        End Sub

        Public Sub ReGenerate()
            m_kernel?.GenerateSite()
        End Sub
    End Class
End Namespace
