' Stand-in for the maker's KernManage library (not to be had): finds the manager of a page-model object by its type.
Namespace Global.KernManage

    Public Class CKernelManage
        Public Function GetManageObjectFromName(kernel As LMHypKernelWrp11.CLMKernel, name As String) As KernelManageObject.CLMManageObject
            Dim obj As LMHypKernelWrp11.CLMObject = Nothing
            kernel.GetObjectFromName(name, obj)
            If obj Is Nothing Then Return Nothing
            Select Case obj.dllname.ToUpperInvariant()
                Case "LMPAGE.DLL", "LMTXT.DLL", "LMMENU.DLL", "LMMENUSYSTEM.DLL" : Return Nothing
                Case "LMIMG.DLL" : Return New LMImg.OBJImg(kernel, obj)
                Case "LMFLV.DLL" : Return New LMFlv.OBJFlv(kernel, obj)
                Case "LMFLASH.DLL" : Return New LMFlash.OBJFlash(kernel, obj)
                Case "LMACCORDION.DLL" : Return New LMAccordion.OBJAccordion(kernel, obj)
                Case "LMTABCTL.DLL" : Return New LMTabCtl.OBJTabCtl(kernel, obj)
                Case "LMDIAPORAMA.DLL" : Return New LMDiaporama.OBJDiaporama(kernel, obj)
                Case Else : Return New KernelManageObject.CLMManageObject(kernel, obj)
            End Select
        End Function
    End Class

End Namespace
