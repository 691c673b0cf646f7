' Stand-in for the maker's text resource library LMWebCreatorTxtRes11 (not to be had): the text object's element tab and property class.
Namespace Global.LMWebCreatorTxtRes11

    Public Class TabTxt
        Inherits LMWebCreatorPageRes11.PropertiesTab

        Public Sub New(obj As LMHypKernelWrp11.CLMObject, lang As String)
            MyBase.New(New NETComClass(obj))
        End Sub
    End Class

    Public Class NETComClass
        Inherits LMWebCreatorKernelRes11.ClassBasePropertiesObject

        Public Sub New()
        End Sub

        Public Sub New(obj As LMHypKernelWrp11.CLMObject)
            MyBase.New(obj)
        End Sub

        Public Property Text As String
            Get
                Return m_object.Text
            End Get
            Set(value As String)
                Modify(Sub() m_object.Text = value)
            End Set
        End Property
    End Class

End Namespace
