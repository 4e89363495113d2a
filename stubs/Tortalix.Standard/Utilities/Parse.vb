' Stand-in for the maker's framework Tortalix.Standard (not the real library): Utilities.Parse.
' Converts values read from DataRows and text boxes. Nothing, DBNull and text that is not a number
' give the type's default (0, or "" for strings: never Nothing); with throwOnError = True such a
' value throws instead. Number text may carry thousands separators ("1,234").
Imports System.Globalization

Namespace Tortalix.Standard.Utilities

    Public NotInheritable Class Parse

        Private Sub New()
        End Sub

        Public Overloads Shared Function ToString(value As Object, Optional throwOnError As Boolean = False) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                If throwOnError Then Throw New InvalidCastException("値がありません。")
                Return String.Empty
            End If
            Return value.ToString()
        End Function

        Public Shared Function ToInteger(value As Object, Optional throwOnError As Boolean = False) As Integer
            Dim number As Decimal
            If Not TryToDecimal(value, number, throwOnError) Then Return 0
            Return CInt(number)
        End Function

        Public Shared Function ToDecimal(value As Object, Optional throwOnError As Boolean = False) As Decimal
            Dim number As Decimal
            If Not TryToDecimal(value, number, throwOnError) Then Return 0D
            Return number
        End Function

        Public Shared Function ToDouble(value As Object, Optional throwOnError As Boolean = False) As Double
            If TypeOf value Is Double OrElse TypeOf value Is Single Then
                Return Convert.ToDouble(value)
            End If
            Dim number As Decimal
            If Not TryToDecimal(value, number, throwOnError) Then Return 0.0
            Return CDbl(number)
        End Function

        ''' <summary>値を Decimal にします. できない場合は False (throwOnError なら例外).</summary>
        Private Shared Function TryToDecimal(value As Object, ByRef number As Decimal, throwOnError As Boolean) As Boolean
            number = 0D
            Try
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    Throw New InvalidCastException("値がありません。")
                End If
                If TypeOf value Is String Then
                    Dim text As String = DirectCast(value, String).Trim()
                    If Decimal.TryParse(text, NumberStyles.Number Or NumberStyles.AllowCurrencySymbol, CultureInfo.CurrentCulture, number) OrElse
                       Decimal.TryParse(text, NumberStyles.Number Or NumberStyles.AllowExponent, CultureInfo.InvariantCulture, number) Then
                        Return True
                    End If
                    Throw New FormatException(String.Format("'{0}' は数値ではありません。", text))
                End If
                If TypeOf value Is Boolean Then
                    number = CDec(DirectCast(value, Boolean))
                    Return True
                End If
                number = Convert.ToDecimal(value, CultureInfo.InvariantCulture)
                Return True
            Catch ex As Exception When Not throwOnError AndAlso (TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException)
                number = 0D
                Return False
            End Try
        End Function

    End Class

End Namespace
