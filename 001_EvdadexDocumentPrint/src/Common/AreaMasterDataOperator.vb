Imports System.Text
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging

Namespace Global.Evdadex.Common.DataOperators

    ''' <summary>
    ''' 地区マスタ（ma_area）クラス
    ''' </summary>
    Public Class AreaMasterDataOperator
        Inherits DataOperator

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="connectionName">接続名</param>
        Public Sub New(ByVal connectionName As String)
            ' Creates the operator on the named connection; every query below runs through the
            ' base class's SelectCommand and Fill.
            MyBase.New(connectionName)
        End Sub

        ''' <summary>
        ''' 地区マスタを取得する
        ''' </summary>
        ''' <param name="prefecturesCode">都道府県コード</param>
        ''' <param name="effectiveDate">有効日 yyyy/MM/dd（空なら条件にしない）</param>
        ''' <param name="areaCode">地区コード（空なら条件にしない）</param>
        ''' <param name="areaCodeFrom">呼び出し元はすべて空を渡す（条件にしない）</param>
        ''' <param name="areaCodeTo">呼び出し元はすべて空を渡す（条件にしない）</param>
        ''' <returns>地区データ（area_code, area_name ほか、地区コード順）</returns>
        Public Function GetAreaMasterData(ByVal prefecturesCode As String, ByVal effectiveDate As String, ByVal areaCode As String,
                                          ByVal areaCodeFrom As String, ByVal areaCodeTo As String) As DataTable

            ' The query is built in pieces: prefectures_code is always filtered, and the other
            ' filters are added only when their argument is non-empty. areaCodeFrom and areaCodeTo
            ' never reach the query.
            Dim commandText As New StringBuilder
            commandText.Append(" Select * ")
            commandText.Append(" From ma_area ")
            commandText.Append(" Where prefectures_code = ?PrefecturesCode ")

            Me.SelectCommand.CommandType = CommandType.Text
            ' Clears parameters left on this operator's SelectCommand by an earlier call, so only
            ' the ones added below are bound.
            Me.SelectCommand.Parameters.Clear()
            Me.SelectCommand.Parameters.Add(New DatabaseParameter("@PrefecturesCode", DbDataType.VarChar) With {.Value = prefecturesCode})

            ' Parameters are added in the same order their placeholders appear in the text:
            ' prefecture, then area code, then the two date bounds.
            If Not String.IsNullOrEmpty(areaCode) Then
                commandText.Append("   And area_code = ?AreaCode ")
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@AreaCode", DbDataType.VarChar) With {.Value = areaCode})
            End If
            ' Both bounds get the same date, so a row matches when that day lies inside its apply
            ' period, with both ends inclusive. For example, 2024/04/01 matches a row whose period
            ' starts on that day. A Nothing or empty date leaves the period unchecked.
            If Not String.IsNullOrEmpty(effectiveDate) Then
                commandText.Append("   And apply_date_start <= ?EffectiveDate ")
                commandText.Append("   And apply_date_end >= ?EffectiveDateEnd ")
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@EffectiveDate", DbDataType.VarChar) With {.Value = effectiveDate})
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@EffectiveDateEnd", DbDataType.VarChar) With {.Value = effectiveDate})
            End If
            commandText.Append(" Order by area_code ")

            Me.SelectCommand.CommandText = commandText.ToString()

            Dim data As New DataTable()
            ' A failed Fill is logged with the command, including its text and parameters, and
            ' then rethrown unchanged with Throw, so the caller still receives the original
            ' exception.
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
