' Reads rows of the kj_sekouchiwake_edit and kj_sekouchiwake_d_edit tables into DataTables for a
' contract, work category, type and construction number taken from an entity. Each query comes in
' three forms: fill a caller's table and return the row count, return a new table, or return only
' the count. The count form runs the fill form on a temporary table. Every method works on the
' single inherited SelectCommand. It sets the SQL text and then the parameters before calling
' Fill, so one instance must not run two of these calls at the same time.
Imports Evdadex.DocumentPrint.Data.Result
Imports Evdadex.DocumentPrint.Entities

Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Common

Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Operation
Imports System.Configuration
Imports System.Text
Namespace DataOperators
    ''' <summary>
    ''' 積算書工事内訳Editデータ操作用クラス
    ''' </summary>
    Public Class SekoUchiwakeDataOperator
        Inherits DataOperator

        'データベース接続が必要なコンストラクタはInternalにする
        Friend Sub New(ByVal connectionName As String)
            ' Hands the connection choice to DataOperator, which owns the connection and the
            ' SelectCommand reused by every method below.
            MyBase.New(connectionName)
        End Sub
        Friend Sub New(ByVal config As ConnectionStringSettings)
            MyBase.New(config)
        End Sub

#Region "kj_sekouchiwake_edit Methods"

        ''' <summary>
        ''' KjSekouchiwakeEditデータ取得
        ''' </summary>
        Friend Function FillKjSekoUchiwakeEdit(data As DataTable, ent As KjSekouchiwakeEditEntity) As Integer
            ' The text and the parameter list are both replaced on each call, so nothing from an
            ' earlier query on this instance carries over.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetKjSekoUchiwakeEditCommandText(ent)
            Me.SetKjSekoUchiwakeEditSQLParameter(Me.SelectCommand, ent)

            Dim rec As Integer = 0
            Try
                ' data is passed ByVal, so a table created here is not handed back to the caller,
                ' who receives only the row count.
                If data Is Nothing Then
                    data = New DataTable
                Else
                    ' When the base DataTableClear setting is true, rows already in the caller's
                    ' table are removed first. Otherwise they are left in place before Fill runs.
                    If MyBase.DataTableClear Then
                        data.Clear()
                    End If
                End If
                ' rec is whatever the base Fill returns. The count methods pass this value
                ' straight through as their result.
                rec = Me.Fill(data)

            Catch ex As Exception
                ' The failing command is logged together with the exception before it is rethrown,
                ' so callers still see the error.
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return rec
        End Function

        ''' <summary>
        ''' KjSekouchiwakeEditデータを取得します。
        ''' </summary>
        Friend Function GetKjSekoUchiwakeEditData(ent As KjSekouchiwakeEditEntity) As DataTable

            ' Same query as FillKjSekoUchiwakeEdit, but the rows go into a fresh table owned by
            ' the caller, and DataTableClear plays no part.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetKjSekoUchiwakeEditCommandText(ent)
            Me.SetKjSekoUchiwakeEditSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable
            Try
                ' The count returned by Fill is discarded, because the caller can read
                ' data.Rows.Count.
                Me.Fill(data)
            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' kj_sekouchiwake_editデータの件数を取得します
        ''' </summary>
        Friend Function GetKjSekoUchiwakeEditDataCount(ent As KjSekouchiwakeEditEntity) As Integer

            Dim count As Integer = 0
            Try
                Dim dt As New DataTable
                ' The count comes from running the full select and fetching every matching row
                ' into a throwaway table, not from a COUNT query.
                count = Me.FillKjSekoUchiwakeEdit(dt, ent)
                ' The temporary table exists only to receive rows for counting, so it is disposed
                ' once the number is known.
                dt.Dispose()

            Catch ex As Exception
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' SQL構築用関数
        ''' </summary>
        Private Function GetKjSekoUchiwakeEditCommandText(ent As KjSekouchiwakeEditEntity) As String
            ' Builds a fixed text. ent is not read here, and only the parameter values change
            ' between calls.
            Dim sql As New StringBuilder

            sql.Append(" select a.* ")
            sql.Append(" from kj_sekouchiwake_edit as a ")
            ' The seven placeholders, from ContractId to HiyoShubetsu, match the seven parameters
            ' that SetKjSekoUchiwakeEditSQLParameter adds, in the same order.
            sql.Append(" where a.contract_id = ?ContractId ")
            sql.Append(" and   a.work_kbn = ?WorkKbn ")
            sql.Append(" and   a.type_nbr = ?TypeNbr ")
            sql.Append(" and   a.kouji_nbr = ?KoujiNbr ")
            sql.Append(" and   a.common_code = ?CommonCode ")
            sql.Append(" and   a.taiwa_kumiawase = ?TaiwaKumiawase ")
            sql.Append(" and   a.hiyo_shubetsu = ?HiyoShubetsu ")
            ' Rows whose tokyo_tanka_flag is not 0 are never returned by this query, even when all
            ' seven keys match.
            sql.Append(" and   a.tokyo_tanka_flag = 0 ")


            Return sql.ToString()
        End Function

        ''' <summary>
        ''' パラメータ設定用関数
        ''' </summary>
        Private Sub SetKjSekoUchiwakeEditSQLParameter(ByRef command As DatabaseCommand, ent As KjSekouchiwakeEditEntity)
            ' Clearing first keeps parameters left by an earlier query on the shared SelectCommand
            ' from being sent with this one.
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKbn})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNbr})
            command.Parameters.Add(New DatabaseParameter("@CommonCode", DbDataType.VarChar) With {.Value = ent.CommonCode})
            ' TaiwaKumiawase is sent as Integer and HiyoShubetsu as Short, while the four key
            ' fields above are VarChar. Entity values must fit those types.
            command.Parameters.Add(New DatabaseParameter("@TaiwaKumiawase", DbDataType.Integer) With {.Value = ent.TaiwaKumiawase})
            command.Parameters.Add(New DatabaseParameter("@HiyoShubetsu", DbDataType.Short) With {.Value = ent.HiyoShubetsu})
        End Sub
