Imports System.Configuration
Imports System.IO
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Systems.Updater.DataOperators
Imports Evdadex.Systems.Updater.Utility

Namespace Forms

    ''' <summary>
    ''' システム更新画面
    ''' </summary>
    ''' <remarks>
    ''' 各種変更内容反映、マスタ更新・削除、PGバージョン管理の更新をクラウドDBからローカルDBへ行う
    ''' </remarks>
    Public Class Z0050Form

#Region "コントロールイベント"

        ''' <summary>
        ''' 実行ボタンクリック
        ''' </summary>
        Private Sub ExecuteButton_Click(sender As Object, e As EventArgs) Handles ExecuteButton.Click
            ' The three steps run in a fixed order: alter definitions, then masters, then program
            ' versions. An exception in one step skips the steps after it, but work that earlier
            ' steps have already committed or recorded stays in place.
            Try
                Me.Cursor = Cursors.WaitCursor
                ' The button stays disabled for the run so a second click cannot start an
                ' overlapping update. The Finally block turns it back on even after an error.
                ExecuteButton.Enabled = False
                WriteLog("更新処理を開始しました。")

                '各種変更内容反映
                ApplyVariousAlter()
                'マスタ更新・削除
                DownloadMasterData()
                'PGバージョン管理
                UpdateModuleVersion()

                WriteLog("更新処理が終了しました。")
            Catch ex As Exception
                ' The error is written to the on-screen list and is also passed to
                ' Logger.WriteError and ExceptionScreen.
                WriteLog("エラーが発生したため処理を中断しました。" & ex.Message)
                Logger.WriteError(ex)
                ExceptionScreen.Display(ex)
            Finally
                ExecuteButton.Enabled = True
                Me.Cursor = Cursors.Default
            End Try
        End Sub

        ''' <summary>
        ''' 閉じるボタンクリック
        ''' </summary>
        Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
            Me.Close()
        End Sub

#End Region

