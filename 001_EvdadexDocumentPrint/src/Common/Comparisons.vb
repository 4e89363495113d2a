Namespace Global.Evdadex.Operation

    ''' <summary>
    ''' 条件記号による比較
    ''' </summary>
    Public NotInheritable Class Comparisons

        ''' <summary>
        ''' The private constructor blocks instances; Perform is called through the class.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' 「left 記号 right」が成り立つかを返す
        ''' </summary>
        ''' <param name="mark">条件記号（&lt;, &lt;=, =, &gt;=, &gt;, &lt;&gt; と全角の ＜ ≦ ＝ ≧ ＞ ≠）</param>
        ''' <param name="left">左辺</param>
        ''' <param name="right">右辺</param>
        ''' <returns>成り立てば True</returns>
        Public Shared Function Perform(Of T As IComparable(Of T))(ByVal mark As String, ByVal left As T, ByVal right As T) As Boolean
            ' CompareTo runs before the mark is checked, so a Nothing left operand of a reference
            ' type fails even when the mark is invalid. Only the sign of the result is used, not
            ' its size.
            Dim result As Integer = left.CompareTo(right)
            ' The mark is trimmed and Nothing becomes empty. Both "<=" and "=<", and both ">=" and
            ' "=>", are accepted. For example, Perform("≧", 5, 5) is True.
            Select Case If(mark, String.Empty).Trim()
                Case "<", "＜"
                    Return result < 0
                Case "<=", "=<", "≦", "＜＝"
                    Return result <= 0
                Case "=", "==", "＝"
                    Return result = 0
                Case ">=", "=>", "≧", "＞＝"
                    Return result >= 0
                Case ">", "＞"
                    Return result > 0
                Case "<>", "!=", "≠"
                    Return result <> 0
                Case Else
                    ' Any mark not listed, including an empty one, raises ArgumentException; the
                    ' message shows the mark as it was passed, before trimming.
                    Throw New ArgumentException("条件記号が正しくありません。:" & mark, NameOf(mark))
            End Select
        End Function

    End Class

End Namespace
