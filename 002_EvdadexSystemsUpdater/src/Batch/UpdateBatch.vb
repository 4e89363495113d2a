' Runs in one of two modes, chosen by the first argument: "c" compares update information in a
' cloud database with the local one and reports what is pending through the process exit code, and
' "u" refreshes local program version records from cloud versions and the files on disk. In check
' mode a staged loop runs four steps in a fixed order: make sure the management tables exist, read
' local data, read cloud data, then compare. The local read must come before the cloud read
' because the cloud query takes a management_id taken from the local result. Both data arrays
' share the DataIndex slot layout, and exceptions from either mode end up logged in Start rather
' than escaping the batch.
Imports System.IO
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass.Batch
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Systems.Updater.DataOperators
Imports Evdadex.Systems.Updater.Utility

Namespace Batch

    Public Class UpdateBatch
        Inherits ApplicationBatch

        ''' <summary>
        ''' 処理区分コード
        ''' </summary>
        ''' <remarks></remarks>
        Private Structure ArgumentCode

            ''' <summary>比較：c</summary>
            Public Const Check As String = "c"

            ''' <summary>更新：u</summary>
            Public Const Update As String = "u"

        End Structure

        ''' <summary>
        ''' データセットインデックス
        ''' </summary>
        ''' <remarks></remarks>
        Private Enum DataIndex

            ''' <summary>項目数</summary>
            ElementCount = 4

            ''' <summary>各種変更内容反映データ</summary>
            VariousAlter = 1

            ''' <summary>Engine機器更新マスタ</summary>
            MasterData_Update = 2

            ''' <summary>Engine機器更新マスタ</summary>
            MasterData_Delete = 3

            ''' <summary>Systemモジュール情報</summary>
            SystemModule = 4

        End Enum

        ''' <summary>
        ''' 引数インデックス
        ''' </summary>
        ''' <remarks></remarks>
        Private Enum ArgumentIndex

            ''' <summary>処理区分</summary>
            ProcessDivision = 1

        End Enum

        Public Sub New()

        End Sub

        Public Overrides Sub Start()

            Try
                ' The argument is lower-cased, so "C" and "U" also match; any other value matches
                ' neither case, so nothing runs and the exit code is not touched here.
                Select Case _args(ArgumentIndex.ProcessDivision).ToLower()
                    Case ArgumentCode.Check
                        '比較
                        CheckUpdateInformation()
                    Case ArgumentCode.Update
                        '更新
                        UpdateLocalVersionInformation()
                End Select

            Catch ex As Exception
                ' Errors are logged and swallowed, so the process ends with whatever exit code was
                ' last assigned.
                Logger.WriteError(ex)
            End Try

        End Sub

