' Stand-in for the maker's animation object library LMFlash (not to be had): the manager of an animation object of the page model.
Namespace Global.LMFlash

    Public Class OBJFlash
        Inherits KernelManageObject.CLMManageObject

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, obj As LMHypKernelWrp11.CLMObject)
            MyBase.New(kernel, obj)
        End Sub

        Public Overrides Sub GetDefaultWH(ByRef w As Long, ByRef h As Long)
            w = 320
            h = 240
        End Sub
    End Class

End Namespace