#End Region

#Region "kj_sekouchiwake_d_edit Methods"

        ''' <summary>
        ''' kjSekoUchiwakeDEditデータ取得
        ''' </summary>
        Friend Function FillkjSekoUchiwakeDEdit(data As DataTable, ent As KjSekouchiwakeDEditEntity) As Integer
            ' Same pattern as the kj_sekouchiwake_edit group, but against the detail table, keyed
            ' by UchiwakeId instead of the seven-field key.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetkjSekoUchiwakeDEditCommandText(ent)
            Me.SetkjSekoUchiwakeDEditSQLParameter(Me.SelectCommand, ent)

            Dim rec As Integer = 0
            Try
                If data Is Nothing Then
                    data = New DataTable
                Else
                    If MyBase.DataTableClear Then
                        data.Clear()
                    End If
                End If
                rec = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                ' Unlike the kj_sekouchiwake_edit methods, this uses a bare Throw, which rethrows
                ' the exception with its original stack trace.
                Throw
            End Try

            Return rec
        End Function

        ''' <summary>
        ''' kjSekoUchiwakeEditDデータを取得します。
        ''' </summary>
        Friend Function GetkjSekoUchiwakeDEditData(ent As KjSekouchiwakeDEditEntity) As DataTable

            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetkjSekoUchiwakeDEditCommandText(ent)
            Me.SetkjSekoUchiwakeDEditSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable
            Try
                Me.Fill(data)
            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw
            End Try

            Return data

        End Function

        ''' <summary>
        ''' kjSekoUchiwakeEditDデータの件数を取得します
        ''' </summary>
        Friend Function GetkjSekoUchiwakeDEditDataCount(ent As KjSekouchiwakeDEditEntity) As Integer

            Dim count As Integer = 0
            Try
                Dim dt As New DataTable
                ' The result is the value FillkjSekoUchiwakeDEdit returns, so DataTableClear does
                ' not affect it because the table is always new.
                count = Me.FillkjSekoUchiwakeDEdit(dt, ent)
                dt.Dispose()

            Catch ex As Exception
                ' A bare Throw passes the exception up unchanged. Logging has already happened
                ' inside FillkjSekoUchiwakeDEdit.
                Throw
            End Try

            Return count
        End Function

        ''' <summary>
        ''' SQL構築用関数
        ''' </summary>
        Private Function GetkjSekoUchiwakeDEditCommandText(ent As KjSekouchiwakeDEditEntity) As String
            ' There is no flag filter here, so every detail row for the five keys is returned.
            Dim sql As New StringBuilder

            sql.Append(" select a.* ")
            sql.Append(" from kj_sekouchiwake_d_edit as a ")
            sql.Append(" where a.contract_id = ?ContractId ")
            sql.Append(" and   a.work_kbn = ?WorkKbn ")
            sql.Append(" and   a.type_nbr = ?TypeNbr ")
            sql.Append(" and   a.kouji_nbr = ?KoujiNbr ")
            ' With four key values plus UchiwakeId, only the detail rows of that one breakdown
            ' entry come back.
            sql.Append(" and   a.uchiwake_id = ?UchiwakeId ")


            Return sql.ToString()
        End Function

        ''' <summary>
        ''' パラメータ設定用関数
        ''' </summary>
        Private Sub SetkjSekoUchiwakeDEditSQLParameter(ByRef command As DatabaseCommand, ent As KjSekouchiwakeDEditEntity)
            ' Five parameters are added in placeholder order. UchiwakeId is typed Short, and the
            ' rest are VarChar.
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKbn})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNbr})
            ' UchiwakeId is the only key that separates this query from the all-rows detail query
            ' below.
            command.Parameters.Add(New DatabaseParameter("@UchiwakeId", DbDataType.Short) With {.Value = ent.UchiwakeId})

        End Sub
#End Region

#Region "全件取得 kj_sekouchiwake_edit Methods"

        ''' <summary>
        ''' 全件表示 KjSekouchiwakeEditデータ取得
        ''' </summary>
        Friend Function AllFillKjSekoUchiwakeEdit(data As DataTable, ent As KjSekouchiwakeEditEntity) As Integer
            ' Same flow as FillKjSekoUchiwakeEdit, but only the first four keys filter the rows,
            ' so every breakdown row of the construction number is returned.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = AllGetKjSekoUchiwakeEditCommandText(ent)
            Me.AllSetKjSekoUchiwakeEditSQLParameter(Me.SelectCommand, ent)

            Dim rec As Integer = 0
            Try
                If data Is Nothing Then
                    data = New DataTable
                Else
                    If MyBase.DataTableClear Then
                        data.Clear()
                    End If
                End If
                ' The count covers all rows for the four keys, whatever their common_code,
                ' taiwa_kumiawase, hiyo_shubetsu or tokyo_tanka_flag values.
                rec = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return rec
        End Function

        ''' <summary>
        ''' 全件取得 KjSekouchiwakeEditデータを取得します。
        ''' </summary>
        Friend Function AllGetKjSekoUchiwakeEditData(ent As KjSekouchiwakeEditEntity) As DataTable

            ' The caller receives a new table holding the full result, sorted by uchiwake_id.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = AllGetKjSekoUchiwakeEditCommandText(ent)
            Me.AllSetKjSekoUchiwakeEditSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable
            Try
                Me.Fill(data)
            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' 全件取得 kj_sekouchiwake_editデータの件数を取得します
        ''' </summary>
        Friend Function AllGetKjSekoUchiwakeEditDataCount(ent As KjSekouchiwakeEditEntity) As Integer

            Dim count As Integer = 0
            Try
                Dim dt As New DataTable
                ' The count is taken by running the ordered all-rows query, so sorting happens
                ' even though only the number is used.
                count = Me.AllFillKjSekoUchiwakeEdit(dt, ent)
                dt.Dispose()

            Catch ex As Exception
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 全件取得 SQL構築用関数
        ''' </summary>
        Private Function AllGetKjSekoUchiwakeEditCommandText(ent As KjSekouchiwakeEditEntity) As String
            ' Unlike GetKjSekoUchiwakeEditCommandText, there is no tokyo_tanka_flag condition
            ' here, so flagged rows are included.
            Dim sql As New StringBuilder

            sql.Append(" select a.* ")
            sql.Append(" from kj_sekouchiwake_edit as a ")
            sql.Append(" where a.contract_id = ?ContractId ")
            sql.Append(" and   a.work_kbn = ?WorkKbn ")
            sql.Append(" and   a.type_nbr = ?TypeNbr ")
            sql.Append(" and   a.kouji_nbr = ?KoujiNbr ")
            ' The result is sorted by uchiwake_id, so callers can walk the breakdown in id order.
            ' With ids 3, 1, 2 stored, rows come back as 1, 2, 3.
            sql.Append(" order by uchiwake_id ")


            Return sql.ToString()
        End Function

        ''' <summary>
        ''' 全件取得 パラメータ設定用関数
        ''' </summary>
        Private Sub AllSetKjSekoUchiwakeEditSQLParameter(ByRef command As DatabaseCommand, ent As KjSekouchiwakeEditEntity)
            ' Only the four shared keys are sent. Any other fields set on ent are ignored by this
            ' query.
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKbn})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNbr})
        End Sub
