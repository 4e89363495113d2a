' Stand-in for the maker's framework Tortalix.Standard (not the real library): Utilities.InputErrors,
' the input errors that CheckRequired and the screens' own checks collect for InputErrorScreen.
Imports System.Collections.ObjectModel

Namespace Tortalix.Standard.Utilities

    ''' <summary>入力エラー 1 件.</summary>
    Public Class InputError

        Public Sub New(controlName As String, callName As String, message As String)
            Me.ControlName = controlName
            Me.CallName = callName
            Me.Message = message
        End Sub

        ''' <summary>エラーのコントロールの名前.</summary>
        Public ReadOnly Property ControlName As String
        ''' <summary>項目の呼び名.</summary>
        Public ReadOnly Property CallName As String
        ''' <summary>エラーメッセージ.</summary>
        Public ReadOnly Property Message As String

    End Class

    ''' <summary>入力エラーの一覧.</summary>
    Public Class InputErrors
        Inherits Collection(Of InputError)

        Public Overloads Sub Add(controlName As String, callName As String, message As String)
            Add(New InputError(controlName, callName, message))
        End Sub

    End Class

End Namespace
