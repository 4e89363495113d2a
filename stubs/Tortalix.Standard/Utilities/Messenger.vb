' Stand-in for the maker's framework Tortalix.Standard (not the real library): Utilities.Messenger,
' the message boxes of the screens and the numbered message texts.
Namespace Tortalix.Standard.Utilities

    Public NotInheritable Class Messenger

        ''' <summary>メッセージの種類.</summary>
        Public Enum MessageTypes
            Information
            Warning
            [Error]
        End Enum

        ''' <summary>番号付きのメッセージ.</summary>
        Public Enum MessageNumbers
            ''' <summary>該当するデータが存在しません。</summary>
            NotFound
            ''' <summary>データが存在しません。</summary>
            N01002
            ''' <summary>{0}が指定されていません。</summary>
            ERR0013
        End Enum

        Private Sub New()
        End Sub

        ''' <summary>番号のメッセージの文面 ({0}… に args を埋め込みます).</summary>
        Public Shared Function GetMessage(number As MessageNumbers, ParamArray args As String()) As String
            Dim text As String
            Select Case number
                Case MessageNumbers.NotFound
                    text = "該当するデータが存在しません。"
                Case MessageNumbers.N01002
                    text = "データが存在しません。"
                Case MessageNumbers.ERR0013
                    text = "{0}が指定されていません。"
                Case Else
                    text = number.ToString()
            End Select
            If args IsNot Nothing AndAlso args.Length > 0 Then
                text = String.Format(text, args)
            End If
            Return text
        End Function

        ''' <summary>番号のメッセージを表示します.</summary>
        Public Shared Function Show(number As MessageNumbers) As DialogResult
            Dim type As MessageTypes = If(number.ToString().StartsWith("ERR"), MessageTypes.Error, MessageTypes.Information)
            Return Show(Nothing, type, GetMessage(number))
        End Function

        ''' <summary>種類に合ったアイコンと見出しでメッセージを表示します.</summary>
        Public Shared Function Show(owner As IWin32Window, type As MessageTypes, text As String) As DialogResult
            Select Case type
                Case MessageTypes.Warning
                    Return MessageBox.Show(owner, text, "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case MessageTypes.Error
                    Return MessageBox.Show(owner, text, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case Else
                    Return MessageBox.Show(owner, text, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Function

        ''' <summary>MessageBox と同じ指定でメッセージを表示します.</summary>
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons,
                                    icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
        End Function

    End Class

End Namespace