#Region "各種変更内容反映"

        ''' <summary>
        ''' 各種変更内容反映(クラウドの未反映の定義を管理ID順に反映する)
        ''' </summary>
        Private Sub ApplyVariousAlter()
            ' The baseline stays 0 when the local management table has no rows, and the cloud
            ' query then receives 0.
            Dim managementId As Integer = 0
            Dim cloudData As DataTable = Nothing

            Using dop As New Z0050DataOperator("local")
                ' Only the first row's management_id is used as the baseline for the cloud query.
                Dim localData As DataTable = dop.GetLocalVariousAlterManagerData()
                If localData.Rows.Count > 0 Then
                    managementId = Parse.ToInteger(localData.Rows(0)("management_id"), False)
                End If
            End Using
            Using dop As New Z0050DataOperator(EvdadexEnvironment.CloudDatabaseConnectionName)
                cloudData = dop.GetCloudVariousAlterManagerData(managementId)
            End Using

            ' When the cloud returns nothing, this step ends with a log line and writes nothing
            ' locally.
            If cloudData.Rows.Count = 0 Then
                WriteLog("各種変更内容反映：反映する定義はありません。")
                Return
            End If

            ' Rows are handled in the order the cloud query returns them. Each completed row is
            ' recorded locally straight away, so an exception part way through leaves earlier rows
            ' recorded and the failing row unrecorded.
            For Each row As DataRow In cloudData.Rows
                Dim info As VariousAlterInformation = GetVariousAlterInformation(row)
                WriteLog(String.Format("各種変更内容反映：{0} {1} {2}({3})", info.ManagementId, info.DefinitionDate, info.DefinitionOutline, info.FileName))

                Select Case info.DefinitionType
                    ' Bat definitions never set IsComplete, so they are never recorded as applied
                    ' locally.
                    Case AlterDefinitionTypes.Bat
                        'バッチファイルは実行できない
                        WriteLog("  バッチファイルの定義はこのPCでは実行できません。反映していません。")
                    Case AlterDefinitionTypes.Sql
                        ' An SQL file is first copied into the temporary folder and then parsed
                        ' from that copy.
                        ExpandDefinitionFile(info)
                        Dim sqlInfo As VariousAlterSQL = GetVariousAlterSql(info)
                        ' If any connection named in the file is missing from connectionStrings,
                        ' nothing runs and the definition stays unrecorded.
                        If sqlInfo.CanExecuteSql Then
                            ExecuteVariousAlterSql(sqlInfo)
                            info.IsComplete = True
                        Else
                            ' The message joins every connection name from the file, including
                            ' names that are configured.
                            WriteLog(String.Format("  接続先({0})が設定されていないため実行できません。", String.Join(",", sqlInfo.ConnectionName)))
                        End If
                    ' Reports and all other types are copied from the server folder to the
                    ' temporary folder and then to the local folder, overwriting any existing
                    ' file.
                    Case Else
                        '帳票・その他ファイル：展開用フォルダ経由でローカルフォルダへ配置
                        ExpandDefinitionFile(info)
                        Directory.CreateDirectory(info.LocalFolderPath)
                        File.Copy(Path.Combine(info.TemporaryFolderPath, info.FileName), Path.Combine(info.LocalFolderPath, info.FileName), True)
                        WriteLog(String.Format("  {0} に配置しました。", Path.Combine(info.LocalFolderPath, info.FileName)))
                        info.IsComplete = True
                End Select

                '反映済みとして記録
                If info.IsComplete Then
                    ' The completion record is written on its own local connection, separate from
                    ' the transactions used to run the SQL.
                    Using dop As New Z0050DataOperator("local")
                        dop.InsertVariousAlterManagementData(row)
                    End Using
                    WriteLog("  反映しました。")
                End If
            Next
        End Sub

        ''' <summary>
        ''' 各種変更管理データから定義情報を取得
        ''' </summary>
        Private Function GetVariousAlterInformation(row As DataRow) As VariousAlterInformation
            ' definition_type is matched to an enum name ignoring case, so "sql" maps to Sql. An
            ' unknown value makes Enum.Parse throw, which stops the whole update run. The folder
            ' paths are read from appSettings on every call.
            Dim info As New VariousAlterInformation With {
                .ManagementId = Parse.ToInteger(row("management_id"), False),
                .DefinitionDate = Parse.ToString(row("definition_date"), False).Trim,
                .DefinitionOutline = Parse.ToString(row("definition_outline"), False).Trim,
                .DefinitionType = CType([Enum].Parse(GetType(AlterDefinitionTypes), Parse.ToString(row("definition_type"), False).Trim, True), AlterDefinitionTypes),
                .FileName = Parse.ToString(row("file_name"), False).Trim,
                .ServerFolderPath = ConfigurationManager.AppSettings("ServerFolderPath"),
                .TemporaryFolderPath = ConfigurationManager.AppSettings("TemporaryFolderPath"),
                .IsComplete = False}
            '帳票は帳票テンプレートフォルダ、その他は実行フォルダへ配置
            If info.DefinitionType = AlterDefinitionTypes.Reports Then
                ' Reports go to ReportTemplateDirectory. Every other type goes to the process's
                ' current directory, which depends on how the application was started.
                info.LocalFolderPath = ConfigurationManager.AppSettings("ReportTemplateDirectory")
            Else
                info.LocalFolderPath = Environment.CurrentDirectory
            End If
            Return info
        End Function

        ''' <summary>
        ''' 定義ファイルをサーバーフォルダから展開用フォルダへ取得
        ''' </summary>
        Private Sub ExpandDefinitionFile(info As VariousAlterInformation)
            ' CreateDirectory does nothing when the folder already exists. An earlier copy of the
            ' same file is overwritten.
            Directory.CreateDirectory(info.TemporaryFolderPath)
            File.Copy(Path.Combine(info.ServerFolderPath, info.FileName), Path.Combine(info.TemporaryFolderPath, info.FileName), True)
        End Sub

        ''' <summary>
        ''' SQL定義ファイルを読み込む
        ''' </summary>
        ''' <remarks>1行目の「-- 接続名,接続名」が所属アプリケーション(省略時は local)。SQL文は ; で区切る</remarks>
        Private Function GetVariousAlterSql(info As VariousAlterInformation) As VariousAlterSQL
            Dim sqlInfo As New VariousAlterSQL With {
                .DefinitionFilePath = Path.Combine(info.TemporaryFolderPath, info.FileName),
                .SQLScript = New Dictionary(Of Integer, String)}
            Dim text As String = File.ReadAllText(sqlInfo.DefinitionFilePath)

            ' The first line is cut at LF, and Trim removes a trailing CR, so CRLF files work as
            ' well. For example, "-- local, cloud" followed by CRLF yields the names local and
            ' cloud.
            Dim firstLine As String = text.Split({vbLf}, StringSplitOptions.None)(0).Trim
            If firstLine.StartsWith("--") Then
                ' Any first line that begins with "--" is read as connection names, and empty
                ' entries are dropped, so "-- local,,cloud" gives two names. A line of just "--"
                ' gives an empty array. All then returns True and no connection is run, yet the
                ' definition is marked complete.
                sqlInfo.ConnectionName = firstLine.Substring(2).Split(","c).Select(Function(name) name.Trim).Where(Function(name) name <> String.Empty).ToArray
            Else
                ' Without the header line, the script runs only against the local connection.
                sqlInfo.ConnectionName = {"local"}
            End If
            ' The split runs over the whole text, so the header line remains at the front of the
            ' first statement.
            For Each script As String In text.Split({VariousAlterSQL.Delimiter}, StringSplitOptions.None)
                If script.Trim <> String.Empty Then
                    ' Keys count up from 0 in file order. Blank pieces, such as the one after a
                    ' trailing delimiter, are skipped.
                    sqlInfo.SQLScript.Add(sqlInfo.SQLScript.Count, script.Trim)
                End If
            Next
            ' Execution is allowed only when every named connection exists in connectionStrings.
            sqlInfo.CanExecuteSql = sqlInfo.ConnectionName.All(Function(name) ConfigurationManager.ConnectionStrings(name) IsNot Nothing)
            Return sqlInfo
        End Function

        ''' <summary>
        ''' SQL定義を所属アプリケーションの接続ごとに実行
        ''' </summary>
        Private Sub ExecuteVariousAlterSql(sqlInfo As VariousAlterSQL)
            ' Each connection has its own transaction. If the second connection fails, only it is
            ' rolled back, because the first has already committed.
            For Each connectionName As String In sqlInfo.ConnectionName
                Using dop As New Z0050DataOperator(connectionName)
                    dop.BeginTransaction()
                    Try
                        For Each script As String In sqlInfo.SQLScript.Values
                            dop.ExecuteDefinitionSql(script)
                        Next
                        dop.Commit()
                    Catch ex As Exception
                        ' The rollback is followed by a rethrow, so the definition is not marked
                        ' complete and the whole run stops.
                        dop.Rollback()
                        Throw
                    End Try
                End Using
                ' This line is logged only after that connection's commit.
                WriteLog(String.Format("  SQLを実行しました。接続先：{0} {1}文", connectionName, sqlInfo.SQLScript.Count))
            Next
        End Sub

