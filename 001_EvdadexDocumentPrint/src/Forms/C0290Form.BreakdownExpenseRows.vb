' Builds one area's rows of a breakdown statement for the general industrial-waste type and
' appends them to a DataTable, after copying that area's stored detail rows. For each area it
' works out three parallel columns of figures (the class's S1, T1 and T2 array sets) for the
' rate-based common temporary cost, the site environment improvement cost and the site management
' cost. Each figure comes from CommonDocumentPrint helpers, called right after ReplaceToWork has
' been given that column's arrays. The T1 amount comes from the S1 amount times the bid rate, and
' the T2 amount is scaled from T1; only T1 and T2 reach the rows. Each area's construction cost is
' added into the class's "00" totals, and when the area key is "01" the general administration,
' price, tax and grand-total rows are built from those totals.
Imports System.Data.SqlClient
Imports System.Data.Common

Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Services
Imports Evdadex.DocumentPrint.DAC
Imports Evdadex.Operation

Namespace Forms
    Partial Public Class C0290Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "作成印刷機能(帳票バラバラ)"

        ''' <summary>
        '''     一般産廃種別明細書作成のデータを作成する
        ''' </summary>
        ''' <param name="data">内訳書出力データ</param>
        Private Sub MakeUchiwakeDataNormalIndustrialSpecies(ByRef data As DataTable, ByVal areaCnt As Integer, ByVal maxCnt As Integer)
            ' Only DbException is caught and logged here; any other exception leaves the method
            ' unlogged, and rows already added to data stay there.
            Try
                ' I-1.内訳明細書用データテーブルに地区（商品）名データ作成
                ' 明細数（デフォルト）
                Dim cnt As Integer = _directConstructionDataCnt + 3

                ' 内訳書出力データ用エンティティ
                Dim uchiwakeEntity As New ConstructionDetailEntity
                ' New Long(10) gives eleven zero slots, indices 0 to 10, so areaCnt must fall in
                ' that range whenever a matching row reaches the indexed assignment below; slot 0
                ' gathers the summed case.
                Dim supCost1 As New List(Of Long)(New Long(10) {})
                Dim supCost2 As New List(Of Long)(New Long(10) {})

                '一括計上・委託処理

                For Each rowSu As DataRow In reportData.Tables("KK_DETAILS_WK" & areaCnt).Rows
                    Dim datarow = data.NewRow()
                    ' After this assignment datarow is the source row itself, so the Nbr,
                    ' KousyuNbr and Indent edits below change the row inside reportData, and
                    ' ImportRow then adds a copy of it to data.
                    datarow = rowSu
                    ' A match on either label in either Himoku column sends the row here, and such
                    ' a row is never imported into data. VB's Or evaluates all four tests even
                    ' after one succeeds.
                    If rowSu("Himoku1").ToString.Contains("一括計上価格") Or rowSu("Himoku1").ToString.Contains("業務委託料") Or rowSu("Himoku2").ToString.Contains("一括計上価格") Or rowSu("Himoku2").ToString.Contains("業務委託料") Then

                        ' Only rows whose KousyuNbr is 1 affect the sums; other matched rows are
                        ' just dropped.
                        If rowSu("KousyuNbr") = 1 Then
                            ' The first character of the "00" entity's OrderOrgan is compared with
                            ' 1. On a match, the area's slot is overwritten, so the last matching
                            ' row wins. Otherwise both amounts are added into slot 0.
                            If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                                supCost1(areaCnt) = rowSu("SumKingaku1")
                                supCost2(areaCnt) = rowSu("SumKingaku2")

                            Else
                                supCost1(0) += rowSu("SumKingaku1")
                                supCost2(0) += rowSu("SumKingaku2")
                            End If
                        End If

                    Else
                        Dim supFlg As Boolean = False

                        If rowSu("KousyuNbr").ToString = "1" Then
                            If rowSu("Himoku1").ToString = "一括計上価格" Or rowSu("Himoku1").ToString = "業務委託料" Then
                                supFlg = True
                            Else
                                supFlg = False
                            End If
                        End If

                        ' Each copied row takes the next Nbr in sequence, continuing from the
                        ' reserved base.
                        If supFlg = False Then
                            cnt += 1
                            datarow("Nbr") = cnt
                            ' Copied rows move one KousyuNbr level down so they sit under the
                            ' summary rows this method adds with KousyuNbr 9.
                            datarow("KousyuNbr") = Int(rowSu("KousyuNbr").ToString) + 1
                            ' Indent is pushed two levels deeper only while it is below 6. For
                            ' example, 3 becomes 5, while 6 or more is left unchanged.
                            If rowSu("Indent").ToString < 6 Then
                                datarow("Indent") = Int(rowSu("Indent").ToString) + 2
                            End If
                            data.ImportRow(datarow)
                        End If
                    End If
                Next

                ' 印刷する階層＞２番目に大台がある行の階層
                Dim areaKey = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

                ' These tables hold the target amount without disposal for each column: supplies3
                ' for S1, supplies1 for T1 and supplies2 for T2. Each is keyed only by areaKey,
                ' and because it is new on every call the Add below cannot hit a duplicate key.
                Dim supplies1 As New Hashtable
                Dim supplies2 As New Hashtable
                Dim supplies3 As New Hashtable

                ' The same three entity variables are registered in several dictionaries.
                ' DocumentPrint1 goes in work_supplies1_2, supplies2_1 and work_genkanri1_3, all
                ' T2 blocks. DocumentPrint2 goes in work_supplies1_1, supplies2_2, supplies3_2,
                ' supplies3_3 and work_genkanri1_2. DocumentPrint3 goes in work_supplies1_3,
                ' supplies2_3, supplies3_1 and work_genkanri1_1.
                Dim DocumentPrint1 As New DocumentPrintEntity
                Dim DocumentPrint2 As New DocumentPrintEntity
                Dim DocumentPrint3 As New DocumentPrintEntity

                supplies1.Add(areaKey, 0)
                supplies2.Add(areaKey, 0)
                supplies3.Add(areaKey, 0)

                Dim work_supplies1_1 As New Dictionary(Of String, DocumentPrintEntity)
                Dim work_supplies1_2 As New Dictionary(Of String, DocumentPrintEntity)
                Dim work_supplies1_3 As New Dictionary(Of String, DocumentPrintEntity)

                work_supplies1_2.Add(areaKey, DocumentPrint1)
                work_supplies1_1.Add(areaKey, DocumentPrint2)
                work_supplies1_3.Add(areaKey, DocumentPrint3)

                ' Disposal cost per column: ave for S1, dis for T1 and rat for T2. Besides the
                ' common temporary targets, these are passed again to Genbakanritaisyogaku for the
                ' site management target.
                Dim work_supplies1_dis As New Dictionary(Of String, Decimal)
                Dim work_supplies1_rat As New Dictionary(Of String, Decimal)
                Dim work_supplies1_ave As New Dictionary(Of String, Decimal)

                ' 前録用（処分費算出用のため）
                work_supplies1_dis.Add(areaKey, 0)
                work_supplies1_rat.Add(areaKey, 0)
                work_supplies1_ave.Add(areaKey, 0)

                Dim supplies2_1 As New Dictionary(Of String, DocumentPrintEntity)
                Dim supplies2_2 As New Dictionary(Of String, DocumentPrintEntity)
                Dim supplies2_3 As New Dictionary(Of String, DocumentPrintEntity)

                ' In the common temporary set the suffixes map as 1 = T2, 2 = T1 and 3 = S1. The
                ' environment set further down maps them the other way round, so check the suffix
                ' before changing a formula.
                Dim work_supplies2_target1 As New Dictionary(Of String, Decimal)
                Dim work_supplies2_target2 As New Dictionary(Of String, Decimal)
                Dim work_supplies2_target3 As New Dictionary(Of String, Decimal)

                Dim work_supplies2_cost1 As New Dictionary(Of String, Decimal)
                Dim work_supplies2_cost2 As New Dictionary(Of String, Decimal)
                Dim work_supplies2_cost3 As New Dictionary(Of String, Decimal)

                Dim work_supplies2_rate1 As New Dictionary(Of String, Decimal)
                Dim work_supplies2_rate2 As New Dictionary(Of String, Decimal)
                Dim work_supplies2_rate3 As New Dictionary(Of String, Decimal)

                supplies2_2.Add(areaKey, DocumentPrint2)
                supplies2_1.Add(areaKey, DocumentPrint1)
                supplies2_3.Add(areaKey, DocumentPrint3)

                work_supplies2_target2.Add(areaKey, 0)
                work_supplies2_target1.Add(areaKey, 0)
                work_supplies2_target3.Add(areaKey, 0)

                work_supplies2_cost2.Add(areaKey, 0)
                work_supplies2_cost1.Add(areaKey, 0)
                work_supplies2_cost3.Add(areaKey, 0)

                ' 対象額計算処理
                If _dispExpensesDirectT1(areaKey, "00") <> 0 Then
                    ' FirstOrChange is state on the shared basic-expense entity that
                    ' CalcExpenseRatio receives. The S1 and T1 passes run with 1 and the T2 passes
                    ' with 2.
                    _workExpensesBasic(areaKey).FirstOrChange = 1
                    ' ReplaceToWork is called with the S1 arrays before the helpers below are
                    ' handed the same arrays.
                    ReplaceToWork(areaCnt, _directConstructionCostsS1, _commonTemporaryConstructionS1, _workAllChokuS1, _dispExpensesDirectS1, _dispExpensesCommonS1)
                    ' 前録対象額取得
                    supplies3(areaKey) = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun,
                                                                                          _directConstructionCostsS1,
                                                                                          _commonTemporaryConstructionS1)
                    ' OrderOrgan and WorkKubun are copied from _initData onto the entity before
                    ' CalcDisposalCosts receives it.
                    work_supplies1_3(areaKey).OrderOrgan = _initData.OrderOrgan
                    work_supplies1_3(areaKey).WorkKubun = _initData.WorkKubun

                    ' 前録処分費算出
                    work_supplies1_ave(areaKey) = CommonDocumentPrint.CalcDisposalCosts(work_supplies1_3(areaKey),
                                                                                            _directConstructionCostsS1,
                                                                                            _commonTemporaryConstructionS1,
                                                                                            supplies3(areaKey))

                    ' 計上額を対象額とする
                    work_supplies2_target3(areaKey) = supplies3(areaKey) + work_supplies1_ave(areaKey)
                    ' The disposal cost is added to the non-disposal amount, and that sum is used
                    ' as both the money target and the rate target.
                    supplies2_3(areaKey).TargetAmountForMoney = work_supplies2_target3(areaKey)
                    supplies2_3(areaKey).TargetAmountForRate = work_supplies2_target3(areaKey)

                    ' 率計上分算出
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaKey), supplies2_3(areaKey), "1", work_supplies2_target3(areaKey), 0)
                    ' CalcExpenseRatio leaves its result in the entity's Costs and RateAssignment,
                    ' so both are read back only after the call.
                    work_supplies2_cost3(areaKey) = supplies2_3(areaKey).Costs

                    '掛け率（乗率）を設定
                    work_supplies2_rate3(areaKey) = supplies2_3(areaKey).RateAssignment
                    ' Switching to the T1 arrays here means the T1 target and disposal below use
                    ' T1 figures, while the T1 cost itself is taken from S1.
                    ReplaceToWork(areaCnt, _directConstructionCostsT1, _commonTemporaryConstructionT1, _workAllChokuT1, _dispExpensesDirectT1, _dispExpensesCommonT1)
                    ' 対象額取得
                    supplies1(areaKey) = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun,
                                                                                          _directConstructionCostsT1,
                                                                                          _commonTemporaryConstructionT1)
                    work_supplies1_1(areaKey).OrderOrgan = _initData.OrderOrgan
                    work_supplies1_1(areaKey).WorkKubun = _initData.WorkKubun

                    ' 処分費算出
                    work_supplies1_dis(areaKey) = CommonDocumentPrint.CalcDisposalCosts(work_supplies1_1(areaKey),
                                                                                            _directConstructionCostsT1,
                                                                                            _commonTemporaryConstructionT1,
                                                                                            supplies1(areaKey))

                    ' 計上額を対象額とする
                    work_supplies2_target2(areaKey) = supplies1(areaKey) + work_supplies1_dis(areaKey)
                    ' For T1, CalcExpenseRatio is used only for its RateAssignment. The stored T1
                    ' cost is Int(S1 cost × _rakusatuRate). For example, 123,456 × 0.95 =
                    ' 117,283.2 gives 117,283, because Int rounds down.
                    supplies2_2(areaKey).TargetAmountForMoney = work_supplies2_target2(areaKey)
                    supplies2_2(areaKey).TargetAmountForRate = work_supplies2_target2(areaKey)

                    ' 率計上分算出
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaKey), supplies2_2(areaKey), "1", work_supplies2_target2(areaKey), 0)

                    ' 率計上額に落札率を乗じる
                    work_supplies2_cost2(areaKey) = Int(work_supplies2_cost3(areaKey) * _rakusatuRate)

                    ' 掛け率（乗率）を設定
                    work_supplies2_rate2(areaKey) = supplies2_2(areaKey).RateAssignment

                End If

                ' The T2 test does not depend on the T1 one. If T2 runs alone, its own
                ' CalcExpenseRatio cost is kept unchanged.
                If _dispExpensesDirectT2(areaKey, "00") <> 0 Then
                    _workExpensesBasic(areaKey).FirstOrChange = 2
                    ReplaceToWork(areaCnt, _directConstructionCostsT2, _commonTemporaryConstructionT2, _workAllChokuT2, _dispExpensesDirectT2, _dispExpensesCommonT2)
                    ' 対象額取得
                    supplies2(areaKey) = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun,
                                                                                          _directConstructionCostsT2,
                                                                                          _commonTemporaryConstructionT2)

                    ' This entity is DocumentPrint1, the same one later registered as
                    ' work_genkanri1_3 for the T2 site management pass.
                    work_supplies1_2(areaKey).OrderOrgan = _initData.OrderOrgan
                    work_supplies1_2(areaKey).WorkKubun = _initData.WorkKubun

                    ' 処分費算出
                    work_supplies1_rat(areaKey) = CommonDocumentPrint.CalcDisposalCosts(work_supplies1_2(areaKey),
                                                                                            _directConstructionCostsT2,
                                                                                            _commonTemporaryConstructionT2,
                                                                                            supplies2(areaKey))

                    ' 計上額を対象額とする
                    work_supplies2_target1(areaKey) = supplies2(areaKey) + work_supplies1_rat(areaKey)
                    ' T2 target = T2 non-disposal amount + T2 disposal cost, set as both money and
                    ' rate targets.
                    supplies2_1(areaKey).TargetAmountForMoney = work_supplies2_target1(areaKey)
                    supplies2_1(areaKey).TargetAmountForRate = work_supplies2_target1(areaKey)

                    ' 率計上分算出
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaKey), supplies2_1(areaKey), "1", work_supplies2_target1(areaKey), 0)

                    ' 掛け率（乗率）を設定
                    work_supplies2_rate1(areaKey) = supplies2_1(areaKey).RateAssignment

                    ' 率計上額を設定
                    work_supplies2_cost1(areaKey) = supplies2_1(areaKey).Costs

                    ' 行名表示の時のみ計算実行
                    If _dispExpensesDirectT1(areaKey, "00") <> 0 Then
                        ' When the T1 figures exist, T2 is rescaled from them: T2 target × T1 cost
                        ' ÷ T1 target × T2 rate ÷ T1 rate, and the result goes to TC with 1. For
                        ' example, 1,000,000 × 80,000 ÷ 800,000 × 1.0 ÷ 1.0 = 100,000.
                        work_supplies2_cost1(areaKey) = TC(work_supplies2_target1(areaKey) * work_supplies2_cost2(areaKey) / work_supplies2_target2(areaKey) * work_supplies2_rate1(areaKey) / work_supplies2_rate2(areaKey), 1)
                    End If

                End If

                ' Site environment improvement uses the same three-column scheme. Note that
                ' supplies3_3 (T2) and supplies3_2 (T1) are both registered with DocumentPrint2,
                ' and supplies3_1 (S1) with DocumentPrint3.
                Dim supplies3_1 As New Dictionary(Of String, DocumentPrintEntity)
                Dim supplies3_2 As New Dictionary(Of String, DocumentPrintEntity)
                Dim supplies3_3 As New Dictionary(Of String, DocumentPrintEntity)

                ' In this set the suffixes map as 1 = S1, 2 = T1 and 3 = T2.
                Dim work_supplies3_target1 As New Dictionary(Of String, Decimal)
                Dim work_supplies3_target2 As New Dictionary(Of String, Decimal)
                Dim work_supplies3_target3 As New Dictionary(Of String, Decimal)

                Dim work_supplies3_cost1 As New Dictionary(Of String, Decimal)
                Dim work_supplies3_cost2 As New Dictionary(Of String, Decimal)
                Dim work_supplies3_cost3 As New Dictionary(Of String, Decimal)

                Dim work_supplies3_rate1 As New Dictionary(Of String, Decimal)
                Dim work_supplies3_rate2 As New Dictionary(Of String, Decimal)
                Dim work_supplies3_rate3 As New Dictionary(Of String, Decimal)

                supplies3_2.Add(areaKey, DocumentPrint2)
                supplies3_3.Add(areaKey, DocumentPrint2)
                supplies3_1.Add(areaKey, DocumentPrint3)

                work_supplies3_target2.Add(areaKey, 0)
                work_supplies3_target3.Add(areaKey, 0)
                work_supplies3_target1.Add(areaKey, 0)

                work_supplies3_cost2.Add(areaKey, 0)
                work_supplies3_cost3.Add(areaKey, 0)
                work_supplies3_cost1.Add(areaKey, 0)

                work_supplies3_rate2.Add(areaKey, 0)
                work_supplies3_rate3.Add(areaKey, 0)
                work_supplies3_rate1.Add(areaKey, 0)

                ' 現場環境改善費計算処理
                If _dispExpensesDirectT1(areaKey, "00") <> 0 Then
                    ' FirstOrChange is set back to 1 because the T2 block above may have left it
                    ' at 2.
                    _workExpensesBasic(areaKey).FirstOrChange = 1
                    ReplaceToWork(areaCnt, _directConstructionCostsS1, _commonTemporaryConstructionS1, _workAllChokuS1, _dispExpensesDirectS1, _dispExpensesCommonS1)
                    ' 対象額取得
                    work_supplies3_target1(areaKey) = CommonDocumentPrint.CalcImageUpCostsTargetAmount(supplies3_1(areaKey),
                                                                                                           _directConstructionCostsS1,
                                                                                                           _commonTemporaryConstructionS1)
                    ' This target comes only from CalcImageUpCostsTargetAmount; unlike the common
                    ' temporary target, no disposal cost is added to it.
                    supplies3_1(areaKey).TargetAmountForMoney = work_supplies3_target1(areaKey)
                    supplies3_1(areaKey).TargetAmountForRate = work_supplies3_target1(areaKey)

                    ' 率計上分算出
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaKey), supplies3_1(areaKey), "4", work_supplies3_target1(areaKey), 0)
                    ' The S1 environment cost is the base for the T1 amount that is printed.
                    work_supplies3_cost1(areaKey) = supplies3_1(areaKey).Costs

                    ' 掛け率（乗率）を設定
                    work_supplies3_rate1(areaKey) = supplies3_1(areaKey).RateAssignment
                    ' ReplaceToWork loads the T1 arrays before the T1 target is taken.
                    ReplaceToWork(areaCnt, _directConstructionCostsT1, _commonTemporaryConstructionT1, _workAllChokuT1, _dispExpensesDirectT1, _dispExpensesCommonT1)
                    ' 対象額取得
                    work_supplies3_target2(areaKey) = CommonDocumentPrint.CalcImageUpCostsTargetAmount(supplies3_2(areaKey),
                                                                                                           _directConstructionCostsT1,
                                                                                                           _commonTemporaryConstructionT1)
                    ' As with common temporary, the T1 pass supplies only RateAssignment; the
                    ' stored T1 cost is Int(S1 cost × _rakusatuRate).
                    supplies3_2(areaKey).TargetAmountForMoney = work_supplies3_target2(areaKey)
                    supplies3_2(areaKey).TargetAmountForRate = work_supplies3_target2(areaKey)

                    ' 率計上分算出
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaKey), supplies3_2(areaKey), "4", work_supplies3_target2(areaKey), 0)

                    ' 率計上額に落札率を乗じる
                    work_supplies3_cost2(areaKey) = Int(work_supplies3_cost1(areaKey) * _rakusatuRate)

                    ' 掛け率（乗率）を設定
                    work_supplies3_rate2(areaKey) = supplies3_2(areaKey).RateAssignment
                End If

                ' The T2 environment pass runs with FirstOrChange 2 and the T2 arrays.
                If _dispExpensesDirectT2(areaKey, "00") <> 0 Then
                    _workExpensesBasic(areaKey).FirstOrChange = 2
                    ReplaceToWork(areaCnt, _directConstructionCostsT2, _commonTemporaryConstructionT2, _workAllChokuT2, _dispExpensesDirectT2, _dispExpensesCommonT2)
                    ' 対象額取得
                    work_supplies3_target3(areaKey) = CommonDocumentPrint.CalcImageUpCostsTargetAmount(supplies3_3(areaKey),
                                                                                                           _directConstructionCostsT2,
                                                                                                           _commonTemporaryConstructionT2)
                    supplies3_3(areaKey).TargetAmountForMoney = work_supplies3_target3(areaKey)
                    supplies3_3(areaKey).TargetAmountForRate = work_supplies3_target3(areaKey)

                    ' 率計上分算出
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaKey), supplies3_3(areaKey), "4", work_supplies3_target3(areaKey), 0)

                    ' 掛け率（乗率）を設定
                    work_supplies3_rate3(areaKey) = supplies3_3(areaKey).RateAssignment

                    ' 率計上額を設定
                    work_supplies3_cost3(areaKey) = supplies3_3(areaKey).Costs

                    ' 行名表示の時のみ計算実行
                    If _dispExpensesDirectT1(areaKey, "00") <> 0 Then
                        ' The same rescaling as for common temporary. For example, T2 target
                        ' 500,000 × T1 cost 24,000 ÷ T1 target 400,000 × 1.0 ÷ 1.0 = 30,000, which
                        ' then goes to TC with 1.
                        work_supplies3_cost3(areaKey) = TC(work_supplies3_target3(areaKey) * work_supplies3_cost2(areaKey) / work_supplies3_target2(areaKey) * work_supplies3_rate3(areaKey) / work_supplies3_rate2(areaKey), 1)
                    End If
                End If

                ' Total common temporary cost per column: sekisan1 = T2, sekisan2 = T1 and
                ' sekisan3 = S1.
                Dim work_supplies1_sekisan1 As New Dictionary(Of String, Decimal)
                Dim work_supplies1_sekisan2 As New Dictionary(Of String, Decimal)
                Dim work_supplies1_sekisan3 As New Dictionary(Of String, Decimal)

                work_supplies1_sekisan1.Add(areaKey, 0)
                work_supplies1_sekisan2.Add(areaKey, 0)
                work_supplies1_sekisan3.Add(areaKey, 0)

                ' 集計対象額
                work_supplies1_sekisan1(areaKey) = _dispExpensesCommonT2(areaKey, "20") + _dispExpensesCommonT2(areaKey, AllFTotalCode) + work_supplies2_cost1(areaKey) + work_supplies3_cost3(areaKey)
                ' Each total is the column's common-expense entries "20" and AllFTotalCode plus
                ' its rate-based common temporary cost plus its environment cost. Mind the suffix
                ' mapping, under which T1 takes cost2 from both sets.
                work_supplies1_sekisan2(areaKey) = _dispExpensesCommonT1(areaKey, "20") + _dispExpensesCommonT1(areaKey, AllFTotalCode) + work_supplies2_cost2(areaKey) + work_supplies3_cost2(areaKey)
                ' S1 takes supplies2 cost3 but supplies3 cost1, following the reversed suffix
                ' order of the two sets.
                work_supplies1_sekisan3(areaKey) = _dispExpensesCommonS1(areaKey, "20") + _dispExpensesCommonS1(areaKey, AllFTotalCode) + work_supplies2_cost3(areaKey) + work_supplies3_cost1(areaKey)

                ' Rows added in sequence take the next cnt value, placing them after the copied
                ' detail rows.
                cnt += 1

                ' One entity is reused for every summary row, so any field not reassigned before
                ' SetUchiwakeDetailData keeps the value from the previous row.
                uchiwakeEntity.Indent = 3
                uchiwakeEntity.Nbr = cnt
                uchiwakeEntity.KousyuNbr = 9
                uchiwakeEntity.Himoku1 = "現場環境改善費（率計上）"
                uchiwakeEntity.Himoku2 = ""
                uchiwakeEntity.Himoku3 = ""
                uchiwakeEntity.Volume1 = "1.000"
                uchiwakeEntity.Tani = "式"
                uchiwakeEntity.Tanka1 = ""
                ' For every summary row, Kingaku1 holds the T1 figure and Kingaku2 the T2 figure;
                ' S1 figures are used only in calculation.
                uchiwakeEntity.Kingaku1 = work_supplies3_cost2(areaKey)
                uchiwakeEntity.Volume2 = "1.000"
                uchiwakeEntity.Tanka2 = ""
                uchiwakeEntity.Kingaku2 = work_supplies3_cost3(areaKey)
                ' Each summary row is passed to SetUchiwakeDetailData with the area key, except
                ' the "01"-only rows further down, which pass "01".
                SetUchiwakeDetailData(uchiwakeEntity, data, areaKey)

                cnt += 1

                ' This is the rate-based common temporary row, one level above the environment row
                ' written just before it.
                uchiwakeEntity.Indent = 2
                uchiwakeEntity.Nbr = cnt
                uchiwakeEntity.KousyuNbr = 9
                uchiwakeEntity.Himoku1 = "共通仮設費（率計上）"
                uchiwakeEntity.Himoku2 = ""
                uchiwakeEntity.Himoku3 = ""
                uchiwakeEntity.Volume1 = "1.000"
                uchiwakeEntity.Tani = "式"
                uchiwakeEntity.Tanka1 = ""
                uchiwakeEntity.Kingaku1 = work_supplies2_cost2(areaKey)
                uchiwakeEntity.Volume2 = "1.000"
                uchiwakeEntity.Tanka2 = ""
                uchiwakeEntity.Kingaku2 = work_supplies2_cost1(areaKey)
                SetUchiwakeDetailData(uchiwakeEntity, data, areaKey)

                ' 共通仮設費集計
                uchiwakeEntity.Indent = 1
                ' The total row takes the reserved number base+2 rather than cnt, so it sorts
                ' ahead of the copied detail rows, and cnt does not advance.
                uchiwakeEntity.Nbr = _directConstructionDataCnt + 2
                uchiwakeEntity.KousyuNbr = 9
                uchiwakeEntity.Himoku1 = "共通仮設費"
                uchiwakeEntity.Himoku2 = ""
                uchiwakeEntity.Himoku3 = ""
                uchiwakeEntity.Volume1 = "1.000"
                uchiwakeEntity.Tani = "式"
                uchiwakeEntity.Tanka1 = ""
                ' The total row shows the full common temporary cost per column, including the
                ' rate-based part.
                uchiwakeEntity.Kingaku1 = work_supplies1_sekisan2(areaKey)
                uchiwakeEntity.Volume2 = "1.000"
                uchiwakeEntity.Tanka2 = ""
                uchiwakeEntity.Kingaku2 = work_supplies1_sekisan1(areaKey)
                SetUchiwakeDetailData(uchiwakeEntity, data, areaKey)

                uchiwakeEntity.Indent = 2
                ' The second fixed row takes the other reserved number, base+3.
                uchiwakeEntity.Nbr = _directConstructionDataCnt + 3
                uchiwakeEntity.KousyuNbr = 9
                uchiwakeEntity.Himoku1 = "共通仮設費"
                uchiwakeEntity.Himoku2 = ""
                uchiwakeEntity.Himoku3 = ""
                uchiwakeEntity.Volume1 = "1.000"
                uchiwakeEntity.Tani = "式"
                uchiwakeEntity.Tanka1 = ""
                ' The total minus the rate-based part, which leaves item 20, the group F total
                ' and the environment cost: 630,000 − 300,000 = 330,000 with the figures above.
                uchiwakeEntity.Kingaku1 = work_supplies1_sekisan2(areaKey) - work_supplies2_cost2(areaKey)
                uchiwakeEntity.Volume2 = "1.000"
                uchiwakeEntity.Tanka2 = ""
                ' T2 follows the same subtraction, using its own rate-based cost1.
                uchiwakeEntity.Kingaku2 = work_supplies1_sekisan1(areaKey) - work_supplies2_cost1(areaKey)
                SetUchiwakeDetailData(uchiwakeEntity, data, areaKey)

                ' Net construction cost per column: 1 = T2, 2 = T1 and 3 = S1.
                Dim work_genba1 As New Dictionary(Of String, Decimal)
                Dim work_genba2 As New Dictionary(Of String, Decimal)
                Dim work_genba3 As New Dictionary(Of String, Decimal)

                work_genba1.Add(areaKey, 0)
                work_genba2.Add(areaKey, 0)
                work_genba3.Add(areaKey, 0)

                ' Each value is the column's _workAllChoku area entry, converted through its
                ' string form, plus that column's common temporary total. For example, 5,000,000 +
                ' 630,000 = 5,630,000.
                work_genba1(areaKey) = Convert.ToDecimal(_workAllChokuT2(areaKey).ToString) + work_supplies1_sekisan1(areaKey)
                work_genba2(areaKey) = Convert.ToDecimal(_workAllChokuT1(areaKey).ToString) + work_supplies1_sekisan2(areaKey)
                work_genba3(areaKey) = Convert.ToDecimal(_workAllChokuS1(areaKey).ToString) + work_supplies1_sekisan3(areaKey)

                cnt += 1

                ' The net construction cost row is written at the top indent level.
                uchiwakeEntity.Indent = 1
                uchiwakeEntity.Nbr = cnt
                uchiwakeEntity.KousyuNbr = 9
                uchiwakeEntity.Himoku1 = "純工事費"
                uchiwakeEntity.Himoku2 = ""
                uchiwakeEntity.Himoku3 = ""
                uchiwakeEntity.Volume1 = "1.000"
                uchiwakeEntity.Tani = "式"
                uchiwakeEntity.Tanka1 = ""
                uchiwakeEntity.Kingaku1 = work_genba2(areaKey)
                uchiwakeEntity.Volume2 = "1.000"
                uchiwakeEntity.Tanka2 = ""
                uchiwakeEntity.Kingaku2 = work_genba1(areaKey)
                SetUchiwakeDetailData(uchiwakeEntity, data, areaKey)

                ' The site management dictionaries map 1 = S1 with DocumentPrint3, 2 = T1 with
                ' DocumentPrint2, and 3 = T2 with DocumentPrint1.
                Dim work_genkanri1_1 As New Dictionary(Of String, DocumentPrintEntity)
                Dim work_genkanri1_2 As New Dictionary(Of String, DocumentPrintEntity)
                Dim work_genkanri1_3 As New Dictionary(Of String, DocumentPrintEntity)

                Dim work_genkanri1_kingaku1 As New Dictionary(Of String, Decimal)
                Dim work_genkanri1_kingaku2 As New Dictionary(Of String, Decimal)
                Dim work_genkanri1_kingaku3 As New Dictionary(Of String, Decimal)

                Dim work_genkanri1_cost1 As New Dictionary(Of String, Decimal)
                Dim work_genkanri1_cost2 As New Dictionary(Of String, Decimal)
                Dim work_genkanri1_cost3 As New Dictionary(Of String, Decimal)

                Dim work_genkanri1_rate1 As New Dictionary(Of String, Decimal)
                Dim work_genkanri1_rate2 As New Dictionary(Of String, Decimal)
                Dim work_genkanri1_rate3 As New Dictionary(Of String, Decimal)

                work_genkanri1_3.Add(areaKey, DocumentPrint1)
                work_genkanri1_2.Add(areaKey, DocumentPrint2)
                work_genkanri1_1.Add(areaKey, DocumentPrint3)

                work_genkanri1_cost3.Add(areaKey, 0)
                work_genkanri1_cost2.Add(areaKey, 0)
                work_genkanri1_cost1.Add(areaKey, 0)

                work_genkanri1_rate3.Add(areaKey, 0)
                work_genkanri1_rate2.Add(areaKey, 0)
                work_genkanri1_rate1.Add(areaKey, 0)


                ' Site management is gated on the S1 direct total being nonzero, not on the
                ' display arrays used by the other two cost types; S1 and T1 again run together.
                If _workAllChokuS1(areaKey) <> 0 Then
                    _workExpensesBasic(areaKey).FirstOrChange = 1

                    ReplaceToWork(areaCnt, _directConstructionCostsS1, _commonTemporaryConstructionS1, _workAllChokuS1, _dispExpensesDirectS1, _dispExpensesCommonS1)
                    ' The S1 target combines the S1 disposal cost (ave) with the S1 net
                    ' construction cost (genba3) and the S1 arrays.
                    work_genkanri1_kingaku1(areaKey) = CommonDocumentPrint.Genbakanritaisyogaku(areaKey, work_supplies1_ave(areaKey), work_genba3(areaKey), _directConstructionCostsS1, _commonTemporaryConstructionS1, Nothing)
                    work_genkanri1_1(areaKey).TargetAmountForMoney = work_genkanri1_kingaku1(areaKey)
                    work_genkanri1_1(areaKey).TargetAmountForRate = work_genkanri1_kingaku1(areaKey)

                    ' 率計上分算出
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaKey), work_genkanri1_1(areaKey), "2", work_genkanri1_kingaku1(areaKey), 0)
                    ' The S1 management cost is the base for the printed T1 amount.
                    work_genkanri1_cost1(areaKey) = work_genkanri1_1(areaKey).Costs
                    ' 掛け率（乗率）を設定
                    work_genkanri1_rate1(areaKey) = work_genkanri1_1(areaKey).RateAssignment

                    ReplaceToWork(areaCnt, _directConstructionCostsT1, _commonTemporaryConstructionT1, _workAllChokuT1, _dispExpensesDirectT1, _dispExpensesCommonT1)
                    ' The T1 target uses the T1 disposal cost (dis) and the T1 net cost (genba2).
                    work_genkanri1_kingaku2(areaKey) = CommonDocumentPrint.Genbakanritaisyogaku(areaKey, work_supplies1_dis(areaKey), work_genba2(areaKey), _directConstructionCostsT1, _commonTemporaryConstructionT1, Nothing)
                    work_genkanri1_2(areaKey).TargetAmountForMoney = work_genkanri1_kingaku2(areaKey)
                    work_genkanri1_2(areaKey).TargetAmountForRate = work_genkanri1_kingaku2(areaKey)
                    ' 率計上分算出
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaKey), work_genkanri1_2(areaKey), "2", work_genkanri1_kingaku2(areaKey), 0)

                    ' 掛け率（乗率）を設定
                    work_genkanri1_rate2(areaKey) = work_genkanri1_2(areaKey).RateAssignment

                    ' T1 management cost = Int(S1 cost × _rakusatuRate). For example, 250,000 ×
                    ' 0.9 = 225,000.
                    work_genkanri1_cost2(areaKey) = Int(work_genkanri1_cost1(areaKey) * _rakusatuRate)

                End If

                ' The T2 management pass runs only when the T2 direct total is nonzero, using
                ' FirstOrChange 2 and the T2 arrays.
                If _workAllChokuT2(areaKey) <> 0 Then
                    _workExpensesBasic(areaKey).FirstOrChange = 2
                    ReplaceToWork(areaCnt, _directConstructionCostsT2, _commonTemporaryConstructionT2, _workAllChokuT2, _dispExpensesDirectT2, _dispExpensesCommonT2)
                    ' The T2 target uses the T2 disposal cost (rat) and the T2 net cost (genba1).
                    work_genkanri1_kingaku3(areaKey) = CommonDocumentPrint.Genbakanritaisyogaku(areaKey, work_supplies1_rat(areaKey), work_genba1(areaKey), _directConstructionCostsT2, _commonTemporaryConstructionT2, Nothing)
                    work_genkanri1_3(areaKey).TargetAmountForMoney = work_genkanri1_kingaku3(areaKey)
                    work_genkanri1_3(areaKey).TargetAmountForRate = work_genkanri1_kingaku3(areaKey)
                    ' 率計上分算出
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaKey), work_genkanri1_3(areaKey), "2", work_genkanri1_kingaku3(areaKey), 0)
                    work_genkanri1_rate3(areaKey) = work_genkanri1_3(areaKey).RateAssignment
                    work_genkanri1_cost3(areaKey) = work_genkanri1_3(areaKey).Costs

                    ' 行名表示の時のみ計算実行
                    If _workAllChokuS1(areaKey) <> 0 Then
                        ' The T2 cost is rescaled from T1 only when the S1/T1 block ran: T2 target
                        ' × T1 cost ÷ T1 target × T2 rate ÷ T1 rate, then passed to TC with 1.
                        work_genkanri1_cost3(areaKey) = TC(work_genkanri1_kingaku3(areaKey) * work_genkanri1_cost2(areaKey) / work_genkanri1_kingaku2(areaKey) * work_genkanri1_rate3(areaKey) / work_genkanri1_rate2(areaKey), 1)
                    End If

                End If

                cnt += 1

                ' The site management row sits at indent 2 under the net construction cost.
                uchiwakeEntity.Indent = 2
                uchiwakeEntity.Nbr = cnt
                uchiwakeEntity.KousyuNbr = 9
                uchiwakeEntity.Himoku1 = "現場管理費"
                uchiwakeEntity.Himoku2 = ""
                uchiwakeEntity.Himoku3 = ""
                uchiwakeEntity.Volume1 = "1.000"
                uchiwakeEntity.Tani = "式"
                uchiwakeEntity.Tanka1 = ""
                uchiwakeEntity.Kingaku1 = work_genkanri1_cost2(areaKey)
                uchiwakeEntity.Volume2 = "1.000"
                uchiwakeEntity.Tanka2 = ""
                uchiwakeEntity.Kingaku2 = work_genkanri1_cost3(areaKey)
                SetUchiwakeDetailData(uchiwakeEntity, data, areaKey)

                ' Each column's construction cost for the area is its net construction cost plus
                ' its site management cost, stored in that area's slot of the class arrays.
                _workConstructionT2(areaKey) = work_genba1(areaKey) + work_genkanri1_cost3(areaKey)
                _workConstructionT1(areaKey) = work_genba2(areaKey) + work_genkanri1_cost2(areaKey)
                _workConstructionS1(areaKey) = work_genba3(areaKey) + work_genkanri1_cost1(areaKey)

                ' The "00" slots grow by this area's amount on every call, so calling again for
                ' the same area adds it twice.
                _workConstructionT1("00") += _workConstructionT1(areaKey)
                _workConstructionT2("00") += _workConstructionT2(areaKey)
                _workConstructionS1("00") += _workConstructionS1(areaKey)


                ' For "01" the row prints the "00" running sum, which covers only the areas added
                ' up to and including this call; other areas print their own figures.
                If areaKey.Equals("01") Then
                    cnt += 1

                    uchiwakeEntity.Indent = 1
                    uchiwakeEntity.Nbr = cnt
                    uchiwakeEntity.KousyuNbr = 9
                    uchiwakeEntity.Himoku1 = "工事原価"
                    uchiwakeEntity.Himoku2 = ""
                    uchiwakeEntity.Himoku3 = ""
                    uchiwakeEntity.Volume1 = "1.000"
                    uchiwakeEntity.Tani = "式"
                    uchiwakeEntity.Tanka1 = ""
                    uchiwakeEntity.Kingaku1 = _workConstructionT1("00")
                    uchiwakeEntity.Volume2 = "1.000"
                    uchiwakeEntity.Tanka2 = ""
                    uchiwakeEntity.Kingaku2 = _workConstructionT2("00")
                    ' These fields are cleared for this row and the rows after it, because the
                    ' rows before it did not set them.
                    uchiwakeEntity.KeihiKbn = ""
                    uchiwakeEntity.Tekiyo1 = ""
                    uchiwakeEntity.Tekiyo2 = ""
                    uchiwakeEntity.Tekiyo3 = ""
                Else
                    cnt += 1

                    uchiwakeEntity.Indent = 1
                    uchiwakeEntity.Nbr = cnt
                    uchiwakeEntity.KousyuNbr = 9
                    uchiwakeEntity.Himoku1 = "工事原価"
                    uchiwakeEntity.Himoku2 = ""
                    uchiwakeEntity.Himoku3 = ""
                    uchiwakeEntity.Volume1 = "1.000"
                    uchiwakeEntity.Tani = "式"
                    uchiwakeEntity.Tanka1 = ""
                    uchiwakeEntity.Kingaku1 = _workConstructionT1(areaKey)
                    uchiwakeEntity.Volume2 = "1.000"
                    uchiwakeEntity.Tanka2 = ""
                    uchiwakeEntity.Kingaku2 = _workConstructionT2(areaKey)
                    uchiwakeEntity.KeihiKbn = ""
                    uchiwakeEntity.Tekiyo1 = ""
                    uchiwakeEntity.Tekiyo2 = ""
                    uchiwakeEntity.Tekiyo3 = ""
                End If
                ' The construction cost row is passed with areaKey in both branches.
                SetUchiwakeDetailData(uchiwakeEntity, data, areaKey)

                '総工事費計算

                If areaKey.Equals("01") Then

                    ' The rest runs only for area "01" and builds the closing rows from the "00"
                    ' totals.
                    Dim work_ipankanrihi_total_T1 As Decimal = 0
                    Dim work_ipankanrihi_total_T2 As Decimal = 0
                    Dim work_ipankanrihi_total_S1 As Decimal = 0
                    Dim work_ipankanrihi_total_S2 As Decimal = 0
                    Dim work_ipankanrihi_moneymaking_T1 As Decimal = 0
                    Dim work_ipankanrihi_moneymaking_T2 As Decimal = 0

                    Dim work_ippanTempKey_T1 As String = ""
                    Dim work_ippanTempKey_T2 As String = ""

                    Dim work_ippan_rate_T1 As Decimal = 0
                    Dim work_ippan_rate_T2 As Decimal = 0
                    Dim work_hosyohi_T1 As Decimal = 0
                    Dim work_hosyohi_T2 As Decimal = 0
                    Dim work_koujikakaku_T1 As Decimal = 0
                    Dim work_koujikakaku_T2 As Decimal = 0

                    ' 一般管理費計算
                    GetTotalIpankanrihi(work_ipankanrihi_total_T1, work_ipankanrihi_total_T2, work_ipankanrihi_total_S1, work_ipankanrihi_total_S2)

                    ' GetHosyohi is given the S1 and S2 general administration totals filled by
                    ' the call above, along with a rate and a key variable for each column.
                    work_hosyohi_T1 = CommonDocumentPrint.GetHosyohi(_workExpensesBasic("00"), work_ipankanrihi_total_S1, work_ippan_rate_T1, work_ippanTempKey_T1, Me.DatabaseConnectionName)
                    work_hosyohi_T2 = CommonDocumentPrint.GetHosyohi(_workExpensesBasic("00"), work_ipankanrihi_total_S2, work_ippan_rate_T2, work_ippanTempKey_T2, Me.DatabaseConnectionName)

                    ' Both IPankanrihikeisan calls share the "00" entity, so FirstOrChange is set
                    ' just before each one. T1 passes _rakusatuKingaku1 and T2 passes 0, and each
                    ' passes its column's "14" entry of the "00" row. The price and the general
                    ' administration amount are read back afterwards.
                    _workExpensesBasic("00").FirstOrChange = 1
                    Call CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"), _workConstructionT1("00"), work_ipankanrihi_total_T1, work_hosyohi_T1, work_ipankanrihi_moneymaking_T1, work_koujikakaku_T1, _rakusatuKingaku1, _dispExpensesCommonT1("00", "14"))
                    _workExpensesBasic("00").FirstOrChange = 2
                    Call CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"), _workConstructionT2("00"), work_ipankanrihi_total_T2, work_hosyohi_T2, work_ipankanrihi_moneymaking_T2, work_koujikakaku_T2, 0, _dispExpensesCommonT2("00", "14"))
                    cnt += 1
                    uchiwakeEntity.Indent = 2
                    uchiwakeEntity.Nbr = cnt
                    uchiwakeEntity.KousyuNbr = 9
                    uchiwakeEntity.Himoku1 = "一般管理費等"
                    uchiwakeEntity.Himoku2 = ""
                    uchiwakeEntity.Himoku3 = ""
                    uchiwakeEntity.Volume1 = "1.000"
                    uchiwakeEntity.Tani = "式"
                    uchiwakeEntity.Tanka1 = ""
                    ' General administration row = the amount returned by IPankanrihikeisan plus
                    ' the amount from GetHosyohi, per column.
                    uchiwakeEntity.Kingaku1 = work_ipankanrihi_moneymaking_T1 + work_hosyohi_T1
                    uchiwakeEntity.Volume2 = "1.000"
                    uchiwakeEntity.Tanka2 = ""
                    uchiwakeEntity.Kingaku2 = work_ipankanrihi_moneymaking_T2 + work_hosyohi_T2
                    SetUchiwakeDetailData(uchiwakeEntity, data, "01")


                    ' 工事課表示かつ一括計上価格がある場合に項目を追加
                    If areaCnt = 1 Then
                        ' The extra row is added only for area count 1, and only when either
                        ' column's "14" entry of the "00" row is nonzero.
                        If (_dispExpensesCommonT1("00", "14") <> 0) OrElse (_dispExpensesCommonT2("00", "14") <> 0) Then

                            cnt += 1

                            uchiwakeEntity.Indent = 2
                            uchiwakeEntity.Nbr = cnt
                            uchiwakeEntity.KousyuNbr = 9
                            uchiwakeEntity.Himoku1 = "業務委託料"
                            uchiwakeEntity.Himoku2 = ""
                            uchiwakeEntity.Himoku3 = ""
                            uchiwakeEntity.Volume1 = "1.000"
                            uchiwakeEntity.Tani = "式"
                            uchiwakeEntity.Tanka1 = ""
                            uchiwakeEntity.Kingaku1 = _dispExpensesCommonT1("00", "14")
                            uchiwakeEntity.Volume2 = "1.000"
                            uchiwakeEntity.Tanka2 = ""
                            uchiwakeEntity.Kingaku2 = _dispExpensesCommonT2("00", "14")

                            uchiwakeEntity.KeihiKbn = ""
                            uchiwakeEntity.Tekiyo1 = ""
                            uchiwakeEntity.Tekiyo2 = ""
                            uchiwakeEntity.Tekiyo3 = ""

                            SetUchiwakeDetailData(uchiwakeEntity, data, "01")
                        End If
                    End If

                    ' The construction price row shows the price values returned by
                    ' IPankanrihikeisan.
                    cnt += 1

                    uchiwakeEntity.Indent = 1
                    uchiwakeEntity.Nbr = cnt
                    uchiwakeEntity.KousyuNbr = 9
                    uchiwakeEntity.Himoku1 = "工事価格"
                    uchiwakeEntity.Himoku2 = ""
                    uchiwakeEntity.Himoku3 = ""
                    uchiwakeEntity.Volume1 = "1.000"
                    uchiwakeEntity.Tani = "式"
                    uchiwakeEntity.Tanka1 = ""
                    uchiwakeEntity.Kingaku1 = work_koujikakaku_T1
                    uchiwakeEntity.Volume2 = "1.000"
                    uchiwakeEntity.Tanka2 = ""
                    uchiwakeEntity.Kingaku2 = work_koujikakaku_T2
                    SetUchiwakeDetailData(uchiwakeEntity, data, "01")

                    ' マスタから消費税相当額を取得
                    Dim work_syouhizei_tousen As Decimal = TC(work_koujikakaku_T1 * CDec(_workExpensesBasic("01").ShohiZei) / 100, 1)
                    ' Both tax amounts use ShohiZei from the "01" entity as a percentage of the
                    ' column's price, passed to TC with 1. For example, 10,000,000 × 8 ÷ 100 =
                    ' 800,000.
                    Dim work_syouhizei_tounou As Decimal = TC(work_koujikakaku_T2 * CDec(_workExpensesBasic("01").ShohiZei) / 100, 1)

                    cnt += 1

                    uchiwakeEntity.Indent = 1
                    uchiwakeEntity.Nbr = cnt
                    uchiwakeEntity.KousyuNbr = 9
                    uchiwakeEntity.Himoku1 = "消費税相当額"
                    uchiwakeEntity.Himoku2 = ""
                    uchiwakeEntity.Himoku3 = ""
                    uchiwakeEntity.Volume1 = "1.000"
                    uchiwakeEntity.Tani = "式"
                    uchiwakeEntity.Tanka1 = ""
                    uchiwakeEntity.Kingaku1 = work_syouhizei_tousen
                    uchiwakeEntity.Volume2 = "1.000"
                    uchiwakeEntity.Tanka2 = ""
                    uchiwakeEntity.Kingaku2 = work_syouhizei_tounou
                    uchiwakeEntity.KeihiKbn = ""
                    uchiwakeEntity.Tekiyo1 = ""
                    uchiwakeEntity.Tekiyo2 = ""
                    uchiwakeEntity.Tekiyo3 = ""

                    SetUchiwakeDetailData(uchiwakeEntity, data, "01")

                    cnt += 1

                    uchiwakeEntity.Indent = 1
                    uchiwakeEntity.Nbr = cnt
                    uchiwakeEntity.KousyuNbr = 9
                    uchiwakeEntity.Himoku1 = "工事費計"
                    uchiwakeEntity.Himoku2 = ""
                    uchiwakeEntity.Himoku3 = ""
                    uchiwakeEntity.Volume1 = "1.000"
                    uchiwakeEntity.Tani = "式"
                    uchiwakeEntity.Tanka1 = ""
                    ' Grand total per column = construction price + tax amount.
                    uchiwakeEntity.Kingaku1 = work_koujikakaku_T1 + work_syouhizei_tousen
                    uchiwakeEntity.Volume2 = "1.000"
                    uchiwakeEntity.Tanka2 = ""
                    uchiwakeEntity.Kingaku2 = work_koujikakaku_T2 + work_syouhizei_tounou
                    uchiwakeEntity.KeihiKbn = ""
                    uchiwakeEntity.Tekiyo1 = ""
                    uchiwakeEntity.Tekiyo2 = ""
                    uchiwakeEntity.Tekiyo3 = ""

                    SetUchiwakeDetailData(uchiwakeEntity, data, "01")

                End If

            Catch ex As DbException
                ' The exception is logged before being thrown on to the caller.
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

#End Region

    End Class
End Namespace
