' Dictionaries addressed by several keys at once: Dic3 maps two keys to a value and Dic4 maps
' three, and each write creates any missing inner level. When DefaultValue is not Nothing, reading
' a missing cell returns it instead of throwing. For value types such as Decimal, DefaultValue is
' never Nothing, so new cells read as zero and += works at once.
Option Explicit On
Imports System.Collections.Generic

Public Class Dic3(Of TK1, TK2, TV)
    Inherits Dictionary(Of TK1, Dictionary(Of TK2, TV))

    '2キーDictionaryに３キーアクセス
    Default Overloads Property item(ByVal a1 As TK1) As Dictionary(Of TK2, TV)
        Get
            ' Reading with one key creates and stores an empty inner dictionary, so even a lookup
            ' adds the key.
            If Not Me.ContainsKey(a1) Then MyBase.Item(a1) = New Dictionary(Of TK2, TV)
            Return MyBase.Item(a1)
        End Get
        Set(ByVal value As Dictionary(Of TK2, TV))
            MyBase.Item(a1) = value
        End Set
    End Property

    Default Overloads Property item(ByVal a1 As TK1, ByVal a2 As TK2) As TV
        Get
            If (Not Me.ContainsKey(a1)) And Not Me.DefaultValue Is Nothing Then
                ' Reading a missing first key stores an empty inner dictionary as a side effect.
                MyBase.Item(a1) = New Dictionary(Of TK2, TV)
                Return Me.DefaultValue
            ElseIf (Not MyBase.Item(a1).ContainsKey(a2)) And Not Me.DefaultValue Is Nothing Then
                Return Me.DefaultValue
            End If
            Return MyBase.Item(a1)(a2)
        End Get
        Set(ByVal value As TV)
            If Not Me.ContainsKey(a1) Then
                MyBase.Item(a1) = New Dictionary(Of TK2, TV)
            End If
            MyBase.Item(a1)(a2) = value
        End Set
    End Property
    Public DefaultValue As TV = Nothing
    Sub New()

    End Sub
    Sub New(ByVal def As TV)
        Me.DefaultValue = def
    End Sub
End Class
Public Class Dic4(Of TK1, TK2, TK3, TV)
    Inherits Dictionary(Of TK1, Dictionary(Of TK2, Dictionary(Of TK3, TV)))
    Public DefaultValue As TV = Nothing
    Sub New()

    End Sub

    Sub New(ByVal def As TV)
        Me.DefaultValue = def
    End Sub

    '3キーDictionaryに4キーアクセス
    Default Overloads Property item(ByVal a1 As TK1, ByVal a2 As TK2, ByVal a3 As TK3) As TV
        Get
            If (Not Me.ContainsKey(a1)) And Not Me.DefaultValue Is Nothing Then
                ' As in Dic3, reading a missing first key also stores an empty level.
                Me(a1) = New Dictionary(Of TK2, Dictionary(Of TK3, TV))
                Return Me.defaultvalue
            ElseIf (Not Me(a1).ContainsKey(a2)) And Not Me.DefaultValue Is Nothing Then
                Return Me.defaultvalue
            ElseIf (Not Me(a1)(a2).ContainsKey(a3)) And Not Me.DefaultValue Is Nothing Then
                Return Me.defaultvalue
            Else
                Return MyBase.Item(a1)(a2)(a3)
            End If
        End Get
        Set(ByVal value As TV)
            ' A write builds each missing level in turn before it stores the value.
            If Not Me.ContainsKey(a1) Then
                Me(a1) = New Dictionary(Of TK2, Dictionary(Of TK3, TV))
            End If

            If Not Me(a1).ContainsKey(a2) Then
                Me(a1)(a2) = New Dictionary(Of TK3, TV)
            End If

            Me(a1)(a2)(a3) = value
        End Set
    End Property

End Class