#End Region

#Region "全行取得 kj_sekouchiwake_d_edit Methods"

        ''' <summary>
        ''' 全行取得 kjSekoUchiwakeDEditデータ取得
        ''' </summary>
        Friend Function AllFillkjSekoUchiwakeDEdit(data As DataTable, ent As KjSekouchiwakeDEditEntity) As Integer
            ' Loads every detail row for the four keys, across all uchiwake_id values.
            ' DataTableClear decides whether the caller's old rows are removed first.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = AllGetkjSekoUchiwakeDEditCommandText(ent)
            Me.AllSetkjSekoUchiwakeDEditSQLParameter(Me.SelectCommand, ent)

            Dim rec As Integer = 0
            Try
                If data Is Nothing Then
                    data = New DataTable
                Else
                    If MyBase.DataTableClear Then
                        data.Clear()
                    End If
                End If
                rec = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return rec
        End Function

        ''' <summary>
        ''' 全行取得 kjSekoUchiwakeEditDataを取得します。
        ''' </summary>
        Friend Function AllGetkjSekoUchiwakeDEditData(ent As KjSekouchiwakeDEditEntity) As DataTable

            ' This returns a new table with all detail rows, ordered by breakdown and then by
            ' detail id.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = AllGetkjSekoUchiwakeDEditCommandText(ent)
            Me.AllSetkjSekoUchiwakeDEditSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable
            Try
                Me.Fill(data)
            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' 全行取得 kjSekoUchiwakeEditDataの件数を取得します
        ''' </summary>
        Friend Function AllGetkjSekoUchiwakeDEditDataCount(ent As KjSekouchiwakeDEditEntity) As Integer

            Dim count As Integer = 0
            Try
                Dim dt As New DataTable
                ' The count equals every detail row under the four keys, counted after fetching
                ' all of them.
                count = Me.AllFillkjSekoUchiwakeDEdit(dt, ent)
                dt.Dispose()

            Catch ex As Exception
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 全行取得 SQL構築用関数
        ''' </summary>
        Private Function AllGetkjSekoUchiwakeDEditCommandText(ent As KjSekouchiwakeDEditEntity) As String
            ' No UchiwakeId filter is applied, so detail rows from every breakdown entry are
            ' returned together.
            Dim sql As New StringBuilder

            sql.Append(" select a.* ")
            sql.Append(" from kj_sekouchiwake_d_edit as a ")
            sql.Append(" where a.contract_id = ?ContractId ")
            sql.Append(" and   a.work_kbn = ?WorkKbn ")
            sql.Append(" and   a.type_nbr = ?TypeNbr ")
            sql.Append(" and   a.kouji_nbr = ?KoujiNbr ")
            ' Sorted by breakdown and then by detail id. Stored pairs (2,1), (1,2), (1,1) come
            ' back as (1,1), (1,2), (2,1), which keeps each entry's details together.
            sql.Append(" order by uchiwake_id, uchiwake_shosai_id ")


            Return sql.ToString()
        End Function

        ''' <summary>
        ''' 全行取得 パラメータ設定用関数
        ''' </summary>
        Private Sub AllSetkjSekoUchiwakeDEditSQLParameter(ByRef command As DatabaseCommand, ent As KjSekouchiwakeDEditEntity)
            ' These are the same four parameters as the all-rows edit query, so UchiwakeId on the
            ' entity has no effect here.
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKbn})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNbr})

        End Sub
#End Region
    End Class
End Namespace
