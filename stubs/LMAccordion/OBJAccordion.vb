' Stand-in for the maker's accordion object library LMAccordion (not to be had): each section is a panel child of the accordion object.
Namespace Global.LMAccordion

    Public Class OBJAccordion
        Inherits KernelManageObject.CLMManageObject

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, obj As LMHypKernelWrp11.CLMObject)
            MyBase.New(kernel, obj)
        End Sub

        Public Function AddNewTab() As Integer
            Return AddSection()
        End Function
    End Class

End Namespace
