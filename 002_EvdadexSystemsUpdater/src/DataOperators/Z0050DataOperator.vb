' Builds and runs the SQL for an update process: it reads the update, delete, alteration and
' program-version management tables, selects master rows changed within a date window, and
' inserts, updates or deletes rows in tables named at run time. Every operation follows one
' pattern. A private ...CommandText function assembles the statement text, and a matching
' ...SQLParameter routine clears and refills the parameter list. A Friend method then loads both
' into one of the base class's shared SelectCommand, InsertCommand, UpdateCommand or DeleteCommand
' objects and calls Fill, InsertData, UpdateData or DeleteData. Queries come in threes: Fill...
' loads a caller's table, Get...Data returns a new table, and Get...DataCount fills a scratch
' table only to return its row count. Failures are logged with the failing command and rethrown,
' and parameter types for row-driven statements come from GetColumnDatabaseType.
Imports Tortalix.Standard
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports System.Configuration
Imports System.Data
Imports System.Text
Namespace DataOperators
#Region "Z0050データオペレータクラス"
''' <summary>
''' Each Friend method stores its statement on one of the base class's four shared commands before
''' running it, so the command keeps the last text and parameter list used. The catch blocks hand
''' that same object to Logging.Logger.WriteError. Two statements should therefore not run through
''' one instance at the same time.
''' </summary>
Public Class Z0050DataOperator
    Inherits DataOperator
#Region "コンストラクタ"
    ''' <summary>
    ''' 新規インスタンスを生成します.
    ''' </summary>
    Friend Sub New()
    End Sub
    ''' <summary>
    ''' 接続文字列を示す識別子を指定して新規インスタンスを生成します.
    ''' </summary>
    Friend Sub New(connectionName As String)
        MyBase.New(connectionName)
        ' AddWithKey makes the fill bring over primary key information along with the columns, so
        ' a filled table can expose Table.PrimaryKey, which SetTargetMasterSQLParameter turns into
        ' WHERE parameters.
        Me.MissingSchemaAction = MissingSchemaAction.AddWithKey
        ' Switches off the base class's IsRecordToLog setting for instances built from a
        ' connection name.
        Me.IsRecordToLog = False
    End Sub
    ''' <summary>
    ''' 接続文字列の設定情報を指定して新規インスタンスを生成します.
    ''' </summary>
    Friend Sub New(config As ConnectionStringSettings)
        MyBase.New(config)
        ' Same two settings as the connection-name constructor, applied after the base class has
        ' taken the configuration entry.
        Me.MissingSchemaAction = MissingSchemaAction.AddWithKey
        Me.IsRecordToLog = False
    End Sub
    ''' <summary>
    ''' 既存インスタンスを複製します.
    ''' </summary>
    Friend Sub New(source As DataOperator)
        MyBase.New(source)
        ' These are set after MyBase.New(source), so they win over whatever the source instance
        ' carried for the same two properties.
        Me.MissingSchemaAction = MissingSchemaAction.AddWithKey
        Me.IsRecordToLog = False
    End Sub
