' Stand-in for the maker's tab control object library LMTabCtl (not to be had): each tab is a panel child of the tab control object.
Namespace Global.LMTabCtl

    Public Class OBJTabCtl
        Inherits KernelManageObject.CLMManageObject

        Public Sub New(kernel As LMHypKernelWrp11.CLMKernel, obj As LMHypKernelWrp11.CLMObject)
            MyBase.New(kernel, obj)
        End Sub

        Public Function AddNewTab() As Integer
            Return AddSection()
        End Function
    End Class

End Namespace
