' Stand-in for the maker's framework Tortalix.Standard (not the real library): CommonFunctions.
Namespace Tortalix.Standard
    Public Module CommonFunctions
    End Module
End Namespace
