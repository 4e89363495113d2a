' Stand-in for the maker's framework Tortalix.Standard (not the real library): CommonFunctions.
' A Module, because the callers use its members unqualified (Imports Tortalix.Standard) and call
' MatchingValues as an extension on a String.
Imports System.Runtime.CompilerServices

Namespace Tortalix.Standard

    Public Module CommonFunctions

        ''' <summary>
        ''' 起動時パラメータ (実行ファイルのパスを除く) を取得します.
        ''' </summary>
        ''' <returns>パラメータの配列. パラメータが無い場合は Nothing</returns>
        Public Function GetCommandLineParameter() As String()
            Dim args As String() = Environment.GetCommandLineArgs()
            If args Is Nothing OrElse args.Length <= 1 Then
                Return Nothing
            End If
            Return args.Skip(1).ToArray()
        End Function

        ''' <summary>
        ''' 値が Null (Nothing, DBNull, 空文字列) かどうかを判定します.
        ''' </summary>
        Public Function IsNull(value As Object) As Boolean
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                Return True
            End If
            If TypeOf value Is String Then
                Return DirectCast(value, String).Length = 0
            End If
            Return False
        End Function

        ''' <summary>
        ''' 範囲を超えても例外にならない Substring. 範囲外の部分は切り捨てます.
        ''' </summary>
        Public Function Substring(value As Object, startIndex As Integer, length As Integer) As String
            Dim text As String = If(IsNull(value), String.Empty, value.ToString())
            If startIndex < 0 Then
                length += startIndex
                startIndex = 0
            End If
            If startIndex >= text.Length OrElse length <= 0 Then
                Return String.Empty
            End If
            If length > text.Length - startIndex Then
                length = text.Length - startIndex
            End If
            Return text.Substring(startIndex, length)
        End Function

        ''' <summary>
        ''' 文字列が候補のいずれかと一致するかどうかを判定します ("U1".Substring(0, 1).MatchingValues("U", "T")).
        ''' The extension is on String only: one on Object would also apply to Me, and an
        ''' unqualified MatchingValues(x, ...) inside a class would then bind to Me.MatchingValues.
        ''' </summary>
        <Extension()>
        Public Function MatchingValues(value As String, ParamArray values As String()) As Boolean
            Return MatchingValues(CObj(value), values)
        End Function

        ''' <summary>
        ''' 値が候補のいずれかと一致するかどうかを判定します (VB の = で比較).
        ''' </summary>
        Public Function MatchingValues(value As Object, ParamArray values As Object()) As Boolean
            If values Is Nothing Then
                Return False
            End If
            For Each candidate As Object In values
                If value Is Nothing OrElse candidate Is Nothing Then
                    If Object.Equals(value, candidate) Then Return True
                ElseIf value = candidate Then
                    Return True
                End If
            Next
            Return False
        End Function

    End Module

End Namespace
