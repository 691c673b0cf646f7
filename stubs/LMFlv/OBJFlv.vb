' Stand-in for the maker's video object library LMFlv (not to be had): the manager of a video object of the page model.
Namespace Global.LMFlv

    Public Class OBJFlv
        Inherits KernelManageObject.CLMManageObject

        Public m_technologieflag As Integer

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, obj As LMHypKernelWrp11.CLMObject)
            MyBase.New(kernel, obj)
        End Sub

        Public Overrides Sub GetDefaultWH(ByRef w As Long, ByRef h As Long)
            w = 320
            h = 240
        End Sub
    End Class

End Namespace
