' Stand-in for the maker's application wrapper LMHypAppWRP11 (not to be had): the licence object, which always refuses (no licence can be read or activated here).
Namespace Global.LMHypAppWRP11

    Public Class CLMLicence
        Private m_file As String = ""

        Public Sub Init(file As String)
            m_file = file
        End Sub

        Public Function IsValid(checkAll As Integer) As Integer
            Return 0
        End Function

        Public Function GetDaysLeft() As Integer
            Return 0
        End Function

        Public Function GetBatchNumber() As Integer
            Return 0
        End Function

        Public Function GetBatchMin() As Long
            Return 0
        End Function

        Public Function GetBatchMax() As Long
            Return 0
        End Function

        Public Function GetCode() As String
            Return ""
        End Function

        Public Function GetSerialNumber() As String
            Return ""
        End Function

        Public Function GetLicenceeName() As String
            Return ""
        End Function

        Public Function GetLicenceeCompany() As String
            Return ""
        End Function

        Public Function SetCode(code As String) As Long
            Return -1
        End Function

        Public Sub SaveLastID()
        End Sub
    End Class
End Namespace