#End Region
#Region "Publicメソッド"
#Region "マスタ更新管理マスタ"
    ''' <summary>更新管理マスタを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillMasterUpdateManagement(data As DataTable) As Integer
        ' The command is set up before the Try, so an exception while assigning the text or
        ' parameters skips the logging in the catch below and reaches the caller directly.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetMasterUpdateManagementCommandText()
            SetMasterUpdateManagementSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Try
            ' When data is Nothing, a fresh local table receives the rows. The parameter is ByVal,
            ' so the caller's variable stays Nothing and only the returned count is usable.
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            ' result is the row count reported by the base class's Fill for this query.
            result = Fill(data)
        Catch ex As Exception
            ' Logs the exception together with the command that was running, so the log shows the
            ' failing SQL text, then rethrows so the caller still sees the failure.
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>更新管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetMasterUpdateManagementData() As DataTable
        ' Same preparation as FillMasterUpdateManagement, but DataTableClear plays no part: rows
        ' always go into a table created here, and the Fill count held in result is not returned.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetMasterUpdateManagementCommandText()
            SetMasterUpdateManagementSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        ' A new table is made on each call, so rows from earlier calls never mix in, and the
        ' caller owns and disposes the returned table.
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>更新管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetMasterUpdateManagementDataCount() As Integer
        ' Reuses FillMasterUpdateManagement with a scratch table purely to count the rows; that
        ' method already logs a failure, so the catch here only rethrows.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillMasterUpdateManagement(data)
            ' The rows are not needed once counted, so the scratch table is released straight
            ' away.
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary>更新管理マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetMasterUpdateManagementCommandText() As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        ' Selects all columns and all rows of ma_update_management, sorted by master_id; nothing
        ' is filtered, so the statement needs no parameters.
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append("From ma_update_management ")
        '------ ORDER BY ------
        sql.Append("Order by master_id")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetMasterUpdateManagementSQLParameter(ByRef command As DatabaseCommand)
        ' There are no placeholders, but the list is still cleared because SelectCommand is shared
        ' and may hold parameters from the previous query run on this instance.
        command.Parameters.Clear()
    End Sub
#End Region
#Region "削除管理マスタ"
    ''' <summary>削除管理マスタを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillMasterDeleteManagement(data As DataTable) As Integer
        ' Loads a summary of ma_delete_management rather than its rows: one row per master_id with
        ' its latest update_date, as built in GetMasterDeleteManagementCommandText.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetMasterDeleteManagementCommandText()
            SetMasterDeleteManagementSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>削除管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetMasterDeleteManagementData() As DataTable
        ' Returns the same per-master summary in a new table whose columns are master_id and
        ' max_update_date.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetMasterDeleteManagementCommandText()
            SetMasterDeleteManagementSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>削除管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetMasterDeleteManagementDataCount() As Integer
        ' Because the query groups by master_id, this counts the distinct master IDs present in
        ' ma_delete_management, not its raw rows.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillMasterDeleteManagement(data)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary>削除管理マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetMasterDeleteManagementCommandText() As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        sql.Append("Select ")
        ' Max with Group by collapses each master_id to one row carrying its newest stamp. Stored
        ' rows (A, d1), (A, d3), (B, d2) with d1 < d3 give (A, d3) and (B, d2), with the date
        ' under the alias max_update_date.
        sql.Append("	master_id, Max(update_date) As max_update_date ")
        '------ FROM ------
        sql.Append("From ma_delete_management ")
        '------ GROUP BY ------
        sql.Append("Group by master_id ")
        '------ ORDER BY ------
        sql.Append("Order by master_id ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetMasterDeleteManagementSQLParameter(ByRef command As DatabaseCommand)
        command.Parameters.Clear()
    End Sub
#End Region
#Region "各種変更管理データ"
    ''' <summary>各種変更管理データを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillCloudVariousAlterManager(data As DataTable, ByVal lastAttachManagementId As Integer) As Integer
        ' Loads ma_various_alter_manager rows whose management_id is greater than
        ' lastAttachManagementId, in ascending management_id order; the ID becomes the single
        ' bound parameter.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetCloudVariousAlterManagerCommandText(lastAttachManagementId)
            SetCloudVariousAlterManagerSQLParameter(SelectCommand, lastAttachManagementId)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>各種変更管理データを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetCloudVariousAlterManagerData(ByVal lastAttachManagementId As Integer) As DataTable
        ' Same query as FillCloudVariousAlterManager, returned in a new table instead of being
        ' filled into the caller's.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetCloudVariousAlterManagerCommandText(lastAttachManagementId)
            SetCloudVariousAlterManagerSQLParameter(SelectCommand, lastAttachManagementId)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>各種変更管理データを取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetCloudVariousAlterManagerDataCount(ByVal lastAttachManagementId As Integer) As Integer
        ' Counts the rows above the given ID; 0 means no stored management_id exceeds it.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillCloudVariousAlterManager(data, lastAttachManagementId)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary>各種変更管理データを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetCloudVariousAlterManagerCommandText(ByVal lastAttachManagementId As Integer) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        ' The strict greater-than leaves out the given ID itself. With lastAttachManagementId 5
        ' and stored IDs 4, 5, 6, 7, the result is 6 then 7; passing the highest stored ID returns
        ' nothing.
        sql.Append("Select mvam.* ")
        '------ FROM ------
        sql.Append("From ma_various_alter_manager mvam ")
        '------ WHERE ------
        sql.Append("Where mvam.management_id > ?ManagementId ")
        '------ ORDER BY ------
        sql.Append("Order by mvam.management_id ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="lastAttachManagementId">最終適用版数管理ID</param>
    Private Sub SetCloudVariousAlterManagerSQLParameter(ByRef command As DatabaseCommand, ByVal lastAttachManagementId As Integer)
        ' Cleared first so that @ManagementId, the value for the one ?ManagementId placeholder, is
        ' the only parameter on the shared command.
        command.Parameters.Clear()
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@ManagementId", DbDataType.VarChar) With {.Value = lastAttachManagementId})
    End Sub
#End Region
#Region "ウイNx本ページバージョン管理マスタ"
    ''' <summary>PGバージョン管理マスタを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillCloudProgramVersionMaster(data As DataTable, Optional isUpdateTargeOnly As Boolean = False) As Integer
        ' With isUpdateTargeOnly True, only rows whose version_update_flg is '1' are loaded; with
        ' the default False, every row of ma_pg_version_manager comes back. Either way the rows
        ' are ordered by management_id.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetCloudProgramVersionMasterCommandText(isUpdateTargeOnly)
            SetCloudProgramVersionMasterSQLParameter(SelectCommand, isUpdateTargeOnly)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>PGバージョン管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetCloudProgramVersionMasterData(Optional isUpdateTargeOnly As Boolean = False) As DataTable
        ' Returns the flag-filtered or full program-version list in a new table, passing the flag
        ' on exactly as the Fill variant does.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetCloudProgramVersionMasterCommandText(isUpdateTargeOnly)
            SetCloudProgramVersionMasterSQLParameter(SelectCommand, isUpdateTargeOnly)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>PGバージョン管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetCloudProgramVersionMasterDataCount(Optional isUpdateTargeOnly As Boolean = False) As Integer
        ' Passes the flag through, so the count equals the row count of
        ' GetCloudProgramVersionMasterData for the same argument.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillCloudProgramVersionMaster(data, isUpdateTargeOnly)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary> PGバージョン管理マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetCloudProgramVersionMasterCommandText(Optional isUpdateTargeOnly As Boolean = False) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append("From ma_pg_version_manager ")
        '------ WHERE ------
        If isUpdateTargeOnly Then
            ' The filter value is a literal, so both forms of the statement run with an empty
            ' parameter list and the setter has nothing to add for either flag value.
            sql.Append("Where version_update_flg = '1' ")
        End If
        '------ ORDER BY ------
        sql.Append("Order by management_id ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetCloudProgramVersionMasterSQLParameter(ByRef command As DatabaseCommand, Optional isUpdateTargeOnly As Boolean = False)
        command.Parameters.Clear()
    End Sub
#End Region
#Region "各種変更管理情報"
    ''' <summary>ローカルの各種変更管理情報の最大管理IDを持つ行を取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillLocalVariousAlterManager(data As DataTable) As Integer
        ' Loads at most one row: the ma_various_alter_manager entry with the highest
        ' management_id, or no row when the table is empty.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetLocalVariousAlterManagerCommandText()
            SetLocalVariousAlterManagerSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>ローカルの各種変更管理を取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetLocalVariousAlterManagerData() As DataTable
        ' Returns a table with zero or one row, so callers need to check Rows.Count before reading
        ' its management_id.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetLocalVariousAlterManagerCommandText()
            SetLocalVariousAlterManagerSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>ローカルの各種変更管理を取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetLocalVariousAlterManagerDataCount() As Integer
        ' Because the query is capped by Top 1, this returns 1 when ma_various_alter_manager holds
        ' any row and 0 when it is empty, never the table's full size.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillLocalVariousAlterManager(data)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary> ローカルの各種変更管理取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetLocalVariousAlterManagerCommandText() As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        ' Top 1 combined with the descending order keeps only the largest management_id: for
        ' stored IDs 3, 8 and 5, the single row returned is the one with 8.
        sql.Append("Select Top 1 mvam.* ")
        '------ FROM ------
        sql.Append("From ma_various_alter_manager mvam ")
        '------ ORDER BY ------
        sql.Append("Order by mvam.management_id Desc ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetLocalVariousAlterManagerSQLParameter(ByRef command As DatabaseCommand)
        command.Parameters.Clear()
    End Sub
    ''' <summary>データを追加します.
    ''' </summary>
    ''' <param name="row">登録したい情報が格納された行</param>
    ''' <returns>追加した行数(エラーの場合、負の数)</returns>
    Friend Function InsertVariousAlterManagementData(ByVal row As DataRow) As Integer
        ' Writes one ma_various_alter_manager row from the given DataRow, which must have all nine
        ' columns named in the insert. The DataRow indexer throws for a missing column name while
        ' the parameters are being built, before the Try.
        With InsertCommand
            .CommandType = CommandType.Text
            .CommandText = GetInsertVariousAlterManagementDataCommandText(row)
            SetInsertVariousAlterManagementDataSQLParameter(InsertCommand, row)
        End With
        Dim result As Integer = 0
        Try
            result = InsertData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, InsertCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary> データを追加するためのSQL文を取得します.
    ''' </summary>
    ''' <param name="row">登録したい情報が格納された行</param>
    ''' <returns>Insert 文のテキスト</returns>
    Private Function GetInsertVariousAlterManagementDataCommandText(ByVal row As DataRow) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        ' The column list, the placeholder list and the order in which the setter adds parameters
        ' all follow the same sequence; changing one of them means changing the other two to
        ' match.
        sql.Append("Insert Into ma_various_alter_manager (")
        '------ 列一覧情報 ------
        sql.Append("	management_id, definition_date, definition_outline, definition_type, file_name, ")
        sql.Append("	insert_date, insert_id, update_date, update_id ")
        sql.Append(") Values (")
        '------ パラメータ設定行 ------
        sql.Append("	?ManagementId, ?DefinitionDate, ?DefinitionOutline, ?DefinitionType, ?FileName, ")
        sql.Append("	?InsertDate, ?InsertId, ?UpdateDate, ?UpdateId ")
        sql.Append(")")

        Return sql.ToString
    End Function
    ''' <summary>INSERT 文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="row"></param>
    ''' <remarks></remarks>
    Private Sub SetInsertVariousAlterManagementDataSQLParameter(ByRef command As DatabaseCommand, ByVal row As DataRow)
        command.Parameters.Clear()
        '------ パラメータ設定行 ------
        command.Parameters.Add(New DatabaseParameter("@ManagementId", DbDataType.Integer) With {.Value = Parse.ToInteger(row("management_id"), False)})
        command.Parameters.Add(New DatabaseParameter("@DefinitionDate", DbDataType.Char) With {.Value = Parse.ToString(row("definition_date"), False)})
        command.Parameters.Add(New DatabaseParameter("@DefinitionOutline", DbDataType.VarChar) With {.Value = Parse.ToString(row("definition_outline"), False).Trim})
        command.Parameters.Add(New DatabaseParameter("@DefinitionType", DbDataType.VarChar) With {.Value = Parse.ToString(row("definition_type"), False).Trim})
        command.Parameters.Add(New DatabaseParameter("@FileName", DbDataType.VarChar) With {.Value = Parse.ToString(row("file_name"), False).Trim})
        ' insert_date and update_date are passed as the raw row values without conversion, so the
        ' stored stamps are those of the source row, not the time of this insert.
        command.Parameters.Add(New DatabaseParameter("@InsertDate", DbDataType.DateTime) With {.Value = row("insert_date")})
        command.Parameters.Add(New DatabaseParameter("@InsertId", DbDataType.VarChar) With {.Value = Parse.ToString(row("insert_id"), False)})
        command.Parameters.Add(New DatabaseParameter("@UpdateDate", DbDataType.DateTime) With {.Value = row("update_date")})
        command.Parameters.Add(New DatabaseParameter("@UpdateId", DbDataType.VarChar) With {.Value = Parse.ToString(row("update_id"), False)})
    End Sub
#End Region
#Region "ローカルPGバージョン管理マスタ"
    ''' <summary>ローカルのPGバージョン管理マスタを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillLocalProgramVersionMaster(data As DataTable) As Integer
        ' Loads every ma_pg_version_manager row in management_id order, with no flag filter and no
        ' parameters.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetLocalProgramVersionMasterCommandText()
            SetLocalProgramVersionMasterSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary> ローカルのPGバージョン管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetLocalProgramVersionMasterData() As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetLocalProgramVersionMasterCommandText()
            SetLocalProgramVersionMasterSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary> ローカルのPGバージョン管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetLocalProgramVersionMasterDataCount() As Integer
        ' Total number of rows in ma_pg_version_manager.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillLocalProgramVersionMaster(data)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary> ローカルのPGバージョン管理マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetLocalProgramVersionMasterCommandText() As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        ' Same text that GetCloudProgramVersionMasterCommandText produces with its flag off, built
        ' separately here.
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append("From ma_pg_version_manager ")
        '------ ORDER BY ------
        sql.Append("Order by management_id ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetLocalProgramVersionMasterSQLParameter(ByRef command As DatabaseCommand)
        command.Parameters.Clear()
    End Sub
    ''' <summary>ローカルのPGバージョン管理マスタを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillLocalProgramVersionMasterToRecode(data As DataTable, info As ModuleInformaion) As Integer
        ' Narrows ma_pg_version_manager to the rows whose module_name equals info.ModuleName,
        ' sorted by management_id.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetLocalProgramVersionMasterToRecodeCommandText(info)
            SetLocalProgramVersionMasterToRecodeSQLParameter(SelectCommand, info)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary> ローカルのPGバージョン管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetLocalProgramVersionMasterToRecodeData(info As ModuleInformaion) As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetLocalProgramVersionMasterToRecodeCommandText(info)
            SetLocalProgramVersionMasterToRecodeSQLParameter(SelectCommand, info)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary> ローカルのPGバージョン管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetLocalProgramVersionMasterToRecodeDataCount(info As ModuleInformaion) As Integer
        ' Number of stored rows with info.ModuleName as module_name; 0 means the module has no row
        ' yet.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillLocalProgramVersionMasterToRecode(data, info)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary> ローカルのPGバージョン管理マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetLocalProgramVersionMasterToRecodeCommandText(info As ModuleInformaion) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append("From ma_pg_version_manager ")
        '------ WHERE ------
        sql.Append("Where module_name = ?ModuleName ")
        '------ ORDER BY ------
        sql.Append("Order by management_id ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetLocalProgramVersionMasterToRecodeSQLParameter(ByRef command As DatabaseCommand, info As ModuleInformaion)
        ' After clearing, @ModuleName is the single parameter, bound from info.ModuleName for the
        ' one placeholder in the WHERE clause.
        command.Parameters.Clear()
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@ModuleName", DbDataType.VarChar) With {.Value = info.ModuleName})
    End Sub
    ''' <summary>PGバージョン管理マスタを追加します.
    ''' </summary>
    ''' <param name="info">登録したい情報が格納されたオブジェクト</param>
    ''' <returns>追加した行数(エラーの場合、負の数)</returns>
    Friend Function InsertLocalProgramVersionMaster(ByVal info As ModuleInformaion) As Integer
        ' Adds one ma_pg_version_manager row built from info; the two audit IDs come from the
        ' login user rather than from info.
        With InsertCommand
            .CommandType = CommandType.Text
            .CommandText = GetInsertLocalProgramVersionMasterCommandText(info)
            SetInsertLocalProgramVersionMasterSQLParameter(InsertCommand, info)
        End With
        Dim result As Integer = 0
        Try
            result = InsertData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, InsertCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary> PGバージョン管理マスタを追加するためのSQL文を取得します.
    ''' </summary>
    ''' <returns>Insert 文のテキスト</returns>
    Private Function GetInsertLocalProgramVersionMasterCommandText(info As ModuleInformaion) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        sql.Append("Insert Into ma_pg_version_manager (")
        '------ 列一覧情報 ------
        sql.Append("	management_id, program_name, module_name, version, program_division, version_update_flg, ")
        sql.Append("	insert_id, update_id ")
        sql.Append(") Values (")
        '------ パラメータ設定行 ------
        sql.Append("	?ManagementId, ?ProgramName, ?ModuleName, ?Version, ?ProgramDivision, ?VersionUpdateFlg, ")
        sql.Append("	?InsertId, ?UpdateId ")
        sql.Append(")")

        Return sql.ToString
    End Function
    ''' <summary>INSERT 文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="info"></param>
    ''' <remarks></remarks>
    Private Sub SetInsertLocalProgramVersionMasterSQLParameter(ByRef command As DatabaseCommand, info As ModuleInformaion)
        command.Parameters.Clear()

        ' Eight parameters are added in placeholder order. version is mapped from ModuleVersion,
        ' program_division from ProgramType and version_update_flg from ModuleVersionUpdateFlg.
        command.Parameters.Add(New DatabaseParameter("@ManagementId", DbDataType.Integer) With {.Value = info.ManagementId})
        command.Parameters.Add(New DatabaseParameter("@ProgramName", DbDataType.VarChar) With {.Value = info.ProgramName})
        command.Parameters.Add(New DatabaseParameter("@ModuleName", DbDataType.VarChar) With {.Value = info.ModuleName})
        command.Parameters.Add(New DatabaseParameter("@Version", DbDataType.VarChar) With {.Value = info.ModuleVersion})
        command.Parameters.Add(New DatabaseParameter("@ProgramDivision", DbDataType.VarChar) With {.Value = info.ProgramType})
        command.Parameters.Add(New DatabaseParameter("@VersionUpdateFlg", DbDataType.Char) With {.Value = info.ModuleVersionUpdateFlg})
        ' Both audit IDs read EvdadexEnvironment.LoginUserId at the moment the parameters are
        ' built.
        command.Parameters.Add(New DatabaseParameter("@InsertId", DbDataType.VarChar) With {.Value = Evdadex.Common.EvdadexEnvironment.LoginUserId})
        command.Parameters.Add(New DatabaseParameter("@UpdateId", DbDataType.VarChar) With {.Value = Evdadex.Common.EvdadexEnvironment.LoginUserId})
    End Sub
    ''' <summary>PGバージョン管理マスタを更新します.
    ''' </summary>
    ''' <param name="info">更新したい情報が格納された行</param>
    ''' <returns>更新した行数(エラーの場合、負の数)</returns>
    Friend Function UpdateLocalProgramVersionMaster(ByVal info As ModuleInformaion, isVersionUpdate As Boolean) As Integer
        ' Targets the row whose management_id equals info.ManagementId. It rewrites the update
        ' flag and audit stamp, and rewrites the version only when isVersionUpdate is True; the
        ' same Boolean must steer both the text and the parameters.
        With UpdateCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateLocalProgramVersionMasterCommandText(info, isVersionUpdate)
            SetUpdateLocalProgramVersionMasterSQLParameter(UpdateCommand, info, isVersionUpdate)
        End With
        Dim result As Integer = 0
        Try
            result = UpdateData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, UpdateCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>PGバージョン管理マスタを更新するSQL文を取得します.
    ''' </summary>
    ''' <param name="info">更新したい情報が格納された行</param>
    ''' <returns>Update文のテキスト</returns>
    Private Function GetUpdateLocalProgramVersionMasterCommandText(ByVal info As ModuleInformaion, isVersionUpdate As Boolean) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        sql.Append("Update ma_pg_version_manager Set ")
        '----- 列一覧情報 ------
        If isVersionUpdate Then
            ' The optional Set item comes first. With isVersionUpdate False, the statement reads
            ' Update ma_pg_version_manager Set version_update_flg = ?VersionUpdateFlg, update_date
            ' = ?UpdateDate, update_id = ?UpdateId Where management_id = ?ManagementId.
            sql.Append("	version = ?Version, ")
        End If
        sql.Append("	version_update_flg = ?VersionUpdateFlg, ")
        sql.Append("	update_date = ?UpdateDate, ")
        sql.Append("	update_id = ?UpdateId ")
        '------ WHERE ------
        sql.Append("Where management_id = ?ManagementId ")

        Return sql.ToString
    End Function
    ''' <summary>UPDATE 文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="info">更新したい情報が格納された行</param>
    ''' <remarks></remarks>
    Private Sub SetUpdateLocalProgramVersionMasterSQLParameter(ByRef command As DatabaseCommand, ByVal info As ModuleInformaion, isVersionUpdate As Boolean)
        command.Parameters.Clear()

        ' @Version is added first, under the same condition as its Set item, so the parameter list
        ' keeps the placeholder order with or without it.
        If isVersionUpdate Then
            command.Parameters.Add(New DatabaseParameter("@Version", DbDataType.VarChar) With {.Value = info.ModuleVersion})
        End If
        command.Parameters.Add(New DatabaseParameter("@VersionUpdateFlg", DbDataType.Char) With {.Value = info.ModuleVersionUpdateFlg})
        ' update_date takes the local clock at the time the parameters are built, not a value from
        ' info.
        command.Parameters.Add(New DatabaseParameter("@UpdateDate", DbDataType.DateTime) With {.Value = DateTime.Now})
        command.Parameters.Add(New DatabaseParameter("@UpdateId", DbDataType.VarChar) With {.Value = Evdadex.Common.EvdadexEnvironment.LoginUserId})
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@ManagementId", DbDataType.Integer) With {.Value = info.ManagementId})
    End Sub
#End Region
#Region "削除管理データ"
    ''' <summary>対象管理を削除します.
    ''' </summary>
    ''' <param name="tableName">対象テーブル名</param>
    ''' <returns>削除した行数(エラーの場合、負の数)</returns>
    Friend Function DeleteManagementData(tableName As String) As Integer
        ' Empties the named table: the statement has no WHERE clause, so every row is removed, and
        ' the number DeleteData reports is returned.
        With DeleteCommand
            .CommandType = CommandType.Text
            .CommandText = GetDeleteManagementDataCommandText(tableName)
            SetDeleteManagementDataSQLParameter(DeleteCommand, tableName)
        End With
        Dim result As Integer = 0
        Try
            result = DeleteData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, DeleteCommand)
            Throw ex
        End Try
        Return result
    End Function
    Private Function GetDeleteManagementDataCommandText(tableName As String) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        ' tableName is formatted straight into the text, so it must be a bare table name; Delete *
        ' From is the Access form of a delete over the whole table.
        sql.Append(String.Format("Delete * From {0}", tableName))

        Return sql.ToString
    End Function
    Private Sub SetDeleteManagementDataSQLParameter(ByRef command As DatabaseCommand, tableName As String)
        command.Parameters.Clear()
    End Sub
#End Region
#Region "更新管理マスタ"
    ''' <summary>更新管理マスタを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillUpdateManagementMasterByLocal(data As DataTable, tableId As String) As Integer
        ' Loads the ma_update_management rows whose master_id equals tableId; there is no ORDER
        ' BY, so row order is left to the database.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateManagementMasterByLocalCommandText(tableId)
            SetUpdateManagementMasterByLocalSQLParameter(SelectCommand, tableId)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>更新管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetUpdateManagementMasterByLocalData(tableId As String) As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateManagementMasterByLocalCommandText(tableId)
            SetUpdateManagementMasterByLocalSQLParameter(SelectCommand, tableId)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>更新管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得した行数</returns>
    Friend Function GetUpdateManagementMasterByLocalDataCount(tableId As String) As Integer
        ' 0 means ma_update_management has no row for tableId yet; any other value is the number
        ' of rows sharing that master_id.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillUpdateManagementMasterByLocal(data, tableId)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary>更新管理マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetUpdateManagementMasterByLocalCommandText(tableId As String) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append("From ma_update_management ")
        '------ WHERE ------
        sql.Append("Where master_id = ?MasterId ")

        Return sql.ToString
    End Function
    Private Sub SetUpdateManagementMasterByLocalSQLParameter(ByRef command As DatabaseCommand, tableId As String)
        command.Parameters.Clear()
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@MasterId", DbDataType.VarChar) With {.Value = tableId})
    End Sub
    ''' <summary>データを追加します.
    ''' </summary>
    ''' <param name="data">登録したい情報が格納された行</param>
    ''' <returns>追加した行数(エラーの場合、負の数)</returns>
    Friend Function InsertUpdateManagementData(data As DataRow) As Integer
        ' Inserts one ma_update_management row. master_name, master_id, master_update, insert_date
        ' and insert_id come from the row, while update_date and update_id are always stamped
        ' here.
        With InsertCommand
            .CommandType = CommandType.Text
            .CommandText = GetInsertUpdateManagementDataCommandText(data)
            SetInsertUpdateManagementDataSQLParameter(InsertCommand, data)
        End With
        Dim result As Integer = 0
        Try
            result = InsertData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, InsertCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary> データを追加するためのSQL文を取得します.
    ''' </summary>
    ''' <param name="data">登録したい情報が格納された行</param>
    ''' <returns>Insert 文のテキスト</returns>
    Private Function GetInsertUpdateManagementDataCommandText(data As DataRow) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        sql.Append("Insert into ma_update_management (")
        '------ 列一覧情報 ------
        sql.Append("	master_name, master_id, master_update, ")
        sql.Append("	insert_date, insert_id, update_date, update_id ")
        sql.Append(") Values (")
        '------ パラメータ設定行 ------
        sql.Append("	?MasterName, ?MasterId, ?MasterUpdate, ")
        sql.Append("	?InsertDate, ?InsertId, ?UpdateDate, ?UpdateId ")
        sql.Append(")")

        Return sql.ToString
    End Function
    ''' <summary>INSERT 文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="data">登録したい情報が格納された行</param>
    Private Sub SetInsertUpdateManagementDataSQLParameter(ByRef command As DatabaseCommand, data As DataRow)
        command.Parameters.Clear()

        ' Parameters follow the placeholder order of the insert text, from @MasterName through
        ' @UpdateId.
        command.Parameters.Add(New DatabaseParameter("@MasterName", DbDataType.Char) With {.Value = Parse.ToString(data("master_name"), False)})
        command.Parameters.Add(New DatabaseParameter("@MasterId", DbDataType.Char) With {.Value = Parse.ToString(data("master_id"), False)})
        command.Parameters.Add(New DatabaseParameter("@MasterUpdate", DbDataType.DateTime) With {.Value = data("master_update")})
        command.Parameters.Add(New DatabaseParameter("@InsertDate", DbDataType.DateTime) With {.Value = data("insert_date")})
        command.Parameters.Add(New DatabaseParameter("@InsertId", DbDataType.VarChar) With {.Value = Parse.ToString(data("insert_id"), False)})
        ' Unlike insert_date, which is copied from the row, update_date records the local time of
        ' this insert and update_id the login user.
        command.Parameters.Add(New DatabaseParameter("@UpdateDate", DbDataType.DateTime) With {.Value = DateTime.Now})
        command.Parameters.Add(New DatabaseParameter("@UpdateId", DbDataType.VarChar) With {.Value = Evdadex.Common.EvdadexEnvironment.LoginUserId})
    End Sub

#End Region
#Region "削除管理マスタ"
    ''' <summary>削除管理マスタを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillDeleteManagementMasterByLocal(data As DataTable) As Integer
        ' Parameterless overload: loads every ma_delete_management row, grouped by master_id and
        ' in create_date order inside each master.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetDeleteManagementMasterByLocalCommandText()
            SetDeleteManagementMasterByLocalSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>削除管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetDeleteManagementMasterByLocalData() As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetDeleteManagementMasterByLocalCommandText()
            SetDeleteManagementMasterByLocalSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>削除管理マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetDeleteManagementMasterByLocalDataCount() As Integer
        ' Total number of rows in ma_delete_management.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillDeleteManagementMasterByLocal(data)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary> 削除管理マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetDeleteManagementMasterByLocalCommandText() As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        ' Sorting by master_id and then create_date keeps each master's entries together, with the
        ' earliest creation first.
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append("From ma_delete_management ")
        '------ ORDER BY ------
        sql.Append("Order by master_id, create_date ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetDeleteManagementMasterByLocalSQLParameter(ByRef command As DatabaseCommand)
        command.Parameters.Clear()
    End Sub
    ''' <summary>
    ''' lastUpdateDate picks the mode. Left Nothing, it loads all rows for tableId in ascending
    ''' create_date; given, it loads only the most recently created row for tableId whose
    ''' update_date equals it.
    ''' </summary>
    Friend Function FillDeleteManagementMasterByLocal(data As DataTable, tableId As String, Optional lastUpdateDate As DateTime? = Nothing) As Integer
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetDeleteManagementMasterByLocalCommandText(tableId, lastUpdateDate)
            SetDeleteManagementMasterByLocalSQLParameter(SelectCommand, tableId, lastUpdateDate)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Same two modes as the Fill overload, returned in a new table.
    ''' </summary>
    Friend Function GetDeleteManagementMasterByLocalData(tableId As String, Optional lastUpdateDate As DateTime? = Nothing) As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetDeleteManagementMasterByLocalCommandText(tableId, lastUpdateDate)
            SetDeleteManagementMasterByLocalSQLParameter(SelectCommand, tableId, lastUpdateDate)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>
    ''' With a date the count is 0 or 1 because of Top 1; without one, it is the number of rows
    ''' stored for tableId.
    ''' </summary>
    Friend Function GetDeleteManagementMasterByLocalDataCount(tableId As String, Optional lastUpdateDate As DateTime? = Nothing) As Integer
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillDeleteManagementMasterByLocal(data, tableId, lastUpdateDate)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary> 削除管理マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetDeleteManagementMasterByLocalCommandText(tableId As String, Optional lastUpdateDate As DateTime? = Nothing) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        sql.Append("Select ")
        ' Top 1, the update_date condition and Desc are all added under the same test. For tableId
        ' M and date D, the text is Select Top 1 * From ma_delete_management Where master_id =
        ' ?MasterId And update_date = ?UpdateDate Order by create_date Desc, which returns the
        ' latest-created row stamped D.
        If Not IsNull(lastUpdateDate) Then
            sql.Append("Top 1 ")
        End If
        sql.Append("	* ")
        '------ FROM ------
        sql.Append("From ma_delete_management ")
        '------ WHERE ------
        sql.Append("Where master_id = ?MasterId ")
        If Not IsNull(lastUpdateDate) Then
            sql.Append("  And update_date = ?UpdateDate ")
        End If
        '------ ORDER BY ------
        sql.Append("Order by create_date ")
        If Not IsNull(lastUpdateDate) Then
            ' The order is descending only in the dated form, so that Top 1 keeps the greatest
            ' create_date; the undated form lists oldest first.
            sql.Append("Desc ")
        End If
        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetDeleteManagementMasterByLocalSQLParameter(ByRef command As DatabaseCommand, tableId As String, Optional lastUpdateDate As DateTime? = Nothing)
        command.Parameters.Clear()
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@MasterId", DbDataType.VarChar) With {.Value = tableId})
        ' @UpdateDate is added only when the text holds ?UpdateDate, keeping the parameters equal
        ' in number and order to the placeholders: @MasterId first, then @UpdateDate.
        If Not IsNull(lastUpdateDate) Then
            command.Parameters.Add(New DatabaseParameter("@UpdateDate", DbDataType.DateTime) With {.Value = lastUpdateDate.Value})
        End If
    End Sub
    ''' <summary>
    ''' Uses the given row's master_id and update_date to load the ma_delete_management entries for
    ''' that master stamped strictly later than the row.
    ''' </summary>
    Friend Function FillDeleteManagementByCloudMaster(data As DataTable, row As DataRow) As Integer
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetDeleteManagementMasterByCloudCommandText(row)
            SetDeleteManagementMasterByCloudSQLParameter(SelectCommand, row)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Same query as FillDeleteManagementByCloudMaster, returned in a new table.
    ''' </summary>
    Friend Function GetDeleteManagementMasterByCloudData(row As DataRow) As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetDeleteManagementMasterByCloudCommandText(row)
            SetDeleteManagementMasterByCloudSQLParameter(SelectCommand, row)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>
    ''' Number of entries for the row's master that are newer than its update_date; 0 when none is
    ''' later.
    ''' </summary>
    Friend Function GetDeleteManagementMasterByCloudDataCount(row As DataRow) As Integer
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillDeleteManagementByCloudMaster(data, row)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary> 削除管理マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetDeleteManagementMasterByCloudCommandText(row As DataRow) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append("From ma_delete_management ")
        '------ WHERE ------
        sql.Append("Where master_id = ?MasterId ")
        ' The strict comparison skips the entry whose stamp equals the row's own: for row (A, t2)
        ' and stored entries (A, t1), (A, t2), (A, t3), only (A, t3) is returned. No ORDER BY is
        ' given.
        sql.Append("  And update_date > ?UpdateDate ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="row"></param>
    Private Sub SetDeleteManagementMasterByCloudSQLParameter(ByRef command As DatabaseCommand, row As DataRow)
        command.Parameters.Clear()
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@MasterId", DbDataType.Char) With {.Value = Parse.ToString(row("master_id"), False)})
        command.Parameters.Add(New DatabaseParameter("@UpdateDate", DbDataType.DateTime) With {.Value = row("update_date")})
    End Sub
    ''' <summary>データを追加します.
    ''' </summary>
    ''' <param name="data">登録したい情報が格納された行</param>
    ''' <returns>追加した行数(エラーの場合、負の数)</returns>
    Friend Function InsertDeleteManagementData(data As DataRow) As Integer
        ' Copies all eight columns from the row, including update_date and update_id, whereas
        ' InsertUpdateManagementData stamps those two itself.
        With InsertCommand
            .CommandType = CommandType.Text
            .CommandText = GetInsertDeleteManagementDataCommandText(data)
            SetInsertDeleteManagementDataSQLParameter(InsertCommand, data)
        End With
        Dim result As Integer = 0
        Try
            result = InsertData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, InsertCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary> データを追加するためのSQL文を取得します.
    ''' </summary>
    ''' <param name="data">登録したい情報が格納された行</param>
    ''' <returns>Insert 文のテキスト</returns>
    Private Function GetInsertDeleteManagementDataCommandText(data As DataRow) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        sql.Append("Insert into ma_delete_management (")
        '------ 列一覧情報 ------
        sql.Append("	master_name, master_id, create_date, condition_sentence, ")
        sql.Append("	insert_date, insert_id, update_date, update_id ")
        sql.Append(") Values (")
        '------ パラメータ設定行 ------
        sql.Append("	?MasterName, ?MasterId, ?CreateDate, ?ConditionSentence, ")
        sql.Append("	?InsertDate, ?InsertId, ?UpdateDate, ?UpdateId ")
        sql.Append(")")

        Return sql.ToString
    End Function
    ''' <summary>INSERT 文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="data">登録したい情報が格納された行</param>
    Private Sub SetInsertDeleteManagementDataSQLParameter(ByRef command As DatabaseCommand, data As DataRow)
        command.Parameters.Clear()

        ' Parameters are added in the placeholder order of the insert: name, ID, create date,
        ' condition text, then the four audit columns.
        command.Parameters.Add(New DatabaseParameter("@MasterName", DbDataType.Char) With {.Value = Parse.ToString(data("master_name"), False)})
        command.Parameters.Add(New DatabaseParameter("@MasterId", DbDataType.Char) With {.Value = Parse.ToString(data("master_id"), False)})
        command.Parameters.Add(New DatabaseParameter("@CreateDate", DbDataType.DateTime) With {.Value = data("create_date")})
        command.Parameters.Add(New DatabaseParameter("@ConditionSentence", DbDataType.Text) With {.Value = Parse.ToString(data("condition_sentence"), False)})
        command.Parameters.Add(New DatabaseParameter("@InsertDate", DbDataType.DateTime) With {.Value = data("insert_date")})
        command.Parameters.Add(New DatabaseParameter("@InsertId", DbDataType.VarChar) With {.Value = Parse.ToString(data("insert_id"), False)})
        command.Parameters.Add(New DatabaseParameter("@UpdateDate", DbDataType.DateTime) With {.Value = data("update_date")})
        command.Parameters.Add(New DatabaseParameter("@UpdateId", DbDataType.VarChar) With {.Value = Parse.ToString(data("update_id"), False)})
    End Sub
#End Region
#Region "ウイNx本ページマスタ更新"
    ''' <summary>対象マスタを削除します.
    ''' </summary>
    ''' <param name="tableName">対象テーブル名</param>
    ''' <returns>削除した行数(エラーの場合、負の数)</returns>
    Friend Function DeleteUpdateMasterData(tableName As String) As Integer
        ' Same whole-table delete as DeleteManagementData over a caller-named table; the returned
        ' value is what DeleteData reports.
        With DeleteCommand
            .CommandType = CommandType.Text
            .CommandText = GetDeleteUpdateMasterDataCommandText(tableName)
            SetDeleteUpdateMasterDataSQLParameter(DeleteCommand, tableName)
        End With
        Dim result As Integer = 0
        Try
            result = DeleteData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, DeleteCommand)
            Throw ex
        End Try
        Return result
    End Function
    Private Function GetDeleteUpdateMasterDataCommandText(tableName As String) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        ' tableName is formatted in directly, followed by a trailing space; no parameters are
        ' bound.
        sql.Append(String.Format("Delete * From {0} ", tableName))

        Return sql.ToString
    End Function
    Private Sub SetDeleteUpdateMasterDataSQLParameter(ByRef command As DatabaseCommand, tableName As String)
        command.Parameters.Clear()
    End Sub
    ''' <summary>更新対象マスタを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillUpdateMasterByCloud(data As DataTable, tableName As String, startDate As DateTime, endDate As DateTime) As Integer
        ' Loads the rows of the named table whose update_date lies after startDate and no later
        ' than endDate.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateMasterByCloudCommandText(tableName, startDate, endDate)
            SetUpdateMasterByCloudSQLParameter(SelectCommand, tableName, startDate, endDate)
        End With

        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>更新対象マスタを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetUpdateMasterByCloudData(tableName As String, startDate As DateTime, endDate As DateTime) As DataTable
        ' Same window query as FillUpdateMasterByCloud, returned in a new table.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateMasterByCloudCommandText(tableName, startDate, endDate)
            SetUpdateMasterByCloudSQLParameter(SelectCommand, tableName, startDate, endDate)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>更新対象マスタを取得します.
    ''' </summary>
    ''' <returns>取得した行数</returns>
    Friend Function GetUpdateMasterByCloudDataCount(tableName As String, startDate As DateTime, endDate As DateTime) As Integer
        ' Number of rows in the window, counted by filling a scratch table and discarding it.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillUpdateMasterByCloud(data, tableName, startDate, endDate)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary>更新対象マスタを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetUpdateMasterByCloudCommandText(tableName As String, startDate As DateTime, endDate As DateTime) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        ' The table name is formatted into the FROM clause, so it must be a plain name; only the
        ' two dates are bound as parameters.
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append(String.Format("From {0} ", tableName))
        '------ WHERE ------
        sql.Append("Where update_date > ?StartDate ")
        ' The window is open at the start and closed at the end. With startDate 10:00 and endDate
        ' 11:00, a row stamped 10:00 is left out and one stamped 11:00 is included, so
        ' back-to-back windows sharing a boundary neither repeat nor skip a row.
        sql.Append("  And update_date <= ?EndDate ")

        Return sql.ToString
    End Function
    Private Sub SetUpdateMasterByCloudSQLParameter(ByRef command As DatabaseCommand, tableName As String, startDate As DateTime, endDate As DateTime)
        command.Parameters.Clear()
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@StartDate", DbDataType.DateTime) With {.Value = startDate})
        ' @StartDate then @EndDate, matching the order of the two placeholders.
        command.Parameters.Add(New DatabaseParameter("@EndDate", DbDataType.DateTime) With {.Value = endDate})
    End Sub
    ''' <summary>クラウドマスタをローカルに追加します.
    ''' </summary>
    ''' <returns>追加した行数(エラーの場合、負の数)</returns>
    ''' <remarks>OleDb用</remarks>
    Friend Function InsertMasterDataToLocal(data As DataRow, fieldListScript As String, parameterListScript As String) As Integer
        ' Inserts one row into the table named by data.Table.TableName. The caller supplies the
        ' column list and the placeholder list, and every column of the row is bound as a
        ' parameter.
        With InsertCommand
            .CommandType = CommandType.Text
            .CommandText = GetInsertMasterDataToLocalCommandText(data, fieldListScript, parameterListScript)
            SetInsertMasterDataToLocalSQLParameter(InsertCommand, data, fieldListScript, parameterListScript)
        End With
        Dim result As Integer = 0
        Try
            result = InsertData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, InsertCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary> マスタを追加するためのSQL文を取得します.
    ''' </summary>
    ''' <returns>Insert 文のテキスト</returns>
    Private Function GetInsertMasterDataToLocalCommandText(data As DataRow, fieldListScript As String, parameterListScript As String) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        ' Only the frame is built here: Insert Into <table> ( fieldListScript ) Values (
        ' parameterListScript ), so the two scripts must name the same columns in the same order.
        sql.Append(String.Format("Insert Into {0} ( ", data.Table.TableName))
        '------ 列一覧情報 ------
        sql.Append(fieldListScript)
        sql.Append(" ) Values ( ")
        '------ パラメータ設定行 ------
        sql.Append(parameterListScript)
        sql.Append(" )")

        Return sql.ToString
    End Function
    ''' <summary>INSERT 文のパラメータを設定します.
    ''' </summary>
    Private Sub SetInsertMasterDataToLocalSQLParameter(ByRef command As DatabaseCommand, data As DataRow, fieldListScript As String, parameterListScript As String)
        command.Parameters.Clear()
        '------ パラメータ設定行 ------
        For i As Integer = 0 To data.Table.Columns.Count - 1
            ' Each column becomes a parameter named @ plus its name, added in column order, so
            ' parameterListScript must list placeholders for every column in that order. For
            ' columns id (Int32) and name (String, MaxLength 40), the list is @id as Integer, then
            ' @name as Text.
            Dim parameterName As String = String.Format("@{0}", data.Table.Columns(i).ColumnName)
            Dim parameterType As DbDataType = GetColumnDatabaseType(data.Table.Columns(i))
            command.Parameters.Add(New DatabaseParameter(parameterName, parameterType) With {.Value = data(i)})
        Next
    End Sub
    ''' <summary>クラウドマスタをローカルに追加します.
    ''' </summary>
    ''' <returns>追加した行数(エラーの場合、負の数)</returns>
    ''' <remarks>OleDb用</remarks>
    Friend Function InsertMasterDataCloudToLocal(data As DataRow, fieldListScript As String, parameterListScript As String, importTableInfo As DataTable) As Integer
        ' Same insert as InsertMasterDataToLocal, except that each parameter type is taken from
        ' the column of the same name in importTableInfo instead of from the row's own table.
        With InsertCommand
            .CommandType = CommandType.Text
            .CommandText = GetInsertMasterDataCloudToLocalCommandText(data, fieldListScript, parameterListScript, importTableInfo)
            SetInsertMasterDataCloudToLocalSQLParameter(InsertCommand, data, fieldListScript, parameterListScript, importTableInfo)
        End With
        Dim result As Integer = 0
        Try
            result = InsertData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, InsertCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary> マスタを追加するためのSQL文を取得します.
    ''' </summary>
    ''' <returns>Insert 文のテキスト</returns>
    Private Function GetInsertMasterDataCloudToLocalCommandText(data As DataRow, fieldListScript As String, parameterListScript As String, importTableInfo As DataTable) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        sql.Append(String.Format("Insert Into {0} ( ", data.Table.TableName))
        '------ 列一覧情報 ------
        sql.Append(fieldListScript)
        sql.Append(" ) Values ( ")
        '------ パラメータ設定行 ------
        sql.Append(parameterListScript)
        sql.Append(" )")

        Return sql.ToString
    End Function
    ''' <summary>INSERT 文のパラメータを設定します.
    ''' </summary>
    Private Sub SetInsertMasterDataCloudToLocalSQLParameter(ByRef command As DatabaseCommand, data As DataRow, fieldListScript As String, parameterListScript As String, importTableInfo As DataTable)
        command.Parameters.Clear()
        '------ パラメータ設定行 ------
        For i As Integer = 0 To data.Table.Columns.Count - 1
            Dim parameterName As String = String.Format("@{0}", data.Table.Columns(i).ColumnName)
            ' Columns(name) returns Nothing for a name that importTableInfo lacks, and
            ' GetColumnDatabaseType then fails on it, so importTableInfo must contain every column
            ' of the row.
            Dim parameterType As DbDataType = GetColumnDatabaseType(importTableInfo.Columns(data.Table.Columns(i).ColumnName))
            command.Parameters.Add(New DatabaseParameter(parameterName, parameterType) With {.Value = data(i)})
        Next
    End Sub
    ''' <summary>更新管理マスタを更新します.
    ''' </summary>
    ''' <returns>更新した行数(エラーの場合、負の数)</returns>
    Friend Function UpdateUpdateMasterDataToLocal(data As DataRow) As Integer
        ' Sets master_update from the row and stamps update_date and update_id on the
        ' ma_update_management rows whose master_id matches the row's.
        With UpdateCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateUpdateMasterDataToLocalCommandText(data)
            SetUpdateUpdateMasterDataToLocalSQLParameter(UpdateCommand, data)
        End With
        Dim result As Integer = 0
        Try
            result = UpdateData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, UpdateCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>更新管理マスタを更新するSQL文を取得します.
    ''' </summary>
    ''' <returns>Update文のテキスト</returns>
    Private Function GetUpdateUpdateMasterDataToLocalCommandText(data As DataRow) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        sql.Append("Update ma_update_management Set ")
        sql.Append("	master_update = ?MasterUpdate, ")
        sql.Append("	update_date = ?UpdateDate, ")
        sql.Append("	update_id = ?UpdateId ")
        '------ WHERE ------
        sql.Append("Where master_id = ?MasterId ")

        Return sql.ToString
    End Function
    ''' <summary>UPDATE 文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="data">更新したい情報が格納された行</param>
    Private Sub SetUpdateUpdateMasterDataToLocalSQLParameter(ByRef command As DatabaseCommand, data As DataRow)
        command.Parameters.Clear()

        command.Parameters.Add(New DatabaseParameter("@MasterUpdate", DbDataType.DateTime) With {.Value = data("master_update")})
        ' update_date is the local time of this update; only master_update is copied from the row.
        ' @MasterId is added last because its placeholder sits in the WHERE clause after the three
        ' Set items.
        command.Parameters.Add(New DatabaseParameter("@UpdateDate", DbDataType.DateTime) With {.Value = DateTime.Now})
        command.Parameters.Add(New DatabaseParameter("@UpdateId", DbDataType.VarChar) With {.Value = Evdadex.Common.EvdadexEnvironment.LoginUserId})
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@MasterId", DbDataType.VarChar) With {.Value = data("master_id")})
    End Sub

#End Region

#Region "削除管理情報"
    ''' <summary>更新管理・削除管理のマスタIDを取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillUpdateDeleteManagerMaster(data As DataTable) As Integer
        ' Loads a single master_id column listing every ID that appears in ma_update_management or
        ' ma_delete_management.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateDeleteManagerMasterCommandText()
            SetUpdateDeleteManagerMasterSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>更新管理・削除管理のマスタIDを取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetUpdateDeleteManagerMasterData() As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateDeleteManagerMasterCommandText()
            SetUpdateDeleteManagerMasterSQLParameter(SelectCommand)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>更新管理・削除管理のマスタIDを取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetUpdateDeleteManagerMasterDataCount() As Integer
        ' Number of distinct master IDs across both management tables.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillUpdateDeleteManagerMaster(data)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary>更新管理・削除管理のマスタIDを取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetUpdateDeleteManagerMasterCommandText() As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        sql.Append("Select ")
        sql.Append("	master_id ")
        '------ FROM ------
        sql.Append("From ma_update_management ")
        ' Union drops duplicates across both parts: update IDs A, B and delete IDs B, C give A, B,
        ' C. The Group by belongs to the second Select, and the final Order by sorts the combined
        ' result.
        sql.Append("Union ")
        sql.Append("Select ")
        sql.Append("	master_id ")
        '------ FROM ------
        sql.Append("From ma_delete_management ")
        '------ GROUP BY ------
        sql.Append("Group by master_id ")
        '------ ORDER BY ------
        sql.Append("Order by master_id ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetUpdateDeleteManagerMasterSQLParameter(ByRef command As DatabaseCommand)
        command.Parameters.Clear()
    End Sub
#End Region
#Region "テーブル構造の確認"
    ''' <summary>テーブル構造を取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillLocalTableStructure(data As DataTable, tableId As String) As Integer
        ' Runs Select * over the named table; with AddWithKey, the filled table brings the column
        ' definitions and key along with the rows.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetLocalTableStructureCommandText(tableId)
            SetLocalTableStructureSQLParameter(SelectCommand, tableId)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>テーブル構造を取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetLocalTableStructureData(tableId As String) As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetLocalTableStructureCommandText(tableId)
            SetLocalTableStructureSQLParameter(SelectCommand, tableId)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>テーブル構造を取得します.
    ''' </summary>
    ''' <returns>取得した行数</returns>
    Friend Function GetLocalTableStructureDataCount(tableId As String) As Integer
        ' Counts every row of the named table, since the WHERE condition filters nothing.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillLocalTableStructure(data, tableId)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary>テーブル構造を取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetLocalTableStructureCommandText(tableId As String) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        ' Where 1 = 1 is always true, so the result holds every row; the table name is formatted
        ' in directly and nothing is bound.
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append(String.Format("From {0} ", tableId))
        '------ WHERE ------
        sql.Append("Where 1 = 1 ")

        Return sql.ToString
    End Function
    Private Sub SetLocalTableStructureSQLParameter(ByRef command As DatabaseCommand, tableId As String)
        command.Parameters.Clear()
    End Sub
#End Region
#Region "アップデート対象のマスタテーブル"
    ''' <summary>対象マスタの行を削除します.
    ''' </summary>
    ''' <param name="data">削除情報</param>
    ''' <returns>削除した行数(エラーの場合、負の数)</returns>
    Friend Function DeleteMasterData(data As DataRow, whereScript As String) As Integer
        ' Deletes rows from the table named by the row's master_id value that match whereScript
        ' and whose update_date equals the row's create_date.
        With DeleteCommand
            .CommandType = CommandType.Text
            .CommandText = GetDeleteMasterDataCommandText(data, whereScript)
            SetDeleteMasterDataSQLParameter(DeleteCommand, data, whereScript)
        End With
        Dim result As Integer = 0
        Try
            result = DeleteData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, DeleteCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Builds Delete * From &lt;master_id&gt;, then either extends whereScript with And or starts a
    ''' Where clause, ending with the update_date placeholder.
    ''' </summary>
    Private Function GetDeleteMasterDataCommandText(data As DataRow, whereScript As String) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        '------ DELETE ------
        sql.Append(String.Format("Delete * From {0} ", data("master_id")))
        '------ WHERE ------
        If Not IsNull(whereScript) Then
            ' When given, whereScript must already begin with Where. For Where code = 'X' the text
            ' ends Where code = 'X' And update_date = ?UpdateDate; with no script it ends Where
            ' update_date = ?UpdateDate.
            whereScript &= " And "
        Else
            whereScript = " Where "
        End If
        ' The date condition is always added, so each delete is limited to one update_date value.
        whereScript &= "update_date = ?UpdateDate "
        sql.Append(whereScript)

        Return sql.ToString
    End Function
    Private Sub SetDeleteMasterDataSQLParameter(ByRef command As DatabaseCommand, data As DataRow, whereScript As String)
        ' Only @UpdateDate is bound, so whereScript must hold literal conditions without
        ' placeholders. The value is the row's create_date, turned into text by CStr and read back
        ' by DateTime.Parse under the current culture; a DBNull create_date makes CStr throw.
        command.Parameters.Clear()
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@UpdateDate", DbDataType.DateTime) With {.Value = DateTime.Parse(CStr(data("create_date")))})
    End Sub
    ''' <summary>指定したテーブルの内容を取得します.
    ''' </summary>
    ''' <param name="tableId">対象マスタのテーブルid</param>
    ''' <returns>取得した行数</returns>
    ''' <remarks>全件取得した場合、メモリを圧迫するため, Update日順に取得する。</remarks>
    Friend Function FillTargetMaster(ByVal data As DataTable, ByVal tableId As String) As Integer
        ' Reads the whole named table, sorted by update_date, into the caller's table.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetTargetMasterCommandText(tableId)
            SetTargetMasterSQLParameter(SelectCommand, tableId)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>指定したテーブルの内容を取得します.
    ''' </summary>
    ''' <param name="tableId">対象マスタのテーブルid</param>
    ''' <returns>取得したデータテーブル</returns>
    ''' <remarks>全件取得した場合、メモリを圧迫するため, Update日順に取得する。</remarks>
    Friend Function GetTargetMasterData(ByVal tableId As String) As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetTargetMasterCommandText(tableId)
            SetTargetMasterSQLParameter(SelectCommand, tableId)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>指定したテーブルの内容を取得します.
    ''' </summary>
    ''' <param name="tableId">対象マスタのテーブルid</param>
    ''' <returns>取得したデータ数</returns>
    ''' <remarks>全件取得した場合、メモリを圧迫するため, Update日順に取得する。</remarks>
    Friend Function GetTargetMasterDataCount(ByVal tableId As String) As Integer
        ' Counts all rows of the named table by filling a scratch table and discarding it.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillTargetMaster(data, tableId)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary>指定したテーブルの内容を取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetTargetMasterCommandText(tableId As String) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        ' Ascending update_date lists the oldest changes first; with no WHERE, every row comes
        ' back.
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append(String.Format("From {0} ", tableId))
        '------ ORDER BY ------
        sql.Append("Order by update_date ")

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="tableId">対象マスタのテーブルid</param>
    Private Sub SetTargetMasterSQLParameter(ByRef command As DatabaseCommand, tableId As String)
        ' The table name lives only in the text, so nothing is bound.
        command.Parameters.Clear()
    End Sub
    ''' <summary>指定したテーブルの内容を取得します.
    ''' </summary>
    ''' <param name="targetRow">対象行</param>
    ''' <returns>取得した行数</returns>
    Friend Function FillTargetMaster(ByVal data As DataTable, ByVal targetRow As DataRow, whereScript As String) As Integer
        ' Reads rows from the row's own table that satisfy whereScript, with that row's primary
        ' key values bound as parameters.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetTargetMasterCommandText(targetRow, whereScript)
            SetTargetMasterSQLParameter(SelectCommand, targetRow, whereScript)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary>指定したテーブルの内容を取得します.
    ''' </summary>
    ''' <param name="targetRow">対象行</param>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetTargetMasterData(ByVal targetRow As DataRow, whereScript As String) As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetTargetMasterCommandText(targetRow, whereScript)
            SetTargetMasterSQLParameter(SelectCommand, targetRow, whereScript)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary>指定したテーブルの内容を取得します.
    ''' </summary>
    ''' <param name="targetRow">対象行</param>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetTargetMasterDataCount(ByVal targetRow As DataRow, whereScript As String) As Integer
        ' Number of rows in targetRow's table matching whereScript for its key values; 0 means
        ' none match.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillTargetMaster(data, targetRow, whereScript)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function
    ''' <summary>指定したテーブルの内容を取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetTargetMasterCommandText(targetRow As DataRow, whereScript As String) As String
        Dim sql As StringBuilder

        '------ SELECT ------
        sql = New StringBuilder
        ' The text is Select * From <row's table name> followed by whereScript as given, so the
        ' script must carry its own Where and use placeholders only for primary key columns.
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append(String.Format("From {0} ", targetRow.Table.TableName))
        '------ WHERE ------
        sql.Append(whereScript)

        Return sql.ToString
    End Function
    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <param name="targetRow">対象行</param>
    Private Sub SetTargetMasterSQLParameter(ByRef command As DatabaseCommand, targetRow As DataRow, whereScript As String)
        ' Adds one parameter per primary key column of the row's table, in PrimaryKey order, each
        ' named @ plus the column. With key (shop_cd, item_cd) they are @shop_cd and @item_cd,
        ' holding that row's values; a table without a key set gets no parameters.
        command.Parameters.Clear()
        '------ WHERE ------
        For Each pk As DataColumn In targetRow.Table.PrimaryKey
            Dim parameterName As String = String.Format("@{0}", pk.ColumnName)
            Dim parameterType As DbDataType = GetColumnDatabaseType(pk)
            command.Parameters.Add(New DatabaseParameter(parameterName, parameterType) With {.Value = targetRow(pk.ColumnName)})
        Next
    End Sub

    ''' <summary>アップデート対象マスタを更新します.
    ''' </summary>
    ''' <param name="data">更新したい情報が格納されたデータ</param>
    ''' <returns>更新した行数(エラーの場合、負の数)</returns>
    Friend Function UpdateMasterDataToLocal(data As DataRow, fieldListScript As String, whereScript As String) As Integer
        ' Updates the row's table with a caller-built Set list and WHERE clause; every column of
        ' the row is bound as a parameter, whatever the scripts actually reference.
        With UpdateCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateMasterDataToLocalCommandText(data, fieldListScript, whereScript)
            SetUpdateMasterDataToLocalSQLParameter(UpdateCommand, data, fieldListScript, whereScript)
        End With
        Dim result As Integer = 0
        Try
            result = UpdateData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, UpdateCommand)
            Throw ex
        End Try
        Return result
    End Function
    Private Function GetUpdateMasterDataToLocalCommandText(data As DataRow, fieldListScript As String, whereScript As String) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        ' The text is Update <table> Set fieldListScript whereScript, so whereScript must start
        ' with Where; leaving it empty would update every row.
        sql.Append(String.Format("Update {0} Set ", data.Table.TableName))
        sql.Append(String.Format("{0} ", fieldListScript))
        sql.Append(whereScript)

        Return sql.ToString
    End Function
    Private Sub SetUpdateMasterDataToLocalSQLParameter(ByRef command As DatabaseCommand, data As DataRow, fieldListScript As String, whereScript As String)
        command.Parameters.Clear()
        '------ パラメータ設定行 ------
        For i As Integer = 0 To data.Table.Columns.Count - 1
            ' Parameters are added in column order, @ plus each column name, regardless of where
            ' the placeholders appear in the two scripts; for columns id and name that is @id then
            ' @name.
            Dim parameterName As String = String.Format("@{0}", data.Table.Columns(i).ColumnName)
            Dim parameterType As DbDataType = GetColumnDatabaseType(data.Table.Columns(i))
            command.Parameters.Add(New DatabaseParameter(parameterName, parameterType) With {.Value = data(i)})
        Next
    End Sub
    ''' <summary>
    ''' Overwrites create_date and update_date from the row and stamps update_id on every
    ''' ma_delete_management row sharing the row's master_id, not on a single entry.
    ''' </summary>
    Friend Function UpdateDeleteManagerDataToLocal(data As DataRow) As Integer
        With UpdateCommand
            .CommandType = CommandType.Text
            .CommandText = GetUpdateDeleteManagerDataToLocalCommandText(data)
            SetUpdateDeleteManagerDataToLocalSQLParameter(UpdateCommand, data)
        End With
        Dim result As Integer = 0
        Try
            result = UpdateData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, UpdateCommand)
            Throw ex
        End Try
        Return result
    End Function
    Private Function GetUpdateDeleteManagerDataToLocalCommandText(data As DataRow) As String
        Dim sql As StringBuilder

        sql = New StringBuilder
        sql.Append("Update ma_delete_management Set ")
        sql.Append("	create_date = ?CreateDate, ")
        sql.Append("	update_date = ?UpdateDate, ")
        sql.Append("	update_id = ?UpdateId ")
        '------ WHERE ------
        sql.Append("Where master_id = ?MasterId ")

        Return sql.ToString
    End Function
    Private Sub SetUpdateDeleteManagerDataToLocalSQLParameter(ByRef command As DatabaseCommand, data As DataRow)
        command.Parameters.Clear()
        '------ パラメータ設定行 ------
        command.Parameters.Add(New DatabaseParameter("@CreateDate", DbDataType.DateTime) With {.Value = data("create_date")})
        command.Parameters.Add(New DatabaseParameter("@UpdateDate", DbDataType.DateTime) With {.Value = data("update_date")})
        command.Parameters.Add(New DatabaseParameter("@UpdateId", DbDataType.VarChar) With {.Value = Evdadex.Common.EvdadexEnvironment.LoginUserId})
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@MasterId", DbDataType.VarChar) With {.Value = data("master_id")})
    End Sub

#End Region
#Region "テーブル定義取得"
    ''' <summary> 各種変更管理テーブルの存在を取得します.
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns>取得した行数</returns>
    Friend Function FillExistsTableDefinition(data As DataTable, tableName As String) As Integer
        ' Queries the Access system table MSysObjects for an object named tableName with the fixed
        ' Type and Flags values; the filled rows are MSysObjects entries, not the data of the
        ' table asked about.
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetExistsTableDefinitionCommandText(tableName)
            SetExistsTableDefinitionSQLParameter(SelectCommand, tableName)
        End With
        Dim result As Integer = 0
        Try
            If data Is Nothing Then
                data = New DataTable
            ElseIf DataTableClear Then
                data.Clear()
            End If

            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return result
    End Function
    ''' <summary> 各種変更管理テーブルの存在を取得します.
    ''' </summary>
    ''' <returns>取得したデータテーブル</returns>
    Friend Function GetExistsTableDefinitionData(tableName As String) As DataTable
        With SelectCommand
            .CommandType = CommandType.Text
            .CommandText = GetExistsTableDefinitionCommandText(tableName)
            SetExistsTableDefinitionSQLParameter(SelectCommand, tableName)
        End With
        Dim result As Integer = 0
        Dim data As DataTable = New DataTable
        Try
            result = Fill(data)
        Catch ex As Exception
            Logging.Logger.WriteError(ex, SelectCommand)
            Throw ex
        End Try
        Return data
    End Function
    ''' <summary> 該当する各種変更管理テーブルの存在を取得します.
    ''' </summary>
    ''' <returns>取得したデータ数</returns>
    Friend Function GetExistsTableDefinitionDataCount(tableName As String) As Integer
        ' Above 0 means a matching MSysObjects entry exists and 0 means none, which lets a caller
        ' test for a table before creating it.
        Dim count As Integer = 0
        Try
            Dim data As DataTable = New DataTable
            count = FillExistsTableDefinition(data, tableName)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return count
    End Function

    ''' <summary>  該当する各種変更管理テーブルの存在を取得するSQL文を取得します.
    ''' </summary>
    ''' <returns>Select文のテキスト</returns>
    Private Function GetExistsTableDefinitionCommandText(tableName As String) As String
        Dim sql As StringBuilder
        '------ SELECT ------
        sql = New StringBuilder
        sql.Append("Select * ")
        '------ FROM ------
        sql.Append("From MSysObjects mso1 ")
        '------ WHERE ------
        sql.Append("Where Exists ( ")
        ' The Exists subquery is correlated on id, so the outer query returns exactly the
        ' MSysObjects rows that pass the inner name, Type and Flags filters.
        sql.Append("  Select Id, Name ")
        sql.Append("  From MSysObjects mso2 ")
        sql.Append("  Where mso2.Type = 1 ")
        sql.Append("    And mso2.Flags = 0 ")
        sql.Append("    And mso2.Name = ?TableName ")
        sql.Append("    And mso1.id = mso2.id ")
        sql.Append("	)")
        Return sql.ToString
    End Function

    ''' <summary>SELECT文のパラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetExistsTableDefinitionSQLParameter(ByRef command As DatabaseCommand, tableName As String)
        command.Parameters.Clear()
        '------ WHERE ------
        command.Parameters.Add(New DatabaseParameter("@TableName", DbDataType.VarChar) With {.Value = tableName})
    End Sub

    ''' <summary>各種変更管理テーブルを作成します.
    ''' </summary>
    ''' <returns>処理結果</returns>
    Friend Function CreateVariousAlterManagerTable() As Integer
        ' Runs the CREATE TABLE through UpdateCommand and UpdateData. If ma_various_alter_manager
        ' already exists, the database rejects the statement and the error is logged and rethrown,
        ' so callers can check first with GetExistsTableDefinitionDataCount.
        With UpdateCommand
            .CommandType = CommandType.Text
            .CommandText = GetCreateVariousAlterManagerTableCommandText()
            SetCreateVariousAlterManagerTableSQLParameter(UpdateCommand)
        End With
        Dim result As Integer = 0
        Try
            result = UpdateData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, UpdateCommand)
            Throw ex
        End Try
        Return result
    End Function

    Private Function GetCreateVariousAlterManagerTableCommandText() As String
        Dim sql As StringBuilder
        sql = New StringBuilder
        ' The nine columns are the ones InsertVariousAlterManagementData writes; the two date
        ' columns default to NOW(), and the key is added separately by
        ' CreateVariousAlterManagerTableIndex.
        sql.Append("Create Table ma_various_alter_manager( ")
        sql.Append("	management_id integer NOT NULL ,")
        sql.Append("	definition_date char(10) NOT NULL ,")
        sql.Append("	definition_outline text ,")
        sql.Append("	definition_type text(10) NOT NULL ,")
        sql.Append("	file_name text(50) NOT NULL ,")
        sql.Append("	insert_date datetime Default NOW(),")
        sql.Append("	insert_id text(20) Default system,")
        sql.Append("	update_date datetime Default NOW(),")
        sql.Append("	update_id text(20) Default system ")
        sql.Append(") ")
        Return sql.ToString
    End Function

    ''' <summary>パラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    ''' <remarks></remarks>
    Private Sub SetCreateVariousAlterManagerTableSQLParameter(ByRef command As DatabaseCommand)
        command.Parameters.Clear()
    End Sub

    ''' <summary>各種変更管理テーブルの主キーを作成します.
    ''' </summary>
    Friend Function CreateVariousAlterManagerTableIndex() As Integer
        ' Adds the primary key on management_id, so the table from CreateVariousAlterManagerTable
        ' must exist first. The statement fails if stored rows already share a management_id, and
        ' afterwards an insert with a duplicate ID is rejected.
        With UpdateCommand
            .CommandType = CommandType.Text
            .CommandText = GetCreateVariousAlterManagerTableIndexCommandText()
            SetCreateVariousAlterManagerTableIndexSQLParameter(UpdateCommand)
        End With
        Dim result As Integer = 0
        Try
            result = UpdateData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, UpdateCommand)
            Throw ex
        End Try
        Return result
    End Function

    ''' <summary>各種変更管理テーブルの主キーを作成するSQL文を取得します.
    ''' </summary>
    Private Function GetCreateVariousAlterManagerTableIndexCommandText() As String
        Dim sql As StringBuilder
        sql = New StringBuilder
        sql.Append("Alter Table ma_various_alter_manager Add Constraint Pkey_ma_various_alter_manager Primary Key ( management_id )")
        Return sql.ToString
    End Function

    ''' <summary>パラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetCreateVariousAlterManagerTableIndexSQLParameter(ByRef command As DatabaseCommand)
        command.Parameters.Clear()
    End Sub

    ''' <summary>定義変更のSQL文を実行します.
    ''' </summary>
    Friend Function ExecuteDefinitionSql(sqlScript As String) As Integer
        ' Runs the caller's statement text unchanged through UpdateCommand with an empty parameter
        ' list, so the script must contain no placeholders.
        With UpdateCommand
            .CommandType = CommandType.Text
            .CommandText = GetExecuteDefinitionSqlCommandText(sqlScript)
            SetExecuteDefinitionSqlSQLParameter(UpdateCommand, sqlScript)
        End With
        Dim result As Integer = 0
        Try
            result = UpdateData()
        Catch ex As Exception
            Logging.Logger.WriteError(ex, UpdateCommand)
            Throw ex
        End Try
        Return result
    End Function

    ''' <summary>実行する定義変更のSQL文を取得します.
    ''' </summary>
    Private Function GetExecuteDefinitionSqlCommandText(sqlScript As String) As String
        Return sqlScript
    End Function

    ''' <summary>パラメータを設定します.
    ''' </summary>
    ''' <param name="command">複製元のデータベースコマンド</param>
    Private Sub SetExecuteDefinitionSqlSQLParameter(ByRef command As DatabaseCommand, sqlScript As String)
        command.Parameters.Clear()
    End Sub

#End Region
#Region "プロパティー"

#End Region
#End Region
#Region "Privateメソッド"
    ''' <summary>列の定義からSQLパラメータデータ型を取得します
    ''' </summary>
    Private Function GetColumnDatabaseType(ByVal columnInfo As DataColumn) As DbDataType
        ' VarChar is the starting value, and it is what any type not listed below returns.
        Dim result As DbDataType = DbDataType.VarChar
        Try
            ' Matches on the column's full CLR type name. Short, Integer and Long are Visual Basic
            ' names for Int16, Int32 and Int64, so each paired case tests the same type twice.
            Select Case columnInfo.DataType.FullName
                ' String and Char columns split on MaxLength, which is -1 on a DataColumn with no
                ' limit set. No limit or a limit of 40 gives Text, while a limit of 300 gives
                ' LongVarChar.
                Case GetType(String).FullName, GetType(Char).FullName
                    '文字列
                    If columnInfo.MaxLength <= 255 Then
                        result = DbDataType.Text

                    Else
                        result = DbDataType.LongVarChar
                    End If
                Case GetType(Boolean).FullName
                    '論理値
                    result = DbDataType.Bit
                Case GetType(Byte).FullName
                    '1バイト整数
                    result = DbDataType.TinyInt

                Case GetType(Int16).FullName, GetType(Short).FullName
                    '2バイト整数
                    result = DbDataType.SmallInt

                Case GetType(Int32).FullName, GetType(Integer).FullName

                    result = DbDataType.Integer

                Case GetType(Int64).FullName, GetType(Long).FullName
                    '8バイト整数
                    result = DbDataType.Integer

                Case GetType(Double).FullName
                    '倍精度浮動小数点数
                    result = DbDataType.Double

                Case GetType(Single).FullName
                    '単精度浮動小数点数
                    result = DbDataType.Float

                Case GetType(Decimal).FullName
                    result = DbDataType.Decimal

                ' Date is the Visual Basic name for System.DateTime, so DateTime columns match
                ' here first and get DbDataType.DateTime.
                Case GetType(Date).FullName
                    '時刻
                    result = DbDataType.DateTime

                Case GetType(DateTime).FullName
                    'タイムスタンプ
                    result = DbDataType.Timestamp
                Case Else
                    ' Unlisted types keep VarChar; with a debugger attached, execution halts here
                    ' so the type can be inspected, and without one nothing happens.
                    If Diagnostics.Debugger.IsAttached Then Diagnostics.Debugger.Break()
            End Select

        Catch ex As Exception
            ' Throw without an argument rethrows the original exception with its stack trace
            ' intact.
            Throw
        End Try
        Return result
    End Function

#End Region
End Class
#End Region
End Namespace
