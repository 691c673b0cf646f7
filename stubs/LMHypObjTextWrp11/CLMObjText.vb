' Stand-in for the maker's text-object wrapper LMHypObjTextWrp11 (not to be had): a text object of the page model and the codes of its text states.
Namespace Global.LMHypObjTextWrp11

    Public Enum TEXT_STATE_TYPE
        LM_TEXT_STATE_COLOR = 4
        LM_TEXT_STATE_SIZE = 6
        LM_TEXT_STATE_INDENT = 10
        LM_TEXT_STATE_STRIPENCODING = 19
    End Enum

    Public Class CLMObjText
        Inherits LMHypKernelWrp11.CLMObject

        Friend Sub New()
        End Sub

        Friend Sub New(kernel As LMHypKernelWrp11.CLMKernel, type As String, name As String)
            MyBase.New(kernel, type, name)
        End Sub

        Public ReadOnly Property m_pObjText As CLMObjText
            Get
                Return Me
            End Get
        End Property

        Public Sub GetFontSize(ByRef size As Single)
            Dim s As String = Nothing
            GetTextToolbarState(TEXT_STATE_TYPE.LM_TEXT_STATE_SIZE, s)
            size = CSng(Val(s))
        End Sub

        Public Sub SetFontSize(size As Single)
            RaiseTextToolbarEvent(TEXT_STATE_TYPE.LM_TEXT_STATE_SIZE, CStr(size))
        End Sub
    End Class
End Namespace
