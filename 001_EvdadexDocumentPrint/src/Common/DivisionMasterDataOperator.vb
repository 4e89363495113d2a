Imports System.Text
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging

Namespace Global.Evdadex.Common.DataOperators

    ''' <summary>
    ''' 区分マスタ（ma_division）クラス
    ''' </summary>
    Public Class DivisionMasterDataOperator
        Inherits DataOperator

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="connectionName">接続名</param>
        Public Sub New(ByVal connectionName As String)
            MyBase.New(connectionName)
        End Sub

        ''' <summary>
        ''' コンストラクタ（接続・トランザクションを共有）
        ''' </summary>
        ''' <param name="source">データオペレーター</param>
        Public Sub New(ByVal source As DataOperator)
            ' Shares the source operator's connection and transaction.
            MyBase.New(source)
        End Sub

        ''' <summary>
        ''' 区分マスタを取得する
        ''' </summary>
        ''' <param name="identityId">識別ID（"1":地区補正、"2":工種）</param>
        ''' <param name="workDivision">作業区分</param>
        ''' <param name="effectiveDate">有効日 yyyy/MM/dd（空なら条件にしない）</param>
        ''' <param name="typeNumber">機種（空なら条件にしない）</param>
        ''' <param name="divisionNumber">区分番号（空なら条件にしない）</param>
        ''' <returns>区分データ（division_number, division_name ほか、区分番号順）</returns>
        Public Function GetDivisionMasterData(ByVal identityId As String, ByVal workDivision As String, ByVal effectiveDate As String,
                                              ByVal typeNumber As String, Optional ByVal divisionNumber As String = "") As DataTable

            Dim commandText As New StringBuilder
            commandText.Append(" Select * ")
            commandText.Append(" From ma_division ")
            ' identity_id and work_division are always filtered, even when empty. The remaining
            ' filters are optional.
            commandText.Append(" Where identity_id = ?IdentityId ")
            commandText.Append("   And work_division = ?WorkDivision ")

            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.Parameters.Clear()
            Me.SelectCommand.Parameters.Add(New DatabaseParameter("@IdentityId", DbDataType.VarChar) With {.Value = identityId})
            Me.SelectCommand.Parameters.Add(New DatabaseParameter("@WorkDivision", DbDataType.VarChar) With {.Value = workDivision})

            ' Optional filters are added in a fixed order: type, then division number, then date.
            ' Each parameter is added in the same order as its placeholder in the text.
            If Not String.IsNullOrEmpty(typeNumber) Then
                commandText.Append("   And type_number = ?TypeNumber ")
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@TypeNumber", DbDataType.VarChar) With {.Value = typeNumber})
            End If
            If Not String.IsNullOrEmpty(divisionNumber) Then
                commandText.Append("   And division_number = ?DivisionNumber ")
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@DivisionNumber", DbDataType.VarChar) With {.Value = divisionNumber})
            End If
            ' Both bounds get the same date, so a row matches when that day is within its apply
            ' period, with both ends inclusive.
            If Not String.IsNullOrEmpty(effectiveDate) Then
                commandText.Append("   And apply_date_start <= ?EffectiveDate ")
                commandText.Append("   And apply_date_end >= ?EffectiveDateEnd ")
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@EffectiveDate", DbDataType.VarChar) With {.Value = effectiveDate})
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@EffectiveDateEnd", DbDataType.VarChar) With {.Value = effectiveDate})
            End If
            commandText.Append(" Order by division_number ")

            Me.SelectCommand.CommandText = commandText.ToString()

            Dim data As New DataTable()
            ' A failure is logged with the command and then rethrown unchanged.
            Try
                Me.Fill(data)
            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw
            End Try

            Return data
        End Function

    End Class

End Namespace