#Region "更新情報確認"

        ''' <summary>
        ''' 更新情報確認
        ''' </summary>
        Private Sub CheckUpdateInformation()

            Try
                Dim flg As Boolean = False
                Dim count As Integer = 0

                ' ElementCount is 4, so each array has slots 0 to 4; slot 0 is never filled and
                ' data sits in slots 1 to 4, matching the other DataIndex values.
                Dim cloudData(DataIndex.ElementCount) As DataTable
                Dim localData(DataIndex.ElementCount) As DataTable

                ' count picks steps 1 to 4 in order, and a False from any step stops the loop
                ' before the next one; after step 4 returns True, count 5 reaches Case Else and
                ' leaves. The first three steps either return True or throw, so in practice only
                ' an exception ends the sequence early.
                Do
                    count += 1
                    Select Case count
                        Case 1
                            '念の為テーブル作成
                            flg = ExistLocalVariousAlterTable()
                        Case 2
                            'ローカルデータ取得
                            flg = GetLocalData(localData)
                        Case 3
                            'クラウドデータ取得
                            flg = GetCloudData(cloudData, localData)
                        Case 4
                            'データ比較(最有効化判断)
                            flg = CompareData(cloudData, localData)
                        Case Else
                            Exit Do
                    End Select
                Loop While flg

                'データ破棄
                For i As Integer = 0 To DataIndex.ElementCount
                    ' Slot 0, and any slot a step did not reach, is still Nothing, hence the null
                    ' checks before disposing.
                    If Not IsNull(cloudData(i)) Then
                        cloudData(i).Dispose()
                    End If
                    If Not IsNull(localData(i)) Then
                        localData(i).Dispose()
                    End If
                Next

            Catch ex As Exception
                ' Rethrown so that Start logs it.
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' 是否各種変更内容反映(ローカル)存在
        ''' </summary>
        ''' <returns>正常：true 失敗：false</returns>
        ''' <remarks></remarks>
        Private Function ExistLocalVariousAlterTable() As Boolean

            ' Stays False only if an exception occurs before the final assignment, but every catch
            ' here rethrows, so callers see either True or an exception.
            Dim reVal As Boolean = False

            Try

                ' The same check-then-create runs against both the "local" and the "update"
                ' connections, so both databases hold ma_various_alter_manager and its index
                ' before any later step reads them. A count of 0 from the definition lookup means
                ' the table is absent.
                Using dop As New Z0050DataOperator("local")
                    Try
                        'テーブルが存在しない場合
                        If dop.GetExistsTableDefinitionDataCount("ma_various_alter_manager") = 0 Then
                            'テーブル作成
                            dop.CreateVariousAlterManagerTable()
                            dop.CreateVariousAlterManagerTableIndex()
                        End If

                    Catch ex As Exception
                        Throw
                    End Try
                End Using

                ' Same creation logic as above, applied to the "update" connection.
                Using dop As New Z0050DataOperator("update")
                    Try
                        'テーブルが存在しない場合
                        If dop.GetExistsTableDefinitionDataCount("ma_various_alter_manager") = 0 Then
                            'テーブル作成
                            dop.CreateVariousAlterManagerTable()
                            dop.CreateVariousAlterManagerTableIndex()
                        End If

                    Catch ex As Exception
                        Throw
                    End Try
                End Using

                reVal = True

            Catch ex As Exception
                Throw
            End Try

            Return reVal

        End Function

        ''' <summary>
        ''' クラウドサーバDB データ取得
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns>正常：true 失敗：false</returns>
        ''' <remarks></remarks>
        Private Function GetCloudData(ByRef data() As DataTable,
                                      ByVal localData() As DataTable) As Boolean

            Dim reVal As Boolean = False

            Try
                ' Reads all four cloud data sets through one connection that the Using block
                ' closes, even when a query throws.
                Using dop As New Z0050DataOperator(EvdadexEnvironment.CloudDatabaseConnectionName)
                    Try
                        ' management_id defaults to 0 when the local various-alter table is
                        ' missing or empty. Otherwise it is the value from its first row, e.g. a
                        ' first local row with management_id 12 sends 12 to the cloud query.
                        Dim management_id As Integer = 0
                        If Not IsNull(localData(DataIndex.VariousAlter)) AndAlso _
                                      localData(DataIndex.VariousAlter).Rows.Count > 0 Then
                            management_id = Parse.ToInteger(localData(DataIndex.VariousAlter).Rows(0)("management_id"), False)
                        End If

                        '各種変更内容反映データ取得
                        data(DataIndex.VariousAlter) = dop.GetCloudVariousAlterManagerData(management_id)
                        'Engine機器更新マスタ
                        data(DataIndex.MasterData_Update) = dop.GetMasterUpdateManagementData()
                        'Engine機器更新マスタ
                        data(DataIndex.MasterData_Delete) = dop.GetMasterDeleteManagementData()
                        'Systemモジュール情報
                        data(DataIndex.SystemModule) = dop.GetCloudProgramVersionMasterData(False)

                    Catch ex As Exception
                        Throw
                    End Try
                End Using

                reVal = True

            Catch ex As Exception
                Throw
            End Try

            Return reVal

        End Function

        ''' <summary>
        ''' ローカルDB データ取得
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns>正常：true 失敗：false</returns>
        ''' <remarks></remarks>
        Private Function GetLocalData(ByRef data() As DataTable) As Boolean

            Dim reVal As Boolean = False

            Try
                ' Fills the same slots as GetCloudData from the "local" connection. Note that the
                ' SystemModule slot uses the same GetCloudProgramVersionMasterData(False) call as
                ' the cloud side, run here against the local database.
                Using dop As New Z0050DataOperator("local")
                    Try
                        '各種変更内容反映データ取得
                        data(DataIndex.VariousAlter) = dop.GetLocalVariousAlterManagerData()
                        'Engine機器更新マスタ
                        data(DataIndex.MasterData_Update) = dop.GetMasterUpdateManagementData()
                        'Engine機器更新マスタ
                        data(DataIndex.MasterData_Delete) = dop.GetDeleteManagementMasterByLocalData()
                        'Systemモジュール情報
                        data(DataIndex.SystemModule) = dop.GetCloudProgramVersionMasterData(False)

                    Catch ex As Exception
                        Throw
                    End Try
                End Using

                reVal = True

            Catch ex As Exception
                Throw
            End Try

            Return reVal

        End Function

        ''' <summary>
        ''' データ比較(最有効化判断)
        ''' </summary>
        ''' <param name="cloudData"></param>
        ''' <param name="localData"></param>
        ''' <returns>正常：true 失敗：false</returns>
        ''' <remarks></remarks>
        Private Function CompareData(ByVal cloudData() As DataTable,
                                     ByVal localData() As DataTable) As Boolean

            Dim reVal As Boolean = False

            Try
                Dim updateStatus As Boolean = False
                Dim deleteStatus As Boolean = False
                Dim systemStatus As Boolean = False
                Dim alterStatus As Boolean = False

                ' Each helper reduces one pair of tables to a yes/no flag, and the flags then pick
                ' the exit code; update and delete changes are merged into one "download/script"
                ' condition.
                alterStatus = CompareDataVariousMaster(cloudData(DataIndex.VariousAlter))
                updateStatus = CompareDataMasterUpdateManagementData(cloudData(DataIndex.MasterData_Update), localData(DataIndex.MasterData_Update))
                deleteStatus = CompareDataMasterDeleteManagementData(cloudData(DataIndex.MasterData_Delete), localData(DataIndex.MasterData_Delete))
                systemStatus = CompareDataSystemVersion(cloudData(DataIndex.SystemModule), localData(DataIndex.SystemModule))

                ' The exit code encodes the combination of (update or delete, system,
                ' various-alter). For example, an update change with no system change and
                ' various-alter rows present gives 6. Seven of the eight combinations are mapped;
                ' when all flags are False no branch matches and the exit code is left unchanged.
                If (updateStatus OrElse deleteStatus) AndAlso
                   systemStatus AndAlso alterStatus Then
                    'ダウンロード・スクリプト適用があり、システム更新あり、各種変更内容反映データあり
                    Environment.ExitCode = 8

                ElseIf (updateStatus OrElse deleteStatus) AndAlso
                       Not systemStatus AndAlso alterStatus Then
                    'ダウンロード・スクリプト適用があり、システム更新がなく、各種変更内容反映データあり
                    Environment.ExitCode = 6

                ElseIf Not updateStatus AndAlso Not deleteStatus AndAlso
                       systemStatus AndAlso alterStatus Then
                    'ダウンロード・スクリプト適用がなく、システム更新があり、各種変更内容反映データあり
                    Environment.ExitCode = 7

                ElseIf (updateStatus OrElse deleteStatus) AndAlso
                       systemStatus AndAlso Not alterStatus Then
                    'ダウンロード・スクリプト適用があり、システム更新あり、各種変更内容反映データなし
                    Environment.ExitCode = 3

                ElseIf (updateStatus OrElse deleteStatus) AndAlso
                       Not systemStatus AndAlso Not alterStatus Then
                    'ダウンロード・スクリプト適用があり、システム更新なし、各種変更内容反映データなし
                    Environment.ExitCode = 2

                ElseIf Not updateStatus AndAlso Not deleteStatus AndAlso
                       systemStatus AndAlso Not alterStatus Then
                    'ダウンロード・スクリプト適用がなく、システム更新あり、各種変更内容反映データなし
                    Environment.ExitCode = 1

                ElseIf Not updateStatus AndAlso Not deleteStatus AndAlso
                       Not systemStatus AndAlso alterStatus Then
                    'ダウンロード・スクリプト適用がなく、システム更新なし、各種変更内容反映データあり
                    Environment.ExitCode = 5

                End If

                ' Only update and system changes make this step return True; delete and
                ' various-alter changes affect just the exit code. Since this is the last step,
                ' the check loop ends either way.
                If updateStatus OrElse
                   systemStatus Then
                    reVal = True
                End If

            Catch ex As Exception
                Throw
            End Try

            Return reVal

        End Function

        ''' <summary>
        ''' 各種変更内容反映データ比較
        ''' </summary>
        ''' <param name="cloudData">クラウドデータセット</param>
        ''' <returns>True：あり　False：なし</returns>
        ''' <remarks></remarks>
        Private Function CompareDataVariousMaster(ByVal cloudData As DataTable) As Boolean

            Dim reVal As Boolean = False

            Try
                ' Any row returned by the cloud query counts as pending various-alter data. A
                ' Nothing table counts as none.
                If Not IsNull(cloudData) AndAlso
                   cloudData.Rows.Count > 0 Then
                    reVal = True
                End If

            Catch ex As Exception
                Throw
            End Try

            Return reVal

        End Function

        ''' <summary>
        ''' データ比較(ダウンロード・スクリプト適用)
        ''' </summary>
        ''' <param name="cloudData">クラウドデータセット</param>
        ''' <param name="localData">ローカルデータセット</param>
        ''' <returns>True：あり　False：なし</returns>
        ''' <remarks></remarks>
        Private Function CompareDataMasterUpdateManagementData(ByVal cloudData As DataTable,
                                                               ByVal localData As DataTable) As Boolean

            Dim reVal As Boolean = False

            Try
                ' A different row count is reported as a change at once, without looking at
                ' individual rows.
                If cloudData.Rows.Count <> localData.Rows.Count Then
                    reVal = True
                Else
                    ' With equal counts, each cloud row is looked up in the local table by
                    ' master_id with a DataTable.Select filter, and the first difference found
                    ' ends the scan.
                    For Each row As DataRow In cloudData.Rows
                        Dim selectString As String = String.Format("master_id='{0}'", Parse.ToString(row("master_id"), False).Trim)
                        Dim dtRows() As DataRow = localData.Select(selectString)

                        'データが存在しない
                        If Not IsDBNull(dtRows) AndAlso dtRows.Count = 0 Then
                            reVal = True
                            Exit For
                        End If

                        ' master_update values are compared as trimmed strings, so "3" and "3 "
                        ' count as equal while "3" and "03" do not.
                        Dim cloudModuleVersion As String = Parse.ToString(row("master_update"), False).Trim
                        Dim localModuleVersion As String = Parse.ToString(dtRows(0)("master_update"), False).Trim
                        'データが異なる
                        If Not cloudModuleVersion.Equals(localModuleVersion) Then
                            reVal = True
                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
                Throw
            End Try

            Return reVal

        End Function

        ''' <summary>
        ''' データ比較(ダウンロード・スクリプト適用)
        ''' </summary>
        ''' <param name="cloudData">クラウドデータセット</param>
        ''' <param name="localData">ローカルデータセット</param>
        ''' <returns>True：あり　False：なし</returns>
        ''' <remarks></remarks>
        Private Function CompareDataMasterDeleteManagementData(ByVal cloudData As DataTable,
                                                               ByVal localData As DataTable) As Boolean

            Dim reVal As Boolean = False

            Try
                ' Unlike the update comparison, there is no row-count test here. Only cloud rows
                ' are checked, so a row that exists only locally does not count as a change.
                For Each row As DataRow In cloudData.Rows
                    Dim selectString As String = String.Format("master_id='{0}'", Parse.ToString(row("master_id"), False).Trim)
                    Dim dtRows() As DataRow = localData.Select(selectString)

                    'データが存在しない
                    If Not IsDBNull(dtRows) AndAlso dtRows.Count = 0 Then
                        reVal = True
                        Exit For
                    End If

                    'データが異なる
                    If Not DateTime.Parse(CStr(row("max_update_date"))).Equals(DateTime.Parse(CStr(dtRows(0)("update_date")))) Then
                        reVal = True
                        Exit For
                    End If
                Next

            Catch ex As Exception
                Throw
            End Try

            Return reVal

        End Function

        ''' <summary>
        ''' データ比較(システム更新)
        ''' </summary>
        ''' <param name="cloudData">クラウドデータセット</param>
        ''' <param name="localData">ローカルデータセット</param>
        ''' <returns>True：あり　False：なし</returns>
        ''' <remarks></remarks>
        Private Function CompareDataSystemVersion(ByVal cloudData As DataTable,
                                                  ByVal localData As DataTable) As Boolean

            Dim reVal As Boolean = False

            Try
                ' Same approach as the master update comparison, but rows are keyed by module_name
                ' and their trimmed version strings are compared.
                If cloudData.Rows.Count <> localData.Rows.Count Then
                    reVal = True
                Else
                    For Each row As DataRow In cloudData.Rows
                        Dim selectString As String = String.Format("module_name='{0}'", Parse.ToString(row("module_name"), False).Trim)
                        Dim dtRows() As DataRow = localData.Select(selectString)

                        'データが存在しない
                        If Not IsDBNull(dtRows) AndAlso dtRows.Count = 0 Then
                            reVal = True
                            Exit For
                        End If

                        Dim cloudVesion As String = Parse.ToString(row("version"), False).Trim
                        Dim localVersion As String = Parse.ToString(dtRows(0)("version"), False).Trim
                        'データが異なる
                        If Not cloudVesion.Equals(localVersion) Then
                            reVal = True
                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
                Throw
            End Try

            Return reVal

        End Function

