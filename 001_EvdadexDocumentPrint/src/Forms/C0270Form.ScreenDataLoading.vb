' Loads and prepares the data this form shows. Code master rows can be fetched and filtered by the
' digit in their code key, and the work-kind and area-correction combo boxes are filled from the
' division master. SetHashTable zeroes the cost tables that totals are later built in.
' DispconstructionData reads the saved estimate for _initData, copies its first row into form
' state, then shows it, sets the latest award rate, reads items and pushes master data to the
' screen, in that order. Most methods log errors through Logger and rethrow them, while
' SetHashTable shows them on screen instead.
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Entities
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Venders.MicrosoftOffice
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.Entities
Imports Evdadex.Common.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation.Controls
Imports Evdadex.Operation.DataOperators
Imports System.Drawing
Imports System.Windows.Forms.ComboBox
Imports System.Windows.Forms
Imports DP = Tortalix.Standard.Controls.DataGridViewPropertyFormatEx

Namespace Forms

    Partial Public Class C0270Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "CodemasterDataSet"
        '-------------------------------------------------------------------------
        '　機能：Codemaster_dataからデータを抽出、Listへ
        '　引数：DataOperator,コード区分(ValueId）、検索するコードkey(任意)
        '　戻値：DataTable
        '　備考：
        '-------------------------------------------------------------------------
        Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator, ByVal codeId As String,
                                               Optional codekey As String = Nothing) As DataTable
            ' Wraps one master query. The code ID and the optional code key go into a
            ' CodeDataEntity, so leaving out codekey leaves CodeKey as Nothing. The operator's
            ' GetCodeDataMasterData result is returned as is, and any failure is logged and thrown
            ' on to the caller.
            Dim dt As DataTable = Nothing
            ' コードkey(任意)も検索条件にする
            Dim ety As New CodeDataEntity With {.CodeId = codeId, .CodeKey = codekey}
            Try
                dt = dop.GetCodeDataMasterData(ety)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return dt
        End Function
#End Region

