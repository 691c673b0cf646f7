' Stand-in for the maker's shared library LMWebCreatorCommon (not to be had): the kernel wrapper the contexts hand out (its real name is unknown; KernelContext is invented).
Imports LMHypKernelWrp11

Namespace Global.LMWebCreatorCommon.Context

    Public Class KernelContext
        Public ReadOnly Property Inner As CLMKernel
        Public defaultSpcing As Integer = 10

        Public Sub New(kernel As CLMKernel)
            Inner = kernel
        End Sub

        Public Shared Widening Operator CType(k As KernelContext) As CLMKernel
            Return k?.Inner
        End Operator

        Public Function AddObjectNoDlgDim0(type As String) As String
            Return Inner.AddObjectNoDlgDim0(type)
        End Function

        Public Function FileToAbsolutePath(file As String) As String
            Return Inner.FileToAbsolutePath(file)
        End Function

        Public Function GetCurrentPageFilename() As String
            Return Inner.GetCurrentPageFilename()
        End Function

        Public Sub GetHeaderFooterCount(ByRef headers As Integer, ByRef footers As Integer)
            Inner.GetHeaderFooterCount(headers, footers)
        End Sub

        Public Function GetListNameSelect(Optional ByRef names As String() = Nothing) As String()
            Inner.GetListNameSelect(names)
            Return names
        End Function

        Public Function GetNSelect() As Integer
            Return Inner.GetNSelect()
        End Function

        Public Function GetObjectFromName(name As String, Optional ByRef obj As CLMObject = Nothing) As CLMObject
            Inner.GetObjectFromName(name, obj)
            Return obj
        End Function

        Public Function GetPageObject() As LMHypPageWRP11.CLMPage
            Return Inner.Page
        End Function

        Public Sub GetRegKeyBase(ByRef key As String)
            Inner.GetRegKeyBase(key)
        End Sub

        Public Function GetTempKernel(file As String) As CLMKernel
            Return Inner.GetTempKernel(file)
        End Function

        Public Sub GetWH(ByRef w As Integer, ByRef h As Integer)
            Inner.GetWH(w, h)
        End Sub

        Public Function IsSave() As Boolean
            Return Inner.IsSave() <> 0
        End Function

        Public Sub PlaceFloatingBoxs()
            Inner.PlaceFloatingBoxs()
        End Sub

        Public Sub PushUndoModifyObject(obj As CLMObject, flag As Boolean)
            Inner.PushUndoModifyObject(obj, flag)
        End Sub

        Public Sub ReflectPropertyChange(name As String)
            Inner.ReflectPropertyChange(name)
        End Sub

        Public Sub ReflectSizeChange(name As String)
            Inner.ReflectSizeChange(name)
        End Sub

        Public Sub SelectObjectByName(name As String)
            Inner.SelectObjectByName(name)
        End Sub

        Public Sub SetListNameSelect(names As String())
            Inner.SetListNameSelect(names)
        End Sub

        Public Sub UndoPropertyMarkBegin(flag As Boolean)
            Inner.UndoPropertyMarkBegin(flag)
        End Sub

        Public Sub UndoPropertyMarkEnd(flag As Boolean)
            Inner.UndoPropertyMarkEnd(flag)
        End Sub

        Public Sub AlignClick(mode As KernManageCenterAlign)
            Inner.AlignSelection(If(mode = KernManageCenterAlign.Middle, "middle", "center"))
        End Sub

        Public Sub MakeSameSizeClick(mode As KernManageCenterAlign)
            Select Case mode
                Case KernManageCenterAlign.makesame_Width : Inner.SameSizeSelection("width")
                Case KernManageCenterAlign.makesame_Height : Inner.SameSizeSelection("height")
                Case Else : Inner.SameSizeSelection("both")
            End Select
        End Sub

        Public Sub CenterClick(mode As KernManageCenterAlign)
            Inner.CenterSelection(mode = KernManageCenterAlign.centerHad_HorzBorderPage)
        End Sub

        Public Sub SpacingClick(mode As KernManageCenterAlign, spacing As Integer)
            Inner.SpaceSelection(mode = KernManageCenterAlign.centerHad_HorzBorderPage, spacing)
        End Sub
    End Class

End Namespace