#End Region

#Region "更新情報更新"

        ''' <summary>
        ''' 更新情報更新
        ''' </summary>
        Private Sub UpdateLocalVersionInformation()

            ' Fetches the cloud version list, then the local one, then writes the merged result.
            ' Exit code 0 is set only if all three steps succeed.
            Try
                Dim cloudData As DataTable = Nothing
                Dim localData As DataTable = Nothing

                'クラウドサーバ側バージョン情報
                GetCloudProgramVersionData(cloudData)
                'ローカル側バージョン情報
                GetLocalProgramVersionData(localData)

                'ローカルバージョン情報更新
                UpdateLocalVersionInformationData(cloudData, localData)


                Environment.ExitCode = 0

            Catch ex As Exception
                ' On failure the error is logged here and not rethrown, so the exit code keeps its
                ' earlier value instead of 0.
                Logger.WriteError(ex)
            End Try

        End Sub

        ''' <summary>
        ''' クラウドサーバー側一覧情報取得
        ''' </summary>
        ''' <param name="data"></param>
        ''' <remarks></remarks>
        Private Sub GetCloudProgramVersionData(ByRef data As DataTable)

            Try
                Using dop As New Z0050DataOperator(EvdadexEnvironment.CloudDatabaseConnectionName)
                    Try
                        ' Passes False where the local read passes True.
                        data = dop.GetCloudProgramVersionMasterData(False)
                    Catch ex As Exception
                        Throw
                    End Try
                End Using

            Catch ex As Exception
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' ローカル側一覧情報取得
        ''' </summary>
        ''' <param name="data"></param>
        ''' <remarks></remarks>
        Private Sub GetLocalProgramVersionData(ByRef data As DataTable)

            Try
                Using dop As New Z0050DataOperator("local")
                    Try
                        '一覧情報取得
                        data = dop.GetCloudProgramVersionMasterData(True)
                    Catch ex As Exception
                        Throw
                    End Try
                End Using

            Catch ex As Exception
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' バージョン情報更新
        ''' </summary>
        ''' <param name="cloudData"></param>
        ''' <param name="localData"></param>
        ''' <remarks></remarks>
        Private Sub UpdateLocalVersionInformationData(ByVal cloudData As DataTable, ByVal localData As DataTable)

            Try
                ' All row updates share one transaction: every module is committed together, or
                ' any exception rolls all of them back and is rethrown.
                Using dop As New Z0050DataOperator("local")
                    dop.BeginTransaction()
                    Try
                        ' Walks the local rows, so a module that exists only in the cloud list is
                        ' never added, and a local module with no cloud match is skipped by the
                        ' Continue For below.
                        For Each row As DataRow In localData.Rows

                            Dim moduleName As String = Parse.ToString(row("module_name"), False).Trim
                            Dim selectString As String = String.Format("module_name = '{0}'", moduleName)
                            Dim filtered = cloudData.Select(selectString)

                            If IsNull(filtered) OrElse
                               filtered.Count = 0 Then
                                Continue For
                            End If

                            '更新バージョン
                            Dim moduleVersion As String = Parse.ToString(filtered(0)("version"), False).Trim
                            'ファイルのバージョン 最新状態：True / 更新が必要：False
                            Dim flg As Boolean = CompareFileVersion(moduleName, moduleVersion)

                            ' The record to write is built from the local row, so its fields start
                            ' from the local values.
                            Dim target As ModuleInformaion = UpdaterUtility.GetUpdateSystemVersionData(row)

                            ' The stored version moves to the cloud version only after the file
                            ' itself has been confirmed at that version; otherwise the version
                            ' read from the local row is kept.
                            If flg Then
                                target.ModuleVersion = moduleVersion
                            End If

                            ' The update flag is cleared to "0" for every matched module, whatever
                            ' flg is, and flg is also passed to the update call.
                            target.ModuleVersionUpdateFlg = "0"
                            dop.UpdateLocalProgramVersionMaster(target, flg)


                        Next
                        dop.Commit()
                    Catch ex As Exception
                        dop.Rollback()
                        Throw
                    End Try
                End Using

            Catch ex As Exception
                Throw
            End Try


        End Sub

        ''' <summary>
        ''' バージョン比較
        ''' </summary>
        ''' <param name="moduleName"></param>
        ''' <param name="newVersion"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CompareFileVersion(ByVal moduleName As String, ByVal newVersion As String) As Boolean

            Dim reVal As Boolean = False

            Try
                ' The path is built from the current working directory, not the executable's
                ' folder, so the batch must run with the module files in its working directory.
                Dim file As New FileInfo(Path.Combine(Environment.CurrentDirectory, moduleName))

                If file.Exists Then
                    Dim info As FileVersionInfo = FileVersionInfo.GetVersionInfo(file.FullName)

                    ' Requires an exact match with the trimmed FileVersion string. A file with no
                    ' version resource gives Nothing here, so Trim throws; that exception is
                    ' caught below and the result is False.
                    If newVersion.Equals(info.FileVersion.Trim) Then
                        reVal = True
                    End If
                End If
            Catch ex As Exception
                ' Errors are logged and not rethrown, so any failure reads as "update needed"
                ' (False) rather than stopping the transaction.
                Logger.WriteError(ex)
            End Try

            Return reVal

        End Function

#End Region

    End Class

End Namespace