#End Region

#Region "マスタ更新・削除"

        ''' <summary>
        ''' 更新管理・削除管理に載っているマスタをクラウドからローカルへ反映
        ''' </summary>
        Private Sub DownloadMasterData()
            Dim masterData As DataTable = Nothing
            Dim cloudManagement As DataTable = Nothing

            Using dop As New Z0050DataOperator(EvdadexEnvironment.CloudDatabaseConnectionName)
                ' Both lists are fetched once on a single cloud connection. The management list is
                ' then searched in memory for each master.
                masterData = dop.GetUpdateDeleteManagerMasterData()
                cloudManagement = dop.GetMasterUpdateManagementData()
            End Using

            For Each masterRow As DataRow In masterData.Rows
                Dim tableId As String = Parse.ToString(masterRow("master_id"), False).Trim
                ' Each master gets fresh cloud and local connections, so its update and delete
                ' share one local transaction.
                Using cloud As New Z0050DataOperator(EvdadexEnvironment.CloudDatabaseConnectionName)
                    Using local As New Z0050DataOperator("local")
                        'マスタごとにまとめて反映
                        local.BeginTransaction()
                        Try
                            ' Update runs before delete. If either throws, both are rolled back
                            ' for this master and the loop stops, while earlier masters stay
                            ' committed.
                            UpdateMaster(cloud, local, tableId, cloudManagement)
                            DeleteMaster(cloud, local, tableId)
                            local.Commit()
                        Catch ex As Exception
                            local.Rollback()
                            Throw
                        End Try
                    End Using
                End Using
            Next
            ' The count is of masters checked, not of masters that changed.
            WriteLog(String.Format("マスタ更新：{0}マスタを確認しました。", masterData.Rows.Count))
        End Sub

        ''' <summary>
        ''' マスタ更新(ローカルに更新管理がなければ全件入替、あれば前回更新日以降の差分)
        ''' </summary>
        Private Sub UpdateMaster(cloud As Z0050DataOperator, local As Z0050DataOperator, tableId As String, cloudManagement As DataTable)
            Dim cloudRows() As DataRow = cloudManagement.Select(String.Format("master_id='{0}'", tableId))
            ' A master without a cloud update-management row skips the update, but DeleteMaster
            ' still runs for it.
            If cloudRows.Count = 0 Then
                Return
            End If
            Dim cloudRow As DataRow = cloudRows(0)
            Dim localManagement As DataTable = local.GetUpdateManagementMasterByLocalData(tableId)
            ' master_update is compared as trimmed text. Equal values mean the local copy is
            ' current, so nothing is fetched.
            If localManagement.Rows.Count > 0 AndAlso
               Parse.ToString(localManagement.Rows(0)("master_update"), False).Trim.Equals(Parse.ToString(cloudRow("master_update"), False).Trim) Then
                Return
            End If

            Dim data As DataTable
            ' With no local management row, the whole cloud table is fetched. Otherwise only the
            ' rows between the local and cloud master_update times are fetched, and CDate throws
            ' if either value is not a date.
            If localManagement.Rows.Count = 0 Then
                data = cloud.GetTargetMasterData(tableId)
            Else
                data = cloud.GetUpdateMasterByCloudData(tableId, CDate(localManagement.Rows(0)("master_update")), CDate(cloudRow("master_update")))
            End If
            data.TableName = tableId

            Dim columns As IEnumerable(Of DataColumn) = data.Columns.Cast(Of DataColumn)()
            ' For columns code and name with primary key code, the lists become "code, name",
            ' "?code, ?name", "code = ?code, name = ?name" and "Where code = ?code".
            Dim fieldListScript As String = String.Join(", ", columns.Select(Function(column) column.ColumnName))
            Dim parameterListScript As String = String.Join(", ", columns.Select(Function(column) "?" & column.ColumnName))
            Dim setListScript As String = String.Join(", ", columns.Select(Function(column) String.Format("{0} = ?{0}", column.ColumnName)))
            ' The returned table needs its PrimaryKey set for the differential path to match
            ' existing rows.
            Dim whereScript As String = "Where " & String.Join(" And ", data.PrimaryKey.Select(Function(column) String.Format("{0} = ?{0}", column.ColumnName)))

            If localManagement.Rows.Count = 0 Then
                '全件入替
                local.DeleteUpdateMasterData(tableId)
                For Each row As DataRow In data.Rows
                    local.InsertMasterDataToLocal(row, fieldListScript, parameterListScript)
                Next
                local.InsertUpdateManagementData(cloudRow)
            Else
                '差分(主キーで存在すれば更新、なければ追加)
                For Each row As DataRow In data.Rows
                    ' Each row is updated if its primary key exists locally and inserted
                    ' otherwise. Rows removed in the cloud are handled separately through the
                    ' delete management data.
                    If local.GetTargetMasterDataCount(row, whereScript) > 0 Then
                        local.UpdateMasterDataToLocal(row, setListScript, whereScript)
                    Else
                        local.InsertMasterDataToLocal(row, fieldListScript, parameterListScript)
                    End If
                Next
                ' The management row is updated last, so the next run computes differences from
                ' the new cloud timestamp.
                local.UpdateUpdateMasterDataToLocal(cloudRow)
            End If
            ' The count covers every fetched row, including rows that only updated existing data.
            WriteLog(String.Format("マスタ更新：{0}({1}) {2}件を取り込みました。", Parse.ToString(cloudRow("master_name"), False).Trim, tableId, data.Rows.Count))
        End Sub

        ''' <summary>
        ''' マスタ削除(ローカルで最後に反映した削除管理より新しいクラウドの削除管理を適用)
        ''' </summary>
        Private Sub DeleteMaster(cloud As Z0050DataOperator, local As Z0050DataOperator, tableId As String)
            Dim localData As DataTable = local.GetDeleteManagementMasterByLocalData(tableId)
            Dim lastRow As DataRow
            If localData.Rows.Count > 0 Then
                ' The last row of the local result is taken as the latest applied entry, which
                ' relies on the order the query returns.
                lastRow = localData.Rows(localData.Rows.Count - 1)
            Else
                ' With no local history, a placeholder row carries the master_id and
                ' DateTime.MinValue as its update_date.
                lastRow = localData.NewRow()
                lastRow("master_id") = tableId
                lastRow("update_date") = DateTime.MinValue
            End If

            Dim cloudData As DataTable = cloud.GetDeleteManagementMasterByCloudData(lastRow)
            If cloudData.Rows.Count = 0 Then
                Return
            End If

            Dim count As Integer = 0
            ' Deletions are applied oldest first by create_date. A blank condition is passed as
            ' Nothing, and the returned counts are summed.
            For Each row As DataRow In cloudData.Select("", "create_date")
                Dim condition As String = Parse.ToString(row("condition_sentence"), False).Trim
                count += local.DeleteMasterData(row, If(condition = String.Empty, Nothing, condition))
            Next

            '削除管理を最新の内容で記録
            Dim latestRow As DataRow = cloudData.Select("", "update_date Desc")(0)
            If localData.Rows.Count = 0 Then
                local.InsertDeleteManagementData(latestRow)
            Else
                local.UpdateDeleteManagerDataToLocal(latestRow)
            End If
            WriteLog(String.Format("マスタ削除：{0}({1}) {2}件を削除しました。", Parse.ToString(latestRow("master_name"), False).Trim, tableId, count))
        End Sub

#End Region

#Region "PGバージョン管理"

        ''' <summary>
        ''' クラウドとバージョンが異なるモジュールを更新対象(version_update_flg = 1)にする
        ''' </summary>
        Private Sub UpdateModuleVersion()
            Dim cloudData As DataTable = Nothing
            Dim count As Integer = 0

            Using dop As New Z0050DataOperator(EvdadexEnvironment.CloudDatabaseConnectionName)
                cloudData = dop.GetCloudProgramVersionMasterData(False)
            End Using

            Using dop As New Z0050DataOperator("local")
                ' All modules share one transaction, so any failure rolls back every flag change
                ' and insert.
                dop.BeginTransaction()
                Try
                    For Each row As DataRow In cloudData.Rows
                        Dim info As ModuleInformaion = UpdaterUtility.GetUpdateSystemVersionData(row)
                        Dim localData As DataTable = dop.GetLocalProgramVersionMasterToRecodeData(info)
                        ' A module missing locally is added with an empty version and flag "1".
                        If localData.Rows.Count = 0 Then
                            '未登録のモジュールはバージョン未確認で追加
                            info.ModuleVersion = String.Empty
                            info.ModuleVersionUpdateFlg = "1"
                            dop.InsertLocalProgramVersionMaster(info)
                            WriteLog(String.Format("PGバージョン管理：{0} を追加しました。(更新対象)", info.ModuleName))
                            count += 1
                        Else
                            Dim target As ModuleInformaion = UpdaterUtility.GetUpdateSystemVersionData(localData.Rows(0))
                            ' The flag is set only when the versions differ and the module is not
                            ' already flagged. Modules already flagged are neither rewritten nor
                            ' counted.
                            If Not target.ModuleVersion.Equals(info.ModuleVersion) AndAlso Not target.ModuleVersionUpdateFlg.Equals("1") Then
                                target.ModuleVersionUpdateFlg = "1"
                                ' target still carries the local version, and only its flag is
                                ' changed here. For example, local 1.0.0 against cloud 1.0.1 is
                                ' flagged while keeping 1.0.0.
                                dop.UpdateLocalProgramVersionMaster(target, False)
                                WriteLog(String.Format("PGバージョン管理：{0} {1} → {2} を更新対象にしました。", info.ModuleName, target.ModuleVersion, info.ModuleVersion))
                                count += 1
                            End If
                        End If
                    Next
                    dop.Commit()
                Catch ex As Exception
                    dop.Rollback()
                    Throw
                End Try
            End Using
            ' The closing line is logged only when nothing was added or flagged.
            If count = 0 Then
                WriteLog("PGバージョン管理：更新対象のモジュールはありません。")
            End If
        End Sub

#End Region

        ''' <summary>
        ''' 処理内容を一覧に表示
        ''' </summary>
        Private Sub WriteLog(message As String)
            ' The message is appended and the list scrolls to the newest entry. Refresh repaints
            ' at once, because the update runs on the UI thread inside the click handler.
            LogListBox.Items.Add(message)
            LogListBox.TopIndex = LogListBox.Items.Count - 1
            LogListBox.Refresh()
        End Sub

    End Class

End Namespace
