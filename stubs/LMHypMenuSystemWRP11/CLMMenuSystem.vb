' Stand-in for the maker's menu-system wrapper LMHypMenuSystemWRP11 (not to be had): a menu-system object of the page model.
Namespace Global.LMHypMenuSystemWRP11

    Public Class CLMMenuSystem
        Inherits LMHypKernelWrp11.CLMObject

        Friend Sub New()
        End Sub

        Friend Sub New(kernel As LMHypKernelWrp11.CLMKernel, type As String, name As String)
            MyBase.New(kernel, type, name)
        End Sub
    End Class
End Namespace