#Region "各ワークテーブル用見出し・内訳データセット"
        '-------------------------------------------------------------------------
        '　機能：ワークテーブルデータセット
        '　引数：マスターテーブル
        '　戻値：データテーブル
        '　備考：ワーク区分に応じたデータセット
        '-------------------------------------------------------------------------
        Private Function GetSelectMasterData(ByVal mstData As DataTable, ByVal wKbn As String) As DataTable
            ' Builds a fresh table with the MasterColumsSet layout and copies into it every master
            ' row whose code_key has, as its second character, the digit chosen by wKbn.
            Dim dt As DataTable = MasterColumsSet()
            Dim row As DataRow
            Dim functionFlag As Boolean = False
            Try
                ' Each row is tested on its own. The flag is cleared after a copy so that a match
                ' does not carry over to the next row.
                For i = 0 To mstData.Rows.Count - 1
                    Dim kName_key As String = mstData.Rows(i).Item("code_key").ToString()
                    ' wKbn 1, 2 and 3 select second characters "1", "2" and "3". wKbn 4 selects
                    ' "1", the same as wKbn 1, and any other value selects no rows, giving an
                    ' empty table. For example, with wKbn "2" the key "K201" is copied and "K101"
                    ' is not.
                    Select Case wKbn.ToString
                        Case 1
                            ' Substring(1, 1) needs a key of at least two characters. A shorter
                            ' key raises ArgumentOutOfRangeException, which the ArgumentException
                            ' handler below logs and rethrows. The character is compared with a
                            ' number, so it is converted to a number before the test.
                            If kName_key.Substring(1, 1) = 1 Then
                                functionFlag = True
                            End If
                        Case 2
                            If kName_key.Substring(1, 1) = 2 Then
                                functionFlag = True
                            End If
                        Case 3
                            If kName_key.Substring(1, 1) = 3 Then
                                functionFlag = True
                            End If
                        Case 4
                            If kName_key.Substring(1, 1) = 1 Then
                                functionFlag = True
                            End If
                    End Select

                    If functionFlag Then
                        row = dt.NewRow()
                        ' Values are copied by position, so mstData's columns must come in the
                        ' same order as those of MasterColumsSet for each value to land in the
                        ' matching column.
                        row.ItemArray = mstData.Rows(i).ItemArray
                        dt.Rows.Add(row)
                        functionFlag = False
                    End If
                Next
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Creates the empty 20-column layout used by GetSelectMasterData. Every column is a
        ''' string, the two applicability dates included, except seq, which is Integer, and
        ''' insert_date and update_date, which are DateTime.
        ''' </summary>
        Private Function MasterColumsSet() As DataTable
            Dim dt As New DataTable

            Try
                With dt
                    '　型の指定
                    '　ユーザーコード
                    .Columns.Add("user_code", GetType(String))
                    '　ユーザーコード枝番号
                    .Columns.Add("user_code_eda", GetType(String))
                    '　コードID
                    .Columns.Add("code_id", GetType(String))
                    '　コードキー
                    .Columns.Add("code_key", GetType(String))
                    '　適用開始日
                    .Columns.Add("tekiyo_ymd_start", GetType(String))
                    '　適用終了日
                    .Columns.Add("tekiyo_ymd_end", GetType(String))
                    '　コード区分
                    .Columns.Add("code_kbn", GetType(String))

                    '　名称1
                    .Columns.Add("name1", GetType(String))
                    '　名称2
                    .Columns.Add("name2", GetType(String))
                    '　名称3
                    .Columns.Add("name3", GetType(String))
                    '　名称4
                    .Columns.Add("name4", GetType(String))
                    '　名称5
                    .Columns.Add("name5", GetType(String))
                    '　項目1
                    .Columns.Add("item1", GetType(String))
                    '　項目2
                    .Columns.Add("item2", GetType(String))
                    '　項目3
                    .Columns.Add("item3", GetType(String))
                    '　項目4
                    .Columns.Add("item4", GetType(String))
                    '　項目5
                    .Columns.Add("item5", GetType(String))

                    '出力順
                    .Columns.Add("seq", GetType(Integer))
                    '　登録日
                    .Columns.Add("insert_date", GetType(DateTime))
                    '　更新日
                    .Columns.Add("update_date", GetType(DateTime))
                End With
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return dt
        End Function

#End Region

#Region "コンボボックスデータセット処理"
        '-------------------------------------------------------------------------
        '　機能：コンボボックスセット（工種）
        '　引数：データオペレーター、効力日
        '　戻値：
        '　備考：
        '-------------------------------------------------------------------------
        Private Sub SetWorkKindComboboxList(ByRef dop As Tortalix.Standard.BaseClass.DataOperation.DataOperator,
                                            ByVal effectiveDate As String)
            ' Fills the work-kind combo box from the division master using division type "2",
            ' filtered by the work category, the effective date and the type number held in
            ' _initData. An empty result leaves the combo box as it was.
            Try
                ' The division operator is built on the caller's DataOperator and is disposed when
                ' the Using block ends.
                Using dopDividionData As New Evdadex.Common.DataOperators.DivisionMasterDataOperator(dop)

                    '　工種情報取得
                    Dim dt As DataTable = dopDividionData.GetDivisionMasterData("2", _initData.WorkKubun, effectiveDate, _initData.TypeNbr, "")

                    '　工種コンボボックス設定
                    If dt.Rows.Count > 0 Then
                        KousyuComboBoxEx.SetListItems(dt, "division_number", "division_name", False)
                    End If

                    If Not dt Is Nothing Then dt.Dispose()
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        '-------------------------------------------------------------------------
        '　機能：コンボボックスセット（地区補正）
        '　引数：データオペレーター、効力日
        '　戻値：
        '　備考：
        '-------------------------------------------------------------------------
        Private Sub SetAreaCorrectionComboboxList(ByRef dop As Tortalix.Standard.BaseClass.DataOperation.DataOperator,
                                                  ByVal effectiveDate As String)
            ' Follows the same flow as SetWorkKindComboboxList but uses division type "1" and an
            ' empty type number, and fills the area-correction combo box. The bare Throw below
            ' rethrows with the original stack trace kept.
            Try
                Using dopDividionData As New Evdadex.Common.DataOperators.DivisionMasterDataOperator(dop)

                    '　地区補正情報取得
                    Dim dt As DataTable = dopDividionData.GetDivisionMasterData("1", _initData.WorkKubun, effectiveDate, "", "")

                    '　地区補正コンボボックス設定
                    If dt.Rows.Count > 0 Then
                        TikuHoseiComboBoxEx.SetListItems(dt, "division_number", "division_name", False)
                    End If

                    If Not dt Is Nothing Then dt.Dispose()
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

#End Region

#Region "ハッシュテーブル"
        ''' <summary>
        ''' Sets up the tables that cost totals are built in. With kbn 0 it first adds a 0 entry for
        ''' each calculation-expense key to the eight _directConstructionCosts tables, and a 0 entry
        ''' for each expense key to the eight _reportDirectConstructionCosts tables. For any kbn it
        ''' then writes 0 into every item-and-key cell of the sixteen common temporary construction
        ''' tables. Errors are logged and shown on screen but not rethrown, so the caller carries on
        ''' and the tables after the failing step keep their earlier contents.
        ''' </summary>
        Private Sub SetHashTable(ByVal kbn As Integer)
            Try

                ' Add fails on a key that is already present, so the kbn 0 path needs tables that
                ' hold none of these keys yet. Any other kbn skips the Add loops and keeps what
                ' the tables already hold.
                If kbn = 0 Then

                    For Each Key As String In _calckeihiList.CalcKeihi.Keys

                        ' Keys are stored with a "D" prefix, so a CalcKeihi key "01" is stored as
                        ' "D01".
                        _directConstructionCostsS1.Add("D" & Key, 0)
                    Next Key
                    For Each Key As String In _calckeihiList.CalcKeihi.Keys
                        _directConstructionCostsF1.Add("D" & Key, 0)
                    Next Key
                    For Each Key As String In _calckeihiList.CalcKeihi.Keys
                        _directConstructionCostsN1.Add("D" & Key, 0)
                    Next Key
                    For Each Key As String In _calckeihiList.CalcKeihi.Keys
                        _directConstructionCostsT1.Add("D" & Key, 0)
                    Next Key
                    For Each Key As String In _calckeihiList.CalcKeihi.Keys
                        _directConstructionCostsS2.Add("D" & Key, 0)
                    Next Key
                    For Each Key As String In _calckeihiList.CalcKeihi.Keys
                        _directConstructionCostsF2.Add("D" & Key, 0)
                    Next Key
                    For Each Key As String In _calckeihiList.CalcKeihi.Keys
                        _directConstructionCostsN2.Add("D" & Key, 0)
                    Next Key
                    For Each Key As String In _calckeihiList.CalcKeihi.Keys
                        _directConstructionCostsT2.Add("D" & Key, 0)
                    Next Key
                End If

                ' These cells are set through the two-key indexer rather than Add, and this part
                ' runs whatever kbn is, so each pass sets every item-by-calculation-key cell back
                ' to 0.
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Calcprice As String In _calckeihiList.CalcKeihi.Keys
                        _commonTemporaryConstructionS1(Key.Key, Calcprice) = 0
                    Next Calcprice
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Calcprice As String In _calckeihiList.CalcKeihi.Keys
                        _commonTemporaryConstructionF1(Key.Key, Calcprice) = 0
                    Next Calcprice
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Calcprice As String In _calckeihiList.CalcKeihi.Keys
                        _commonTemporaryConstructionN1(Key.Key, Calcprice) = 0
                    Next Calcprice
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Calcprice As String In _calckeihiList.CalcKeihi.Keys
                        _commonTemporaryConstructionT1(Key.Key, Calcprice) = 0
                    Next Calcprice
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Calcprice As String In _calckeihiList.CalcKeihi.Keys
                        _commonTemporaryConstructionS2(Key.Key, Calcprice) = 0
                    Next Calcprice
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Calcprice As String In _calckeihiList.CalcKeihi.Keys
                        _commonTemporaryConstructionF2(Key.Key, Calcprice) = 0
                    Next Calcprice
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Calcprice As String In _calckeihiList.CalcKeihi.Keys
                        _commonTemporaryConstructionN2(Key.Key, Calcprice) = 0
                    Next Calcprice
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Calcprice As String In _calckeihiList.CalcKeihi.Keys
                        _commonTemporaryConstructionT2(Key.Key, Calcprice) = 0
                    Next Calcprice
                Next

                If kbn = 0 Then

                    ' The report tables take the Keihi keys unchanged, without the "D" prefix used
                    ' for the calculation tables above.
                    For Each Key As String In _keihiList.Keihi.Keys

                        _reportDirectConstructionCostsS1.Add(Key, 0)
                    Next Key

                    For Each Key As String In _keihiList.Keihi.Keys

                        _reportDirectConstructionCostsS2.Add(Key, 0)
                    Next Key

                    For Each Key As String In _keihiList.Keihi.Keys

                        _reportDirectConstructionCostsF1.Add(Key, 0)
                    Next Key

                    For Each Key As String In _keihiList.Keihi.Keys

                        _reportDirectConstructionCostsF2.Add(Key, 0)
                    Next Key

                    For Each Key As String In _keihiList.Keihi.Keys

                        _reportDirectConstructionCostsN1.Add(Key, 0)
                    Next Key

                    For Each Key As String In _keihiList.Keihi.Keys

                        _reportDirectConstructionCostsN2.Add(Key, 0)
                    Next Key

                    For Each Key As String In _keihiList.Keihi.Keys

                        _reportDirectConstructionCostsT1.Add(Key, 0)
                    Next Key

                    For Each Key As String In _keihiList.Keihi.Keys

                        _reportDirectConstructionCostsT2.Add(Key, 0)
                    Next Key
                End If

                ' Does the same zeroing as above for the report side, with the Keihi keys as the
                ' second key.
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Th As String In _keihiList.Keihi.Keys
                        _reportCommonTemporaryConstructionS1(Key.Key, Th) = 0
                    Next Th
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Th As String In _keihiList.Keihi.Keys
                        _reportCommonTemporaryConstructionS2(Key.Key, Th) = 0
                    Next Th
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Th As String In _keihiList.Keihi.Keys
                        _reportCommonTemporaryConstructionF1(Key.Key, Th) = 0
                    Next Th
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Th As String In _keihiList.Keihi.Keys
                        _reportCommonTemporaryConstructionF2(Key.Key, Th) = 0
                    Next Th
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Th As String In _keihiList.Keihi.Keys
                        _reportCommonTemporaryConstructionN1(Key.Key, Th) = 0
                    Next Th
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Th As String In _keihiList.Keihi.Keys
                        _reportCommonTemporaryConstructionN2(Key.Key, Th) = 0
                    Next Th
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Th As String In _keihiList.Keihi.Keys
                        _reportCommonTemporaryConstructionT1(Key.Key, Th) = 0
                    Next Th
                Next
                For Each Key As KeyValuePair(Of String, String) In _himokuList.n
                    For Each Th As String In _keihiList.Keihi.Keys
                        _reportCommonTemporaryConstructionT2(Key.Key, Th) = 0
                    Next Th
                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                ExceptionScreen.Display(ex)
            End Try
        End Sub
#End Region

#Region "表示データ再現用"
        ''' <summary>
        ''' Restores the screen from saved estimate data. With no initialization data it does
        ''' nothing. Otherwise it reads the estimate for _initData and, when rows come back, uses
        ''' only the first one. It fills _initData and the amount fields, then runs DisplayData,
        ''' RakusatuCheck, HimokuRead and SetWorkToDisp in that order.
        ''' </summary>
        Private Sub DispconstructionData()
            Try

                If MyBase.InitializeData Is Nothing Then
                    Exit Sub
                End If

                Dim dt As DataTable = GetconstructionData()

                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    _initData.OrderOrgan = dt.Rows(0).Item("hatyu").ToString()
                    ' CDec cannot convert an empty string, so an empty yotei_kingaku1 or
                    ' rakusatu_kingaku1 value raises an exception that is logged and rethrown
                    ' below.
                    _yoteiKingaku1 = CDec(dt.Rows(0).Item("yotei_kingaku1").ToString())
                    _rakusatuKingaku1 = CDec(dt.Rows(0).Item("rakusatu_kingaku1").ToString())

                    ' Initial and changed values are kept apart. The plain columns go to the First
                    ' properties and the columns ending in 2 go to the Change properties.
                    _initData.HotsummerRateFirst = dt.Rows(0).Item("hotsummer_rate").ToString()
                    _initData.HotsummerRateChange = dt.Rows(0).Item("hotsummer_rate2").ToString()
                    _initData.IctFlagFirst = dt.Rows(0).Item("ict_flag").ToString()
                    _initData.IctFlagChange = dt.Rows(0).Item("ict_flag2").ToString()

                    '　見積金額、諸経費情報取得
                    DisplayData(Me, dt)

                    '直近の落札率取得処理
                    If RakusatuCheck(dt) = False Then
                        Exit Sub
                    End If

                    '品目情報取得(出力データ設定)
                    HimokuRead()

                    'マスタデータを画面にセット
                    SetWorkToDisp()
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        '--------------------------------------------------------------------------------------------------
        ' 機能：見積データを取得
        '--------------------------------------------------------------------------------------------------
        Private Function GetconstructionData() As DataTable
            ' Opens a DocumentPrintDataOperator on the form's connection name for this one query
            ' and disposes it when the Using block ends. Errors pass to the caller without being
            ' logged here, because DispconstructionData logs them.
            Dim dt As DataTable = Nothing

            Using dop As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                Try
                    dt = dop.GetConstructionData(_initData)
                Catch ex As Exception
                    Throw ex
                End Try
            End Using

            Return dt
        End Function
#End Region
#Region "直近の落札率取得"

        '直近の落札率にデータがない場合は当初の落札率を採用する
        Private Function RakusatuCheck(ByVal data As DataTable) As Boolean
            ' Sets the latest award rate only when the first row's kouji_kbn is "2"; for any other
            ' value nothing changes. When both the estimate amount and the award amount are above
            ' 0, the rate is award divided by estimate. It is stored in _rakusatuRate1 and
            ' _rakusatuRate and shown in the text box. Otherwise a message is shown and the text
            ' box gets "1.0", while both rate fields keep their earlier values.
            Try
                ' 見積金額と落札金額が入っている場合は、落札率を設定する
                If (data.Rows(0).Item("kouji_kbn").ToString() = "2") Then         '小売の場合         
                    If CDbl(data.Rows(0).Item("yotei_kingaku1").ToString()) > 0 AndAlso CDbl(data.Rows(0).Item("rakusatu_kingaku1").ToString()) > 0 Then
                        ' 落札率を計算
                        _rakusatuRate1 = CDbl(data.Rows(0).Item("rakusatu_kingaku1")) / CDbl(data.Rows(0).Item("yotei_kingaku1"))
                        ' For example, an award of 900000 on an estimate of 1000000 gives 0.9 for
                        ' both rate fields.
                        _rakusatuRate = _rakusatuRate1
                        ' 直近の落札率4桁表示にする
                        If _rakusatuRate1.ToString().Length - InStr(_rakusatuRate1.ToString(), ".") > 4 Then
                            ' Cuts the rate to 4 digits after the point without rounding.
                            ' InStr gives the 1-based position of the point, so the kept length is
                            ' that position plus 4: "0.912345" has the
                            ' point at 2, so 6 characters are kept and it becomes "0.9123".
                            TyokkinRakusatuRitTextBoxEx.Text = CStr(_rakusatuRate1).Substring(0, 4 + InStr(_rakusatuRate1.ToString(), "."))
                        Else
                            ' Reached when at most 4 digits follow the point. "0.9" has length 3
                            ' with the point at 2, leaving 1 digit, so it is shown unchanged.
                            TyokkinRakusatuRitTextBoxEx.Text = CStr(_rakusatuRate1)
                        End If
                        ' 落札金額を記録
                        _rakusatuKingaku1 = CDec(data.Rows(0).Item("rakusatu_kingaku1").ToString())
                    Else
                        MessageBox.Show("直近の落札率が不正です。当初落札率を設定します。")
                        ' Only the shown text becomes 1.0. The rate fields and _rakusatuKingaku1
                        ' are left untouched on this path.
                        TyokkinRakusatuRitTextBoxEx.Text = "1.0"        ' 落札率を「1」とし、計算を行う
                    End If
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return True
        End Function
#End Region
#Region "合計正味緩和供給取得処理"
        ''' <summary>
        ''' Returns the "00" entry minus the sum of the "08", "09", "10" and "11" entries of the
        ''' given table, converted to Decimal. For example, 1000 minus (100 + 50 + 30 + 20) gives
        ''' 800. Keys are looked up exactly as written, with no prefix added.
        ''' </summary>
        Private Function CalcTotalReductionSupply(ByVal directConstructionCosts As Hashtable) As Decimal
            ' Assigning to the function name sets the return value, so it holds 0 until the
            ' subtraction succeeds. On failure the exception is logged and rethrown, so the caller
            ' never receives that 0.
            CalcTotalReductionSupply = 0
            Try

                CalcTotalReductionSupply =
                    CDec(directConstructionCosts("00") _
                         - (directConstructionCosts("08") + _
                         directConstructionCosts("09") _
                         + directConstructionCosts("10") + _
                         directConstructionCosts("11")))

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Function
#End Region

    End Class

End Namespace
