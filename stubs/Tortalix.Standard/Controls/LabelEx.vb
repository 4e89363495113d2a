' Stand-in for the maker's framework Tortalix.Standard (not the real library): LabelEx.
Namespace Tortalix.Standard.Controls

    ''' <summary>Label bound to a data column by FieldName; ClearInputItems empties it when ClearTargetFlag is set.</summary>
    Public Class LabelEx
        Inherits Label

        ''' <summary>Column name that DisplayData copies into the label.</summary>
        Public Property FieldName As String = String.Empty

        ''' <summary>ClearInputItems empties the label.</summary>
        Public Property ClearTargetFlag As Boolean

        ''' <summary>Called by ClearInputItems.</summary>
        Public Sub ClearValue()
            If ClearTargetFlag Then Text = String.Empty
        End Sub

    End Class

End Namespace
