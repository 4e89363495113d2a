' Stand-in for the maker's framework Tortalix.Standard (not the real library): Data.DatabaseCommand,
' DatabaseParameter, DatabaseParameterCollection and DbDataType. A command only holds its text and
' parameters; DataOperator runs it.
Imports System.Collections.ObjectModel

Namespace Tortalix.Standard.Data

    ''' <summary>パラメータのデータ型.</summary>
    Public Enum DbDataType
        [String]
        VarChar
        [Char]
        Text
        LongVarChar
        [Integer]
        [Short]
        SmallInt
        TinyInt
        Bit
        [Double]
        Float
        [Decimal]
        Numeric
        Number
        Currency
        DateTime
        Timestamp
    End Enum

    ''' <summary>SQL のパラメータ (名前は "@Name" の形).</summary>
    Public Class DatabaseParameter

        Public Sub New(parameterName As String, dataType As DbDataType)
            Me.ParameterName = parameterName
            Me.DataType = dataType
        End Sub

        Public Property ParameterName As String
        Public Property DataType As DbDataType
        Public Property Value As Object

    End Class

    ''' <summary>コマンドのパラメータの並び (追加した順).</summary>
    Public Class DatabaseParameterCollection
        Inherits Collection(Of DatabaseParameter)

        ''' <summary>名前でパラメータを取得します (先頭の "@" は省略可, 大文字小文字は区別しない). 無ければ Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(parameterName As String) As DatabaseParameter
            Get
                Dim key As String = parameterName.TrimStart("@"c, "?"c)
                For Each parameter As DatabaseParameter In Me
                    If String.Equals(parameter.ParameterName.TrimStart("@"c, "?"c), key, StringComparison.OrdinalIgnoreCase) Then
                        Return parameter
                    End If
                Next
                Return Nothing
            End Get
        End Property

    End Class

    ''' <summary>SQL 文とそのパラメータ.</summary>
    Public Class DatabaseCommand

        Private ReadOnly _parameters As New DatabaseParameterCollection

        Public Property CommandType As CommandType = CommandType.Text
        Public Property CommandText As String = String.Empty

        Public ReadOnly Property Parameters As DatabaseParameterCollection
            Get
                Return _parameters
            End Get
        End Property

    End Class

End Namespace
