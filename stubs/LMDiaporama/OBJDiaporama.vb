' Stand-in for the maker's slideshow object library LMDiaporama (not to be had): each slide is a panel child of the slideshow object.
Namespace Global.LMDiaporama

    Public Class OBJDiaporama
        Inherits KernelManageObject.CLMManageObject

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, obj As LMHypKernelWrp11.CLMObject)
            MyBase.New(kernel, obj)
        End Sub

        Public Function AddNewSlide() As Integer
            Return AddSection()
        End Function
    End Class

End Namespace
