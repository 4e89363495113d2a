' Stand-in for the maker's framework Tortalix.Standard (not the real library): ParseComboExValue.
Imports System.Globalization

Namespace Tortalix.Standard.Controls

    ''' <summary>Reads the SelectedValue of a ComboBoxEx as a number.</summary>
    Public NotInheritable Class ParseComboExValue

        Private Sub New()
        End Sub

        ''' <summary>
        ''' SelectedValue as an Integer; 0 when nothing is selected or the value does not read as
        ''' a whole number. The second argument is always False at the callers (as with
        ''' Utilities.Parse.ToInteger) and changes nothing here.
        ''' </summary>
        Public Shared Function ToInteger(combo As ComboBoxEx, flag As Boolean) As Integer
            Dim value As Object = If(combo Is Nothing, Nothing, combo.SelectedValue)
            Dim result As Integer
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            If Integer.TryParse(value.ToString(), NumberStyles.Integer, CultureInfo.InvariantCulture, result) Then Return result
            Return 0
        End Function

    End Class

End Namespace
