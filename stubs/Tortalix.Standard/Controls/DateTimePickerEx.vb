' Stand-in for the maker's framework Tortalix.Standard (not the real library): DateTimePickerEx.
Namespace Tortalix.Standard.Controls

    ''' <summary>Date picker; ClearInputItems sets it to today when ClearTargetFlag is set.</summary>
    Public Class DateTimePickerEx
        Inherits DateTimePicker

        ''' <summary>Column name that DisplayData copies into Value.</summary>
        Public Property FieldName As String = String.Empty

        ''' <summary>Name of the label whose text names this picker in messages.</summary>
        Public Property CallNameLinkingLabel As String = String.Empty

        Public Property ClearTargetFlag As Boolean

        ''' <summary>Called by ClearInputItems.</summary>
        Public Sub ClearValue()
            If ClearTargetFlag Then Value = Date.Today
        End Sub

    End Class

End Namespace
