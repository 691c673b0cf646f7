' Stand-in for the maker's LMObjectsFactory library (not to be had): page descriptions in JSON ({"objects":[{"type","x","y","w","h","text"}]}) next to a project become .pag pages through the kernel model.
Imports Newtonsoft.Json.Linq

Namespace Global.LMObjectsFactory

    Public Class JsonToPagConverter
        Private m_file As String

        Public Sub New(file As String)
            m_file = file.Replace("""", "")
        End Sub

        Public Sub convertJsonToPag()
            Dim folder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(m_file))
            If Not IO.Directory.Exists(folder) Then Return
            For Each json In IO.Directory.GetFiles(folder, "*.json")
                Dim pag As String = IO.Path.ChangeExtension(json, ".pag")
                If IO.File.Exists(pag) AndAlso IO.File.GetLastWriteTime(pag) >= IO.File.GetLastWriteTime(json) Then Continue For
                Dim objects = TryCast(JObject.Parse(IO.File.ReadAllText(json))("objects"), JArray)
                If objects Is Nothing Then Continue For
                Dim kernel As New LMHypKernelWrp11.CLMKernel()
                kernel.LoadPageFile(pag)
                kernel.PageObjects().Clear()
                For Each item As JObject In objects
                    Dim obj As LMHypKernelWrp11.CLMObject = Nothing
                    kernel.GetObjectFromName(kernel.AddObjectNoDlgDim0(If(item.Value(Of String)("type"), "LMTXT")), obj)
                    obj.x = If(item("x") Is Nothing, obj.x, item.Value(Of Integer)("x"))
                    obj.y = If(item("y") Is Nothing, obj.y, item.Value(Of Integer)("y"))
                    obj.w = If(item("w") Is Nothing, obj.w, item.Value(Of Integer)("w"))
                    obj.h = If(item("h") Is Nothing, obj.h, item.Value(Of Integer)("h"))
                    If item("text") IsNot Nothing Then obj.Text = item.Value(Of String)("text")
                Next
                kernel.SavePageFile()
            Next
        End Sub
    End Class

End Namespace
