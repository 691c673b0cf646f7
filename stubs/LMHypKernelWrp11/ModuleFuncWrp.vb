' Stand-in for the maker's page-engine kernel wrapper LMHypKernelWrp11 (not to be had): the module src/classpalettes.vb imports; the program's font-name conversions are RibAcceuilTab's.
Namespace Global.LMHypKernelWrp11

    Public Module ModuleFuncWrp
    End Module
End Namespace
