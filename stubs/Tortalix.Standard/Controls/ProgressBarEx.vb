' Stand-in for the maker's framework Tortalix.Standard (not the real library): ProgressBarEx.
Namespace Tortalix.Standard.Controls

    Public Class ProgressBarEx
        Inherits ProgressBar
    End Class

End Namespace
