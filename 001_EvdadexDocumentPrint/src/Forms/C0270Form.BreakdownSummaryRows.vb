' Builds the closing summary rows of the normal estimate breakdown and appends them to the
' caller's DataTable. It first copies the detail rows from the KK_DETAILS table of reportData,
' shifting their numbering and indent, and skipping some work-type groups. It then works the same
' chain of costs for four amount sets, S1, T1, S2 and T2. Each set runs from common temporary
' costs, through net construction cost, site management and cost price, to general management,
' construction price and consumption tax. Each set's figure feeds the next step, so the order of
' the blocks matters. Only the T1 and T2 results are printed, as Kingaku1 and Kingaku2; S1 and S2
' feed only the intermediate calculations.
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports System.Data.Common
Namespace Forms

    Partial Public Class C0270Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "見積書（通常）update"

#Region "見積書（通常）Update"

#Region "見積書（通常）内訳書情報更新"
        ''' <summary>
        ''' Appends rows to data, passed ByRef, and reads the form fields set up before this call:
        ''' reportData, _directConstructionDataCnt, the S1/T1/S2/T2 arrays, _workExpensesBasic and
        ''' _workExpensesCommon1. construction supplies the insurance lookup and the hatyu code that
        ''' chooses the lump-sum row label.
        ''' </summary>
        Private Sub MakeUchiwakeDataNormalIndustrialSpecies(ByRef data As DataTable,
                                                            ByVal construction As DataTable)

            ' Only DbException is caught, logged and rethrown. Any other exception leaves the
            ' method unlogged, for example a divide by zero in the ratio adjustments or an index
            ' error on construction. Rows added before the failure stay in data.
            Try
                ' Row numbers _directConstructionDataCnt + 2 and + 3 are kept for the common
                ' temporary cost rows added below, so counting starts after them. With
                ' _directConstructionDataCnt = 10, the counter starts at 13, the first copied row
                ' gets Nbr 14, and the fixed rows take 12 and 13.
                Dim uchiwakeCnt As Integer = _directConstructionDataCnt + 3
                ' One entity is reused for every summary row. A property not assigned before a
                ' SetUchiwakeDetailData call keeps the value from the previous row, or from the
                ' constructor on the first row.
                Dim uchiwake As New ConstructionDetailEntity
                Dim flgGenbaKanri As Boolean = False
                ' The flag changes only on rows whose KousyuNbr is "1", so it holds for every
                ' following row until the next such row. A group headed by 一括計上価格 or 業務委託料 is
                ' skipped whole, and rows before the first KousyuNbr "1" row are copied because
                ' the flag starts False.
                For Each dtwRow As DataRow In reportData.Tables("KK_DETAILS").Rows
                    If dtwRow.Item("KousyuNbr").ToString = "1" Then
                        If dtwRow.Item("Himoku1").ToString = "一括計上価格" Or dtwRow.Item("Himoku1").ToString = "業務委託料" Then
                            flgGenbaKanri = True
                        Else
                            flgGenbaKanri = False
                        End If
                    End If
                    If flgGenbaKanri = False Then
                        Dim row As DataRow = data.NewRow
                        ' Copies every column value from the source row, then overrides the
                        ' numbering, work-type number and indent, so data must have a column
                        ' layout that matches KK_DETAILS.
                        row.ItemArray = dtwRow.ItemArray
                        uchiwakeCnt += 1

                        ' The counter goes up only for copied rows, so skipped groups leave no
                        ' gaps in Nbr.
                        row.Item("Nbr") = uchiwakeCnt
                        ' Shifts each copied work-type number up by one. A source row with
                        ' KousyuNbr 1 becomes 2 in the output.
                        row.Item("KousyuNbr") = Int(dtwRow.Item("KousyuNbr").ToString()) + 1

                        ' Indents below 6 move two levels deeper, so 3 becomes 5 and 5 becomes 7.
                        ' An indent of 6 or more keeps its value.
                        If dtwRow.Item("Indent").ToString() < 6 Then

                            row.Item("Indent") = Int(dtwRow.Item("Indent").ToString()) + 2

                        End If
                        data.Rows.Add(row)
                    End If

                Next

                '共通仮設費３
                ReplaceToWork(1, _directConstructionCostsS1,
                              _commonTemporaryConstructionS1, _workAllChoku1,
                              _workExpensesDirect1, _workExpensesCommon1)
                ' For the S1 set, which uses key 1, ReplaceToWork runs first with the S1 arrays.
                ' The common temporary base without disposal is then worked from WorkKubun and
                ' those arrays. That base is passed into CalcDisposalCosts, so the disposal amount
                ' depends on it, and the two calls must stay in this order.
                Dim dpCulcCommon1 As New DocumentPrintEntity
                dpCulcCommon1.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(
                                          _workExpensesBasic.WorkKubun,
                                          _directConstructionCostsS1,
                                          _commonTemporaryConstructionS1)
                ' OrderOrgan is set on the entity before CalcDisposalCosts receives it, so the
                ' organ is available to that calculation.
                Dim dpDisposal1 As New DocumentPrintEntity
                dpDisposal1.OrderOrgan = _workExpensesBasic.OrderOrgan
                dpDisposal1.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(dpDisposal1,
                                                                     _directConstructionCostsS1,
                                                                     _commonTemporaryConstructionS1,
                                                                     dpCulcCommon1.TargetAmountForMoney)

                ' The same pair of steps for the T1 set, which uses key 7 and the T1 arrays. The
                ' keys 1, 7, 4 and 8 match S1, T1, S2 and T2 here and in the _workExpensesCommon1
                ' lookups further down.
                ReplaceToWork(7, _directConstructionCostsT1,
                              _commonTemporaryConstructionT1, _workAllChoku1,
                              _workExpensesDirect1, _workExpensesCommon1)
                Dim dpCulcCommon2 As New DocumentPrintEntity
                dpCulcCommon2.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(
                                          _workExpensesBasic.WorkKubun,
                                          _directConstructionCostsT1,
                                          _commonTemporaryConstructionT1)
                Dim dpDisposal2 As New DocumentPrintEntity
                dpDisposal2.OrderOrgan = _workExpensesBasic.OrderOrgan
                dpDisposal2.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(dpDisposal2,
                                                                     _directConstructionCostsT1,
                                                                     _commonTemporaryConstructionT1,
                                                                     dpCulcCommon2.TargetAmountForMoney)

                ' The same pair of steps for the S2 set, with key 4.
                ReplaceToWork(4, _directConstructionCostsS2,
                              _commonTemporaryConstructionS2, _workAllChoku1,
                              _workExpensesDirect1, _workExpensesCommon1)
                Dim dpCulcCommon3 As New DocumentPrintEntity
                dpCulcCommon3.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(
                                          _workExpensesBasic.WorkKubun,
                                          _directConstructionCostsS2,
                                          _commonTemporaryConstructionS2)
                Dim dpDisposal3 As New DocumentPrintEntity
                dpDisposal3.OrderOrgan = _workExpensesBasic.OrderOrgan
                dpDisposal3.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(dpDisposal3,
                                                                     _directConstructionCostsS2,
                                                                     _commonTemporaryConstructionS2,
                                                                     dpCulcCommon3.TargetAmountForMoney)

                ' The same pair of steps for the T2 set, with key 8.
                ReplaceToWork(8, _directConstructionCostsT2,
                              _commonTemporaryConstructionT2, _workAllChoku1,
                              _workExpensesDirect1, _workExpensesCommon1)
                Dim dpCulcCommon4 As New DocumentPrintEntity
                dpCulcCommon4.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(
                                          _workExpensesBasic.WorkKubun,
                                          _directConstructionCostsT2,
                                          _commonTemporaryConstructionT2)
                Dim dpDisposal4 As New DocumentPrintEntity
                dpDisposal4.OrderOrgan = _workExpensesBasic.OrderOrgan
                dpDisposal4.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(dpDisposal4,
                                                                     _directConstructionCostsT2,
                                                                     _commonTemporaryConstructionT2,
                                                                     dpCulcCommon4.TargetAmountForMoney)


                ' The base for the common temporary rate in each set is the temporary amount
                ' without disposal plus the disposal amount. The same sum is also stored as
                ' TargetAmountForRate, which CalcExpenseRatio receives below.
                Dim dpCommon1 As New DocumentPrintEntity
                dpCommon1.TargetAmountForMoney = dpCulcCommon1.TargetAmountForMoney +
                                                          dpDisposal1.TargetAmountForMoney
                dpCommon1.TargetAmountForRate = dpCommon1.TargetAmountForMoney

                Dim dpCommon2 As New DocumentPrintEntity
                dpCommon2.TargetAmountForMoney = dpCulcCommon2.TargetAmountForMoney +
                                                          dpDisposal2.TargetAmountForMoney
                dpCommon2.TargetAmountForRate = dpCommon2.TargetAmountForMoney

                Dim dpCommon3 As New DocumentPrintEntity
                dpCommon3.TargetAmountForMoney = dpCulcCommon3.TargetAmountForMoney +
                                                          dpDisposal3.TargetAmountForMoney
                dpCommon3.TargetAmountForRate = dpCommon3.TargetAmountForMoney

                Dim dpCommon4 As New DocumentPrintEntity
                dpCommon4.TargetAmountForMoney = dpCulcCommon4.TargetAmountForMoney +
                                                          dpDisposal4.TargetAmountForMoney
                dpCommon4.TargetAmountForRate = dpCommon4.TargetAmountForMoney

                ''共通仮設費(単価)
                _workExpensesBasic.FirstOrChange = 1
                ' Expense category "1" is the common temporary rate. FirstOrChange is shared state
                ' on _workExpensesBasic, and it must be 1 while sets 1 and 2 are calculated and 2
                ' while sets 3 and 4 are calculated. The same pattern repeats for categories 4, 2
                ' and 3 below.
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpCommon1, "1", dpCommon1.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpCommon2, "1", dpCommon2.TargetAmountForRate, 0)

                ' The Costs that dpCommon2 holds after its own ratio call are replaced by
                ' CalcChangeCorrectionTou applied to dpCommon1.Costs. The T1 common temporary cost
                ' therefore comes from the S1 result, not from the T1 base.
                dpCommon2.Costs = CalcChangeCorrectionTou(dpCommon1.Costs)
                _workExpensesBasic.FirstOrChange = 2
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpCommon3, "1", dpCommon3.TargetAmountForRate, 0)
                ' After this call, dpCommon4.Costs is replaced by its base scaled by dpCommon2's
                ' cost-to-base ratio and by the ratio of the two RateAssignment values, then
                ' passed through OriginalFunctions.TC with 1. For example, with dpCommon2 at base
                ' 1,000,000 and Costs 80,000, and dpCommon4 at base 1,200,000 with equal rates,
                ' the value is 96,000 before TC. If dpCommon2.TargetAmountForMoney or
                ' RateAssignment is zero, the Decimal division throws.
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpCommon4, "1", dpCommon4.TargetAmountForRate, 0)
                '端数調整2
                dpCommon4.Costs = OriginalFunctions. _
                                                 TC((dpCommon4.TargetAmountForMoney * dpCommon2.Costs /
                                                 dpCommon2.TargetAmountForMoney) * dpCommon4.RateAssignment /
                                                dpCommon2.RateAssignment, 1)

                Dim dpImageUp1 As New DocumentPrintEntity
                Dim dpImageUp2 As New DocumentPrintEntity
                Dim dpImageUpTotal1 As New DocumentPrintEntity
                Dim dpImageUpTotal2 As New DocumentPrintEntity
                Dim dpImageUp1Common3 As New DocumentPrintEntity
                Dim dpImageUp2Common3 As New DocumentPrintEntity
                Dim dpImageUpTotal1Common3 As New DocumentPrintEntity
                Dim dpImageUpTotal2Common3 As New DocumentPrintEntity
                ' The site environment improvement rate is worked only when ImageUp is positive.
                ' Otherwise the eight entities stay as constructed, and their Costs are still
                ' added into the OtherExpenses sums below.
                If CInt(_workExpensesBasic.ImageUp) > 0 Then
                    dpImageUp1.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(_workExpensesBasic,
                                                                      _directConstructionCostsS1,
                                                                      _commonTemporaryConstructionS1)
                    ' TargetAmountForRate is copied before the 500,000,000 cap is applied, so the
                    ' rate lookup sees the uncapped base. A base of 620,000,000 keeps 620,000,000
                    ' for the rate but only 500,000,000 for the money.
                    dpImageUp1.TargetAmountForRate = dpImageUp1.TargetAmountForMoney
                    dpImageUp2.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(_workExpensesBasic,
                                                                      _directConstructionCostsT1,
                                                                      _commonTemporaryConstructionT1)
                    dpImageUp2.TargetAmountForRate = dpImageUp2.TargetAmountForMoney
                    If dpImageUp1.TargetAmountForMoney > 500000000D Then
                        dpImageUp1.TargetAmountForMoney = 500000000D
                    End If
                    If dpImageUp2.TargetAmountForMoney > 500000000D Then
                        dpImageUp2.TargetAmountForMoney = 500000000D
                    End If
                    ' The second pair of bases, for the S2 and T2 sets, follows the same
                    ' copy-then-cap order as the first pair.
                    dpImageUpTotal1.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(_workExpensesBasic,
                                                                      _directConstructionCostsS2,
                                                                      _commonTemporaryConstructionS2)
                    dpImageUpTotal1.TargetAmountForRate = dpImageUpTotal1.TargetAmountForMoney
                    dpImageUpTotal2.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(_workExpensesBasic,
                                                                      _directConstructionCostsT2,
                                                                      _commonTemporaryConstructionT2)
                    dpImageUpTotal2.TargetAmountForRate = dpImageUpTotal2.TargetAmountForMoney
                    If dpImageUpTotal1.TargetAmountForMoney > 500000000D Then
                        dpImageUpTotal1.TargetAmountForMoney = 500000000D
                    End If
                    If dpImageUpTotal2.TargetAmountForMoney > 500000000D Then
                        dpImageUpTotal2.TargetAmountForMoney = 500000000D
                    End If

                    ' Category "4" follows the same pattern as the common temporary block. Sets 1
                    ' and 2 run with FirstOrChange 1, then dpImageUp2.Costs is replaced from
                    ' dpImageUp1.Costs.
                    _workExpensesBasic.FirstOrChange = 1
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpImageUp1, "4", dpImageUp1.TargetAmountForRate, 0)
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpImageUp2, "4", dpImageUp2.TargetAmountForRate, 0)
                    ''端数調整
                    dpImageUp2.Costs = CalcChangeCorrectionTou(dpImageUp1.Costs)
                    _workExpensesBasic.FirstOrChange = 2
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpImageUpTotal1, "4", dpImageUpTotal1.TargetAmountForRate, 0)
                    ' The dpImageUpTotal2 adjustment that follows scales against dpImageUp2's
                    ' capped TargetAmountForMoney, not its uncapped rate base. It throws if that
                    ' amount or dpImageUp2.RateAssignment is zero.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpImageUpTotal2, "4", dpImageUpTotal2.TargetAmountForRate, 0)
                    ''端数調整2
                    dpImageUpTotal2.Costs = OriginalFunctions. _
                                                 TC((dpImageUpTotal2.TargetAmountForMoney * dpImageUp2.Costs /
                                                 dpImageUp2.TargetAmountForMoney) * dpImageUpTotal2.RateAssignment /
                                                dpImageUp2.RateAssignment, 1)

                End If

                ''''仮設
                'NO1/10 ZEN'TANKI
                ''共通仮設費
                ''诸经费
                Console.WriteLine("見積書（通常）/共通仮設費")
                ' For each set, the total common temporary cost is the accumulated amounts at row
                ' key "11", columns E and F, plus the common temporary rate cost and the
                ' environment improvement cost.
                Dim OtherExpensesS1 As Decimal = 0
                Dim OtherExpensesT1 As Decimal = 0

                Dim OtherExpensesS2 As Decimal = 0
                Dim OtherExpensesT2 As Decimal = 0
                ' CDec fails if either cell cannot be converted to Decimal. That exception is not
                ' a DbException, so it is not logged here.
                OtherExpensesS1 = CDec(_commonTemporaryConstructionS1("E", "11")) + CDec(_commonTemporaryConstructionS1("F", "11")) + dpCommon1.Costs + dpImageUp1.Costs
                OtherExpensesT1 = CDec(_commonTemporaryConstructionT1("E", "11")) + CDec(_commonTemporaryConstructionT1("F", "11")) + dpCommon2.Costs + dpImageUp2.Costs
                OtherExpensesS2 = CDec(_commonTemporaryConstructionS2("E", "11")) + CDec(_commonTemporaryConstructionS2("F", "11")) + dpCommon3.Costs + dpImageUpTotal1.Costs
                OtherExpensesT2 = CDec(_commonTemporaryConstructionT2("E", "11")) + CDec(_commonTemporaryConstructionT2("F", "11")) + dpCommon4.Costs + dpImageUpTotal2.Costs
                ' When ImageUp is positive, the environment improvement row is indented 3, one
                ' level under the common temporary rate row that follows at indent 2.
                If CInt(_workExpensesBasic.ImageUp) > 0 Then
                    uchiwakeCnt += 1
                    ' This row and the next show the T1 figure as Kingaku1 and the T2 figure as
                    ' Kingaku2. The same T1/T2 pairing holds for every summary row.
                    uchiwake.Indent = 3 ''７
                    uchiwake.Nbr = uchiwakeCnt
                    uchiwake.KousyuNbr = 9
                    uchiwake.Himoku1 = "現場環境改善費（率計上）"
                    uchiwake.Himoku2 = ""
                    uchiwake.Himoku3 = ""
                    uchiwake.Volume1 = 1
                    uchiwake.Tani = "式"

                    uchiwake.Tanka1 = ""
                    uchiwake.Kingaku1 = dpImageUp2.Costs
                    uchiwake.Volume2 = 1
                    uchiwake.Tanka2 = ""
                    uchiwake.Kingaku2 = dpImageUpTotal2.Costs
                    SetUchiwakeDetailData(uchiwake, data)
                End If

                ' The common temporary rate row is always added, even when ImageUp is not
                ' positive.
                uchiwakeCnt += 1
                uchiwake.Indent = 2 ''８
                uchiwake.Nbr = uchiwakeCnt
                uchiwake.KousyuNbr = 9
                uchiwake.Himoku1 = "共通仮設費（率計上）"
                uchiwake.Himoku2 = ""
                uchiwake.Himoku3 = ""
                uchiwake.Volume1 = 1
                uchiwake.Tani = "式"

                uchiwake.Tanka1 = ""
                uchiwake.Kingaku1 = dpCommon2.Costs
                uchiwake.Volume2 = 1
                uchiwake.Tanka2 = ""
                uchiwake.Kingaku2 = dpCommon4.Costs
                SetUchiwakeDetailData(uchiwake, data)


                ' The common temporary total row takes the reserved Nbr _directConstructionDataCnt
                ' + 2 and does not advance uchiwakeCnt, so in numbering it sits ahead of the
                ' copied details even though it is added after them.
                uchiwake.Indent = 1
                uchiwake.Nbr = _directConstructionDataCnt + 2 ''９
                uchiwake.KousyuNbr = 9
                uchiwake.Himoku1 = "共通仮設費"
                uchiwake.Himoku2 = ""
                uchiwake.Himoku3 = ""
                uchiwake.Volume1 = 1
                uchiwake.Tani = "式"

                uchiwake.Tanka1 = ""
                ' The total includes the E/F accumulations and both rate costs, not only the rate
                ' row shown above.
                uchiwake.Kingaku1 = OtherExpensesT1
                uchiwake.Volume2 = 1
                uchiwake.Tanka2 = ""
                uchiwake.Kingaku2 = OtherExpensesT2
                SetUchiwakeDetailData(uchiwake, data)
                ''諸経费计算 （NO1 - NO3）
                If OtherExpensesT1 - dpCommon2.Costs > 0 Then
                    ' This row appears only when the T1 total goes beyond its rate part, which
                    ' means the E/F accumulations plus the environment cost are positive. It takes
                    ' the second reserved number, _directConstructionDataCnt + 3. The condition
                    ' checks only the T1 side, so Kingaku2 is printed as the T2 difference
                    ' whatever its sign.
                    uchiwake.Indent = 2
                    uchiwake.Nbr = _directConstructionDataCnt + 3 ''９
                    uchiwake.KousyuNbr = 9
                    uchiwake.Himoku1 = "共通仮設費"
                    uchiwake.Himoku2 = ""
                    uchiwake.Himoku3 = ""
                    uchiwake.Volume1 = 1
                    uchiwake.Tani = "式"

                    uchiwake.Tanka1 = ""
                    uchiwake.Kingaku1 = OtherExpensesT1 - dpCommon2.Costs
                    uchiwake.Volume2 = 1
                    uchiwake.Tanka2 = ""
                    uchiwake.Kingaku2 = OtherExpensesT2 - dpCommon4.Costs
                    SetUchiwakeDetailData(uchiwake, data)
                End If

                'NO1/11 ZEN'TANKI
                ''純工事費
                Dim junKouJiHiCost1 As Decimal = 0
                Dim junKouJiHiCost2 As Decimal = 0
                Dim junKouJiHiCost3 As Decimal = 0
                Dim junKouJiHiCost4 As Decimal = 0
                ' The net construction cost for each set is that set's direct construction total
                ' at key "D11" plus its total common temporary cost. The value is converted
                ' through its string form.
                junKouJiHiCost1 = Convert.ToDecimal(_directConstructionCostsS1("D11").ToString) + OtherExpensesS1
                junKouJiHiCost2 = Convert.ToDecimal(_directConstructionCostsT1("D11").ToString) + OtherExpensesT1
                junKouJiHiCost3 = Convert.ToDecimal(_directConstructionCostsS2("D11").ToString) + OtherExpensesS2
                junKouJiHiCost4 = Convert.ToDecimal(_directConstructionCostsT2("D11").ToString) + OtherExpensesT2

                ' The net construction cost row shows the T1 and T2 sums. The S1 and S2 sums feed
                ' only the site management base below.
                uchiwakeCnt += 1
                uchiwake.Indent = 1   ' １０
                uchiwake.Nbr = uchiwakeCnt
                uchiwake.KousyuNbr = 9
                uchiwake.Himoku1 = "純工事費"
                uchiwake.Himoku2 = ""
                uchiwake.Himoku3 = ""
                uchiwake.Volume1 = 1
                uchiwake.Tani = "式"

                uchiwake.Tanka1 = ""
                uchiwake.Kingaku1 = junKouJiHiCost2
                uchiwake.Volume2 = 1
                uchiwake.Tanka2 = ""
                uchiwake.Kingaku2 = junKouJiHiCost4
                SetUchiwakeDetailData(uchiwake, data)

                ' The Common3 and the fifth to eighth entities are declared together. Entities 5
                ' to 8 carry general management costs, not site management.
                Dim dpGenbaCommon1 As New DocumentPrintEntity
                Dim dpGenbaCommon2 As New DocumentPrintEntity
                Dim dpGenbaCommon3 As New DocumentPrintEntity
                Dim dpGenbaCommon4 As New DocumentPrintEntity
                Dim dpGenbaCommon1Common3 As New DocumentPrintEntity
                Dim dpGenbaCommon2Common3 As New DocumentPrintEntity
                Dim dpGenbaCommon3Common3 As New DocumentPrintEntity
                Dim dpGenbaCommon4Common3 As New DocumentPrintEntity
                Dim dpGenbaCommon5 As New DocumentPrintEntity
                Dim dpGenbaCommon6 As New DocumentPrintEntity
                Dim dpGenbaCommon7 As New DocumentPrintEntity
                Dim dpGenbaCommon8 As New DocumentPrintEntity
                Dim dpGenbaCommon5Common3 As New DocumentPrintEntity
                Dim dpGenbaCommon6Common3 As New DocumentPrintEntity
                Dim dpGenbaCommon7Common3 As New DocumentPrintEntity
                Dim dpGenbaCommon8Common3 As New DocumentPrintEntity
                ''NO1/16 ZEN'TANKI
                dpGenbaCommon1.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_workExpensesBasic.WorkKubun,
                                                            dpDisposal1.TargetAmountForMoney,
                                                            junKouJiHiCost1,
                                                            _directConstructionCostsS1,
                                                            _commonTemporaryConstructionS1,
                                                            Nothing)
                ' The site management base is worked from WorkKubun, the disposal amount, the net
                ' construction cost and the set's two arrays, with Nothing as the last argument.
                ' Like the earlier bases, it is copied into TargetAmountForRate.
                dpGenbaCommon1.TargetAmountForRate = dpGenbaCommon1.TargetAmountForMoney
                dpGenbaCommon2.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_workExpensesBasic.WorkKubun,
                                                            dpDisposal2.TargetAmountForMoney,
                                                            junKouJiHiCost2,
                                                            _directConstructionCostsT1,
                                                            _commonTemporaryConstructionT1,
                                                            Nothing)
                dpGenbaCommon2.TargetAmountForRate = dpGenbaCommon2.TargetAmountForMoney
                dpGenbaCommon3.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_workExpensesBasic.WorkKubun,
                                                            dpDisposal3.TargetAmountForMoney,
                                                            junKouJiHiCost3,
                                                            _directConstructionCostsS2,
                                                            _commonTemporaryConstructionS2,
                                                            Nothing)
                dpGenbaCommon3.TargetAmountForRate = dpGenbaCommon3.TargetAmountForMoney
                dpGenbaCommon4.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_workExpensesBasic.WorkKubun,
                                                            dpDisposal4.TargetAmountForMoney,
                                                            junKouJiHiCost4,
                                                            _directConstructionCostsT2,
                                                            _commonTemporaryConstructionT2,
                                                            Nothing)
                dpGenbaCommon4.TargetAmountForRate = dpGenbaCommon4.TargetAmountForMoney

                '''NO2/2 ZEN'TANKI
                ''ZEN'TANKIGENBAKANRIHI
                ''現場管理費
                ''現場管理費(率)
                ''現場管理費(単価)
                _workExpensesBasic.FirstOrChange = 1
                ' Category "2" is the site management rate. It uses the same first/change
                ' sequence, and dpGenbaCommon2.Costs is again taken from the set 1 result through
                ' CalcChangeCorrectionTou.
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpGenbaCommon1, "2", dpGenbaCommon1.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpGenbaCommon2, "2", dpGenbaCommon2.TargetAmountForRate, 0)

                dpGenbaCommon2.Costs = CalcChangeCorrectionTou(dpGenbaCommon1.Costs)
                _workExpensesBasic.FirstOrChange = 2
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpGenbaCommon3, "2", dpGenbaCommon3.TargetAmountForRate, 0)
                ' After this call, dpGenbaCommon4.Costs is rescaled from dpGenbaCommon2 by the
                ' same base-ratio and rate-ratio formula as the common temporary block. This step
                ' must come before the cost prices are summed below, because koujiGenkaCost4 reads
                ' the adjusted value.
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpGenbaCommon4, "2", dpGenbaCommon4.TargetAmountForRate, 0)
                '端数調整2
                dpGenbaCommon4.Costs = OriginalFunctions. _
                                                 TC((dpGenbaCommon4.TargetAmountForMoney * dpGenbaCommon2.Costs /
                                                 dpGenbaCommon2.TargetAmountForMoney) * dpGenbaCommon4.RateAssignment /
                                                dpGenbaCommon2.RateAssignment, 1)

                ' The site management row sits at indent 2 under the net construction cost.
                uchiwakeCnt += 1
                uchiwake.Indent = 2
                uchiwake.Nbr = uchiwakeCnt
                uchiwake.KousyuNbr = 9
                uchiwake.Himoku1 = "現場管理費"
                uchiwake.Himoku2 = ""
                uchiwake.Himoku3 = ""
                uchiwake.Volume1 = 1
                uchiwake.Tani = "式"

                uchiwake.Tanka1 = ""
                uchiwake.Kingaku1 = dpGenbaCommon2.Costs
                uchiwake.Volume2 = 1
                uchiwake.Tanka2 = ""
                uchiwake.Kingaku2 = dpGenbaCommon4.Costs
                SetUchiwakeDetailData(uchiwake, data)

                ''工事原価
                Dim koujiGenkaCost1 As Decimal = junKouJiHiCost1 + dpGenbaCommon1.Costs
                ' The cost price for each set is its net construction cost plus its final site
                ' management cost, so for sets 2 and 4 it includes the corrected and rescaled
                ' values.
                Dim koujiGenkaCost2 As Decimal = junKouJiHiCost2 + dpGenbaCommon2.Costs
                Dim koujiGenkaCost3 As Decimal = junKouJiHiCost3 + dpGenbaCommon3.Costs
                Dim koujiGenkaCost4 As Decimal = junKouJiHiCost4 + dpGenbaCommon4.Costs

                ' This row also sets KeihiKbn and the three Tekiyo fields to empty. Because the
                ' entity is reused, every later row keeps these empty values unless it assigns
                ' them itself.
                uchiwakeCnt += 1
                uchiwake.Indent = 1
                uchiwake.Nbr = uchiwakeCnt
                uchiwake.KousyuNbr = 9
                uchiwake.Himoku1 = "工事原価"
                uchiwake.Himoku2 = ""
                uchiwake.Himoku3 = ""
                uchiwake.Volume1 = 1
                uchiwake.Tani = "式"

                uchiwake.Tanka1 = ""
                uchiwake.Kingaku1 = koujiGenkaCost2
                uchiwake.Volume2 = 1
                uchiwake.Tanka2 = ""
                uchiwake.Kingaku2 = koujiGenkaCost4

                uchiwake.KeihiKbn = ""
                uchiwake.Tekiyo1 = ""
                uchiwake.Tekiyo2 = ""
                uchiwake.Tekiyo3 = ""
                SetUchiwakeDetailData(uchiwake, data)

                ''一般管理費等
                dpGenbaCommon5.TargetAmountForMoney = CalcGeneralManagementCostAmount(koujiGenkaCost1,
                                                            _directConstructionCostsS1,
                                                            _commonTemporaryConstructionS1,
                                                            dpDisposal1.TargetAmountForMoney)
                ' The general management base is worked by CalcGeneralManagementCostAmount from
                ' the set's cost price, its two arrays and its disposal amount, then copied into
                ' the rate base.
                dpGenbaCommon5.TargetAmountForRate = dpGenbaCommon5.TargetAmountForMoney
                dpGenbaCommon6.TargetAmountForMoney = CalcGeneralManagementCostAmount(koujiGenkaCost2,
                                                            _directConstructionCostsT1,
                                                            _commonTemporaryConstructionT1,
                                                            dpDisposal2.TargetAmountForMoney)
                dpGenbaCommon6.TargetAmountForRate = dpGenbaCommon6.TargetAmountForMoney
                dpGenbaCommon7.TargetAmountForMoney = CalcGeneralManagementCostAmount(koujiGenkaCost3,
                                                            _directConstructionCostsS2,
                                                            _commonTemporaryConstructionS2,
                                                            dpDisposal3.TargetAmountForMoney)
                dpGenbaCommon7.TargetAmountForRate = dpGenbaCommon7.TargetAmountForMoney
                dpGenbaCommon8.TargetAmountForMoney = CalcGeneralManagementCostAmount(koujiGenkaCost4,
                                                            _directConstructionCostsT2,
                                                            _commonTemporaryConstructionT2,
                                                            dpDisposal4.TargetAmountForMoney)
                dpGenbaCommon8.TargetAmountForRate = dpGenbaCommon8.TargetAmountForMoney

                ' Category "3" is general management. Here the correction for set 2 is applied
                ' right away, but the rescaling of set 4 waits until after the insurance lookups.
                _workExpensesBasic.FirstOrChange = 1
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpGenbaCommon5, "3", dpGenbaCommon5.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpGenbaCommon6, "3", dpGenbaCommon6.TargetAmountForRate, 0)

                ' dpGenbaCommon6.Costs is taken from the set 1 general management cost and goes
                ' into the T1 call to IPankanrihikeisan.
                dpGenbaCommon6.Costs = CalcChangeCorrectionTou(dpGenbaCommon5.Costs)
                _workExpensesBasic.FirstOrChange = 2
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpGenbaCommon7, "3", dpGenbaCommon7.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, dpGenbaCommon8, "3", dpGenbaCommon8.TargetAmountForRate, 0)

                Dim strName1 As String = ""
                Dim strName2 As String = ""
                Dim strName3 As String = ""
                Dim strName4 As String = ""
                Dim Hosyohi1 As Decimal = 0
                Dim Hosyohi2 As Decimal = 0
                Dim Hosyohi3 As Decimal = 0
                Dim Hosyohi4 As Decimal = 0
                Dim hosyorate1 As Decimal = 0
                Dim hosyorate2 As Decimal = 0
                Dim hosyorate3 As Decimal = 0
                Dim hosyorate4 As Decimal = 0
                ' GetHosyohi returns an insurance amount for each set's general management base,
                ' looked up against construction. It also fills a rate and a name through its last
                ' two arguments, which nothing below reads.
                Hosyohi1 = GetHosyohi(construction, dpGenbaCommon5.TargetAmountForMoney, hosyorate1, strName1)
                Hosyohi2 = GetHosyohi(construction, dpGenbaCommon6.TargetAmountForMoney, hosyorate2, strName2)
                Hosyohi3 = GetHosyohi(construction, dpGenbaCommon7.TargetAmountForMoney, hosyorate3, strName3)
                Hosyohi4 = GetHosyohi(construction, dpGenbaCommon8.TargetAmountForMoney, hosyorate4, strName4)

                ' keihi and the back target amounts start at zero and are read only after the
                ' IPankanrihikeisan calls, so those calls are the only place that can set them
                ' before they are printed.
                Dim keihi1 As Decimal = 0
                Dim keihi2 As Decimal = 0
                Dim keihi3 As Decimal = 0
                Dim keihi4 As Decimal = 0
                Dim backTargetAmountForMoneyS1 As Decimal = 0
                Dim backTargetAmountForMoneyT1 As Decimal = 0
                Dim backTargetAmountForMoneyS2 As Decimal = 0
                ' The dpGenbaCommon8 adjustment that follows runs before the IPankanrihikeisan
                ' calls, which read dpGenbaCommon8.Costs. It uses the same ratio scaling as the
                ' earlier blocks, here against dpGenbaCommon6, and throws if dpGenbaCommon6 has a
                ' zero base or a zero RateAssignment.
                Dim backTargetAmountForMoneyT2 As Decimal = 0
                '端数調整2
                dpGenbaCommon8.Costs = OriginalFunctions. _
                                                 TC((dpGenbaCommon8.TargetAmountForMoney * dpGenbaCommon6.Costs /
                                                 dpGenbaCommon6.TargetAmountForMoney) * dpGenbaCommon8.RateAssignment /
                                                dpGenbaCommon6.RateAssignment, 1)
                '　・予定価格作成関連:採用額（計上額）×共通仮設費
                '工事 = 01 かつ 該当行の標準見積区分 = 1:工種別検討書、0:機械経費別内訳書、7:工種別検討書(工種損益用)、8:機械経費別内訳書(工種損益用)
                '　・落札結果transfer：採用額（計上額）×共通仮設費
                '工事区分 = 03 かつ 該当行の標準見積区分 = 001:予定　なら 落札結果transferから取得：採用額（計上額）×共通仮設費
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic,
                                               koujiGenkaCost1, dpGenbaCommon5.Costs,
                                               Hosyohi1, keihi1, backTargetAmountForMoneyS1, _yoteiKingaku1, _workExpensesCommon1("1", DisplayItemNo.OtherIkkatuKeijyoPrice))
                ' The T1 set passes _rakusatuKingaku1 where the S1 set passed _yoteiKingaku1,
                ' while the S2 and T2 sets pass 0. Each set also passes its own key's
                ' OtherIkkatuKeijyoPrice value from _workExpensesCommon1.
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic,
                                               koujiGenkaCost2, dpGenbaCommon6.Costs,
                                               Hosyohi2, keihi2, backTargetAmountForMoneyT1, _rakusatuKingaku1, _workExpensesCommon1("7", DisplayItemNo.OtherIkkatuKeijyoPrice))
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic,
                                               koujiGenkaCost3, dpGenbaCommon7.Costs,
                                               Hosyohi3, keihi3, backTargetAmountForMoneyS2, 0, _workExpensesCommon1("4", DisplayItemNo.OtherIkkatuKeijyoPrice))
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic,
                                               koujiGenkaCost4, dpGenbaCommon8.Costs,
                                               Hosyohi4, keihi4, backTargetAmountForMoneyT2, 0, _workExpensesCommon1("8", DisplayItemNo.OtherIkkatuKeijyoPrice))

                ' The general management row shows each result plus its insurance amount. For
                ' example, keihi2 of 150,000 and Hosyohi2 of 5,000 print as 180,000 minus 25,000
                ' fewer, that is, 155,000.
                uchiwakeCnt += 1
                uchiwake.Indent = 2   ' １１
                uchiwake.Nbr = uchiwakeCnt
                uchiwake.KousyuNbr = 9
                uchiwake.Himoku1 = "一般管理費等"
                uchiwake.Himoku2 = ""
                uchiwake.Himoku3 = ""
                uchiwake.Volume1 = 1
                uchiwake.Tani = "式"

                uchiwake.Tanka1 = ""
                uchiwake.Kingaku1 = keihi2 + Hosyohi2
                uchiwake.Volume2 = 1
                uchiwake.Tanka2 = ""
                uchiwake.Kingaku2 = keihi4 + Hosyohi4
                SetUchiwakeDetailData(uchiwake, data)

                ' The line appears when key 7 or 8 in column 24 is non-zero, and it prints
                ' keys 7 and 8.
                If _workExpensesCommon1("7", DisplayItemNo.OtherIkkatuKeijyoPrice) <> 0 OrElse
                   _workExpensesCommon1("8", DisplayItemNo.OtherIkkatuKeijyoPrice) <> 0 Then
                    ' This row shares indent 2 with the general management row, just before the
                    ' construction price total.
                    uchiwakeCnt += 1
                    uchiwake.Indent = 2   ' １１
                    uchiwake.Nbr = uchiwakeCnt
                    uchiwake.KousyuNbr = 9
                    ' A hatyu value whose first character is 0 selects 業務委託料, and any other value
                    ' selects 一括計上価格. This is the same pair of labels that makes the copy loop
                    ' skip a group. Rows(0) and Substring(0, 1) throw if construction has no rows
                    ' or hatyu is empty.
                    If construction.Rows(0).Item("hatyu").ToString.Substring(0, 1) = 0 Then
                        '工事区分が　０ の時「業務委託料」
                        uchiwake.Himoku1 = "業務委託料"
                    Else
                        uchiwake.Himoku1 = "一括計上価格"
                    End If

                    uchiwake.Himoku2 = ""
                    uchiwake.Himoku3 = ""
                    uchiwake.Volume1 = 1
                    uchiwake.Tani = "式"

                    uchiwake.Tanka1 = ""
                    ' The printed amounts come straight from _workExpensesCommon1 for keys 7 and
                    ' 8, without going through any rate calculation.
                    uchiwake.Kingaku1 = _workExpensesCommon1("7", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    uchiwake.Volume2 = 1
                    uchiwake.Tanka2 = ""
                    uchiwake.Kingaku2 = _workExpensesCommon1("8", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    uchiwake.Tekiyo1 = ""
                    uchiwake.Tekiyo2 = ""
                    uchiwake.Tekiyo3 = ""
                    SetUchiwakeDetailData(uchiwake, data)
                End If


                ' The construction price row prints the back target amounts that IPankanrihikeisan
                ' filled for T1 and T2.
                uchiwakeCnt += 1
                uchiwake.Indent = 1   ' １２
                uchiwake.Nbr = uchiwakeCnt
                uchiwake.KousyuNbr = 9
                uchiwake.Himoku1 = "工事価格"
                uchiwake.Himoku2 = ""
                uchiwake.Himoku3 = ""
                uchiwake.Volume1 = 1
                uchiwake.Tani = "式"

                uchiwake.Tanka1 = ""
                uchiwake.Kingaku1 = backTargetAmountForMoneyT1
                uchiwake.Volume2 = 1
                uchiwake.Tanka2 = ""
                uchiwake.Kingaku2 = backTargetAmountForMoneyT2
                SetUchiwakeDetailData(uchiwake, data)
                ''消費税2
                Dim keihiZei1 As Decimal = 0
                Dim keihiZei2 As Decimal = 0
                Dim keihiZei3 As Decimal = 0
                Dim keihiZei4 As Decimal = 0
                ' Consumption tax for each set is its back target amount times ShohiZei divided by
                ' 100, then passed through OriginalFunctions.TC with 1. A price of 1,000,000 with
                ' ShohiZei 10 gives 100,000 before TC. CDec throws if ShohiZei cannot be read as a
                ' number.
                keihiZei1 = OriginalFunctions.TC(backTargetAmountForMoneyS1 * CDec(Trim(Trim(_workExpensesBasic.ShohiZei.ToString))) / 100, 1)
                keihiZei2 = OriginalFunctions.TC(backTargetAmountForMoneyT1 * CDec(Trim(Trim(_workExpensesBasic.ShohiZei.ToString))) / 100, 1)
                keihiZei3 = OriginalFunctions.TC(backTargetAmountForMoneyS2 * CDec(Trim(Trim(_workExpensesBasic.ShohiZei.ToString))) / 100, 1)
                keihiZei4 = OriginalFunctions.TC(backTargetAmountForMoneyT2 * CDec(Trim(Trim(_workExpensesBasic.ShohiZei.ToString))) / 100, 1)

                ' The tax row prints only the T1 and T2 tax amounts; the S1 and S2 amounts are
                ' worked out but not used.
                uchiwakeCnt += 1
                uchiwake.Indent = 1   ''１３
                uchiwake.Nbr = uchiwakeCnt
                uchiwake.KousyuNbr = 9
                uchiwake.Himoku1 = "消費税相当額"
                uchiwake.Himoku2 = ""
                uchiwake.Himoku3 = ""
                uchiwake.Volume1 = 1
                uchiwake.Tani = "式"

                uchiwake.Tanka1 = ""
                uchiwake.Kingaku1 = keihiZei2
                uchiwake.Volume2 = 1
                uchiwake.Tanka2 = ""
                uchiwake.Kingaku2 = keihiZei4

                uchiwake.KeihiKbn = ""
                uchiwake.Tekiyo1 = ""
                uchiwake.Tekiyo2 = ""
                uchiwake.Tekiyo3 = ""
                SetUchiwakeDetailData(uchiwake, data)

                ''パターン同上変え
                uchiwakeCnt += 1
                ' The construction cost total is the construction price plus tax for each printed
                ' set, so it matches the sum of the two rows just above it.
                uchiwake.Indent = 1   ''１４
                uchiwake.Nbr = uchiwakeCnt
                uchiwake.KousyuNbr = 9
                uchiwake.Himoku1 = "工事費計"
                uchiwake.Himoku2 = ""
                uchiwake.Himoku3 = ""
                uchiwake.Volume1 = 1
                uchiwake.Tani = "式"

                uchiwake.Tanka1 = ""
                ' Because the sums reuse the tax amounts after TC, the total matches the printed
                ' tax row exactly, with no second rounding step.
                uchiwake.Kingaku1 = backTargetAmountForMoneyT1 + keihiZei2
                uchiwake.Volume2 = 1
                uchiwake.Tanka2 = ""
                uchiwake.Kingaku2 = backTargetAmountForMoneyT2 + keihiZei4

                uchiwake.KeihiKbn = ""
                uchiwake.Tekiyo1 = ""
                uchiwake.Tekiyo2 = ""
                uchiwake.Tekiyo3 = ""
                SetUchiwakeDetailData(uchiwake, data)

            Catch ex As DbException
                ' The exception is logged and then thrown again, so the caller still receives the
                ' database failure after logging.
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub
#End Region


#End Region


#End Region


    End Class
End Namespace
