Namespace Global.Evdadex.Operation

    ''' <summary>
    ''' 積算の端数処理関数
    ''' </summary>
    ''' <remarks>
    ''' TC/RO/RU の桁（digits）は残す位を表す。1 = 1の位（円未満を処理）、2 = 小数第1位、
    ''' 3 = 小数第2位、0 = 10の位、-1 = 100の位、-2 = 1000の位（千円未満を処理）。
    ''' 例：TC(12345.6, 1) = 12345、RO(12345, -2) = 12000、TC(0.95555, 4) = 0.955。
    ''' Function_RoundUp の桁は小数点以下の桁数（0 = 整数）。
    ''' </remarks>
    Public Module OriginalFunctions

        ''' <summary>
        ''' 切り捨て
        ''' </summary>
        ''' <param name="value">値</param>
        ''' <param name="digits">残す位（1 = 1の位）</param>
        Public Function TC(ByVal value As Decimal, Optional ByVal digits As Integer = 1) As Decimal
            ' scale = 10^(digits-1). For TC(0.95555, 4), scale is 1000, giving 955.55, then 955,
            ' then 0.955. Truncation moves toward zero, so TC(-1.5, 1) = -1.
            Dim scale As Decimal = PowerOfTen(digits - 1)
            Return Decimal.Truncate(value * scale) / scale
        End Function

        ''' <summary>
        ''' 四捨五入
        ''' </summary>
        ''' <param name="value">値</param>
        ''' <param name="digits">残す位（1 = 1の位）</param>
        Public Function RO(ByVal value As Decimal, ByVal digits As Integer) As Decimal
            ' For RO(12345, -2), scale is 0.001, giving 12.345, then 12, then 12000. Halves round
            ' away from zero: 2.5 becomes 3 and -2.5 becomes -3.
            Dim scale As Decimal = PowerOfTen(digits - 1)
            Return Math.Round(value * scale, MidpointRounding.AwayFromZero) / scale
        End Function

        ''' <summary>
        ''' 切り上げ（0 から遠い方へ）
        ''' </summary>
        ''' <param name="value">値</param>
        ''' <param name="digits">残す位（1 = 1の位）</param>
        Public Function RU(ByVal value As Decimal, ByVal digits As Integer) As Decimal
            Dim scale As Decimal = PowerOfTen(digits - 1)
            ' Ceiling on a negative value would move toward zero. Negating, taking the ceiling and
            ' negating back moves away from zero instead, so RU(-1.2, 1) = -2 and RU(1.2, 1) = 2.
            If value < 0 Then
                Return -Math.Ceiling(-value * scale) / scale
            End If
            Return Math.Ceiling(value * scale) / scale
        End Function

        ''' <summary>
        ''' 整数部（値を超えない最大の整数）
        ''' </summary>
        ''' <param name="value">値</param>
        Public Function INT(ByVal value As Decimal) As Decimal
            ' Floor, not truncation, so INT(-1.5) = -2.
            Return Math.Floor(value)
        End Function

        ''' <summary>
        ''' 切り上げ（桁は小数点以下の桁数。0 = 整数）
        ''' </summary>
        ''' <param name="value">値</param>
        ''' <param name="digits">小数点以下の桁数</param>
        Public Function Function_RoundUp(ByVal value As Double, ByVal digits As Integer) As Decimal
            ' Adding 1 turns a count of decimal places into RU's position. For example,
            ' Function_RoundUp(1.231, 2) calls RU with 3, giving 123.1, then 124, then 1.24.
            Return RU(CDec(value), digits + 1)
        End Function

        ''' <summary>
        ''' 金額の端数処理（明細金額を集計する前に１件ずつ円単位にする）
        ''' </summary>
        ''' <param name="code">単価表コード（"13":四捨五入、"12":切り上げ、その他（工事区分 "01"～、"11"）:切り捨て）</param>
        ''' <param name="amount">金額</param>
        Public Function Function_TP(ByVal code As String, ByVal amount As Double) As Decimal
            ' For 100.4, "13" gives 100, "12" gives 101, and any other code, including Nothing or
            ' empty, gives 100.
            Select Case code
                Case "13"
                    Return RO(CDec(amount), 1)
                Case "12"
                    Return RU(CDec(amount), 1)
                Case Else
                    Return TC(CDec(amount), 1)
            End Select
        End Function

        ''' <summary>
        ''' 金額の端数処理（集計用。端数調整の単価表コード "12"/"13" のときだけ円単位に四捨五入し、
        ''' その他のコードは端数を残したまま返す）
        ''' </summary>
        ''' <param name="code">単価表コード</param>
        ''' <param name="amount">金額</param>
        Public Function Function_MuP(ByVal code As String, ByVal amount As Double) As Decimal
            Select Case code
                ' Other codes return the amount unrounded, so 100.4 stays 100.4.
                Case "12", "13"
                    Return RO(CDec(amount), 1)
                Case Else
                    Return CDec(amount)
            End Select
        End Function

        ''' <summary>
        ''' 有効桁数での端数処理
        ''' </summary>
        ''' <param name="value">値</param>
        ''' <param name="kind">処理区分（1:四捨五入、2:切り捨て、3:切り上げ）</param>
        ''' <param name="significantDigits">有効桁数</param>
        Public Function Function_Ro(ByVal value As Decimal, ByVal kind As Integer, ByVal significantDigits As Integer) As Decimal
            ' Zero returns early because the loop below that multiplies while below 0.1 would
            ' never end for 0.
            If value = 0 Then Return 0

            ' 整数部の桁数から、有効桁数を残す位を求める
            Dim integerDigits As Integer = 0
            ' Counts integer digits, or for values below 0.1 the leading zeros after the point as
            ' a negative count. For example, 12345 gives 5, 0.5 gives 0 and 0.012345 gives -1.
            Dim absolute As Decimal = Math.Abs(value)
            If absolute >= 1 Then
                Do While absolute >= 1
                    absolute /= 10
                    integerDigits += 1
                Loop
            Else
                Do While absolute < 0.1D
                    absolute *= 10
                    integerDigits -= 1
                Loop
            End If
            ' Keeps significantDigits significant digits. For 12345 with 3, digits = 3-5+1 = -1,
            ' so RO gives 12300. For 0.012345 with 3, digits = 5, so RO gives 0.0123.
            Dim digits As Integer = significantDigits - integerDigits + 1

            ' Kind 2, and any value other than 1 or 3, falls through to truncation.
            Select Case kind
                Case 1
                    Return RO(value, digits)
                Case 3
                    Return RU(value, digits)
                Case Else
                    Return TC(value, digits)
            End Select
        End Function

        ''' <summary>
        ''' 単価の端数処理
        ''' 上限（0 は上限なし）を超える単価は円未満切り捨て、それ以外は有効桁数で処理する。
        ''' </summary>
        ''' <param name="value">単価</param>
        ''' <param name="significantDigits">有効桁数</param>
        ''' <param name="kind">処理区分（0,2:切り捨て、1:四捨五入、3:切り上げ）</param>
        ''' <param name="limit">有効桁数で処理する単価の上限（0 は上限なし）</param>
        ''' <param name="unit">単位（空文字）</param>
        Public Function Function_TankaRound(ByVal value As Decimal, ByVal significantDigits As Integer, ByVal kind As Integer,
                                            ByVal limit As Decimal, ByVal unit As String) As Decimal
            ' A limit of 0 or less turns the check off. The absolute value is compared, so for
            ' example -12345.67 with a limit of 1000 becomes -12345.
            If limit > 0 AndAlso Math.Abs(value) > limit Then
                Return TC(value, 1)
            End If
            Return Function_Ro(value, If(kind = 0, 2, kind), significantDigits)
        End Function

        ''' <summary>
        ''' 10 の digits 乗
        ''' </summary>
        Private Function PowerOfTen(ByVal digits As Integer) As Decimal
            ' The loop multiplies |digits| times, and a negative digits value returns the
            ' reciprocal, so -3 gives exactly 0.001 and 0 gives 1. A very large |digits| overflows
            ' Decimal.
            Dim result As Decimal = 1D
            For i As Integer = 1 To Math.Abs(digits)
                result *= 10D
            Next
            If digits < 0 Then
                Return 1D / result
            End If
            Return result
        End Function

    End Module

End Namespace
