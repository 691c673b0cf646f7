' Stand-in for the maker's menu resource library LMWebCreatorMenuRes11 (not to be had): the menu object's element tab.
Namespace Global.LMWebCreatorMenuRes11

    Public Class TabMenu
        Inherits LMWebCreatorPageRes11.PropertiesTab

        Public Sub New(obj As LMHypKernelWrp11.CLMObject)
            MyBase.New(New LMWebCreatorKernelRes11.ClassBasePropertiesObject(obj))
            Init()
        End Sub
    End Class

End Namespace
