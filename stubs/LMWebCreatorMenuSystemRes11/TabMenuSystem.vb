' Stand-in for the maker's menu-system resource library LMWebCreatorMenuSystemRes11 (not to be had): the menu-system object's element tab.
Namespace Global.LMWebCreatorMenuSystemRes11

    Public Class TabMenuSystem
        Inherits LMWebCreatorPageRes11.PropertiesTab

        Public Sub New(obj As LMHypMenuSystemWRP11.CLMMenuSystem, lang As String)
            MyBase.New(New LMWebCreatorKernelRes11.ClassBasePropertiesObject(obj))
        End Sub
    End Class

End Namespace
