' Stand-in for the maker's page-engine kernel wrapper LMHypKernelWrp11 (not to be had): font-name conversions between the name shown (logical) and the installed family's invariant name (physical).
Namespace Global.LMHypKernelWrp11

    Public Module ModuleFuncWrp
        Public Function ConvertToLogicalFontName(name As String) As String
            Dim f = FindFamily(name)
            Return If(f Is Nothing, name, f.Name)
        End Function

        Public Function ConvertToPhysicalFontName(name As String) As String
            Dim f = FindFamily(name)
            Return If(f Is Nothing, name, f.GetName(1033))
        End Function

        Private Function FindFamily(name As String) As FontFamily
            If String.IsNullOrEmpty(name) Then Return Nothing
            For Each f In FontFamily.Families
                If String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(f.GetName(1033), name, StringComparison.OrdinalIgnoreCase) Then Return f
            Next
            Return Nothing
        End Function
    End Module
End Namespace
