Imports System.Text
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.Entities

Namespace Global.Evdadex.Common.DataOperators

    ''' <summary>
    ''' コードデータマスタ（ma_code_data）クラス
    ''' </summary>
    Public Class CodeDataMasterDataOperator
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
            ' Shares the source operator's connection and transaction, so this query can run
            ' inside work that the source has already begun.
            MyBase.New(source)
        End Sub

        ''' <summary>
        ''' コードデータマスタを取得する
        ''' </summary>
        ''' <param name="ent">検索条件</param>
        ''' <returns>コードデータ（code_id, code_key 順）</returns>
        Public Function GetCodeDataMasterData(ByVal ent As CodeDataEntity) As DataTable
            ' Passes an empty array, so the query has only the entity's filters. With
            ' CodeDataEntity's defaults this selects the common-code rows for every code_id and
            ' code_key.
            Return GetCodeDataMasterData(ent, New String() {})
        End Function

        ''' <summary>
        ''' コードデータマスタを取得する
        ''' </summary>
        ''' <param name="ent">検索条件</param>
        ''' <param name="conditions">追加の条件（" And ..." の SQL 文）</param>
        ''' <returns>コードデータ（code_id, code_key 順）</returns>
        Public Function GetCodeDataMasterData(ByVal ent As CodeDataEntity, ByVal conditions As String()) As DataTable

            Dim commandText As New StringBuilder
            commandText.Append(" Select * ")
            commandText.Append(" From ma_code_data ")
            ' user_code and user_code_eda are always filtered and never skipped when empty, so the
            ' entity must carry both values. Its defaults of "000000000" and "00" select common
            ' codes.
            commandText.Append(" Where user_code = ?UserCode ")
            commandText.Append("   And user_code_eda = ?UserCodeEda ")

            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.Parameters.Clear()
            Me.SelectCommand.Parameters.Add(New DatabaseParameter("@UserCode", DbDataType.VarChar) With {.Value = ent.UserCode})
            Me.SelectCommand.Parameters.Add(New DatabaseParameter("@UserCodeEda", DbDataType.VarChar) With {.Value = ent.UserCodeEda})

            ' Each optional filter is added only when its entity property is non-empty, and its
            ' parameter is added in the same order its placeholder appears.
            If Not String.IsNullOrEmpty(ent.CodeId) Then
                commandText.Append("   And code_id = ?CodeId ")
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@CodeId", DbDataType.VarChar) With {.Value = ent.CodeId})
            End If
            If Not String.IsNullOrEmpty(ent.CodeKey) Then
                commandText.Append("   And code_key = ?CodeKey ")
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@CodeKey", DbDataType.VarChar) With {.Value = ent.CodeKey})
            End If
            ' The effective date bounds both ends of the apply period with the same value, both
            ' ends inclusive, so only rows valid on that day are returned.
            If Not String.IsNullOrEmpty(ent.EffectiveDate) Then
                commandText.Append("   And apply_date_start <= ?EffectiveDate ")
                commandText.Append("   And apply_date_end >= ?EffectiveDateEnd ")
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@EffectiveDate", DbDataType.VarChar) With {.Value = ent.EffectiveDate})
                Me.SelectCommand.Parameters.Add(New DatabaseParameter("@EffectiveDateEnd", DbDataType.VarChar) With {.Value = ent.EffectiveDate})
            End If
            ' Each extra condition is appended verbatim, in array order, after the built-in
            ' filters and before Order by. Each one must therefore start with a space and " And ",
            ' and it gets no bound parameter. Passing Nothing adds nothing.
            If conditions IsNot Nothing Then
                For Each condition As String In conditions
                    commandText.Append(condition)
                Next
            End If
            commandText.Append(" Order by code_id, code_key ")

            Me.SelectCommand.CommandText = commandText.ToString()

            Dim data As New DataTable()
            ' Errors are logged together with the failing command and rethrown as they are, so
            ' callers see the original exception.
            Try
                Me.Fill(data)
            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw
            End Try

            Return data
        End Function

    End Class

    ''' <summary>
    ''' コードマスタのコードID
    ''' </summary>
    Public NotInheritable Class CodeMasterKind
        ''' <summary>イメージアップ</summary>
        Public Const KJA01001 As String = "KJA01001"
        ''' <summary>建設退職共済</summary>
        Public Const KJA01003 As String = "KJA01003"
        ''' <summary>
        ''' Each constant's string value is the same as its own name.
        ''' </summary>
        Public Const KJA01007 As String = "KJA01007"
        Public Const KJP01001 As String = "KJP01001"
        Public Const KJP01002 As String = "KJP01002"
        Public Const KJP01004 As String = "KJP01004"
        Public Const KJP01005 As String = "KJP01005"
        Public Const KJP01006 As String = "KJP01006"

        ''' <summary>
        ''' The private constructor blocks instances; the class only holds constants.
        ''' </summary>
        Private Sub New()
        End Sub
    End Class

End Namespace
