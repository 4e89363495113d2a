Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "帳票作成処理"

#Region "内訳データ作成処理"

    ''' <summary>
    ''' 内訳データ作成処理（通常型工業系）
    ''' </summary>
    Private Sub MakeUchiwakeDataNormalIndustrialSpecies(ByRef data As DataTable, areaCnt As Integer)

        ' Builds the 内訳 rows for one area. It copies the area's detail rows, then appends summary
        ' rows from 共通仮設費 through 工事費計 for the original (1) and changed (2) amounts. Figures are
        ' first worked out for every area from 1 to _workAreaCnt, because the general
        ' administrative split and the "00" sums need all areas. Only the rows for areaCnt are
        ' written.
        Dim workAreaCntStr As String
        ' The same conversion builds the keys "00" upward in the dictionaries below, which are
        ' filled for 0 to 10 only. areaCnt and _workAreaCnt must stay within that range, or a
        ' Dictionary lookup throws KeyNotFoundException.
        workAreaCntStr = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        ' Every row is added to data inside this one Try, and a DataTable keeps rows already
        ' added, so a failure part way through leaves this area's copied rows and any summary rows
        ' written so far in data.
        Try
            ' NbrCnt numbers the copied detail rows and most of the summary rows. Each use
            ' increments it first, so rows added later in this method always get larger Nbr values
            ' than the copied rows before them.
            Dim NbrCnt As Integer
            ' Nbr values _directConstructionDataCnt + 2 and + 3 are taken by the two 共通仮設費 rows
            ' written later with fixed numbers. The counter starts at + 3 so that its first
            ' increment gives + 4.
            NbrCnt = _directConstructionDataCnt + 3    'No
            ' This one entity is refilled for each summary row. Every block sets all fields before
            ' SetUchiwakeDetailData. A new row block has to do the same, or it carries the
            ' previous row's values.
            Dim ConstructionDetailData As ConstructionDetailEntity = New ConstructionDetailEntity()
            ' Saved here because the loops below overwrite FirstOrChange with 1 or 2 before each
            ' ratio calculation. The value is written back to every area near the end.
            Dim WorkFirstOrChange As String = _workExpensesBasic(workAreaCntStr).FirstOrChange
            '   データ取得（総括内訳）
            Dim SouKatuTotal1 As New List(Of Long)(New Long(10) {})
            ' SouKatuTotal2 matches SouKatuTotal1 but collects SumKingaku2, the changed amounts.
            ' New Long(10) {} has upper bound 10, so each list starts with 11 zero slots, indexes
            ' 0 to 10, and an areaCnt above 10 would be out of range when used as an index.
            Dim SouKatuTotal2 As New List(Of Long)(New Long(10) {})
            ' onesum starts False, so rows that come before the first KousyuNbr 1 row of the table
            ' are copied.
            Dim onesum As Boolean = False

            ' row walks the rows of this area's work table only. Other areas' tables are not read
            ' in this call, so the SouKatuTotal slots hold this area's amounts alone.
            Dim row As DataRow
            ' outputRow ends up as the same object as row on every pass, so any edit made through
            ' it lands in the work table.
            Dim outputRow As DataRow

            ' The table name takes areaCnt without padding; for example, area 3 reads
            ' "KK_DETAILS_WK3". The dictionaries below use the two-character key instead.
            For Each row In reportData.Tables("KK_DETAILS_WK" & areaCnt).Rows

                outputRow = data.NewRow()

                ' From here outputRow refers to the source row, not to the row from NewRow. The
                ' Nbr, KousyuNbr and Indent values set below are written into the row of
                ' reportData before ImportRow copies it into data.
                outputRow = row

                ' onesum changes only on rows whose KousyuNbr is 1 and otherwise keeps its value.
                ' Every row after a 一括計上価格 or 業務委託料 heading is skipped until the next KousyuNbr 1
                ' row resets it.
                If CDbl(row("KousyuNbr").ToString()) = 1 Then
                    ' Or evaluates both Contains calls. A KousyuNbr 1 row whose Himoku1 contains
                    ' either word starts a skipped block. The heading row itself is also skipped,
                    ' because onesum is already True by the time the copy test below runs.
                    If row("Himoku1").ToString().Contains("一括計上価格") Or row("Himoku1").ToString().Contains("業務委託料") Then

                        ' The first character of OrderOrgan for "00" must be a digit, or CDbl
                        ' throws. When it is 1, amounts are added together per area at index
                        ' areaCnt. Otherwise they are added
                        ' together at index 0, the slot read by the areaCnt = 1 branches further
                        ' down.
                        If CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                            ' CLng converts the cell before adding. A DBNull or non-numeric
                            ' SumKingaku1 throws InvalidCastException here, and the DbException
                            ' handler at the end does not log it.
                            SouKatuTotal1(areaCnt) += CLng(row("SumKingaku1"))
                            SouKatuTotal2(areaCnt) += CLng(row("SumKingaku2"))
                        Else
                            ' Here the Object cell is added to the Long slot without CLng, which
                            ' compiles only with late binding. The conversion happens at run time,
                            ' and a cell that cannot become a number throws at this point.
                            SouKatuTotal1(0) += row("SumKingaku1")
                            SouKatuTotal2(0) += row("SumKingaku2")
                        End If

                        ' onesum is set after the amounts are added, so the rows that follow this
                        ' heading stay out of data until another KousyuNbr 1 row appears.
                        onesum = True
                    Else
                        ' Any other KousyuNbr 1 row ends a skipped block and is copied itself,
                        ' because the copy test below then sees onesum False.
                        onesum = False
                    End If
                End If

                ' Rows inside a 一括計上価格 or 業務委託料 block never reach data. Their amounts appear in
                ' the summary only through the SouKatuTotal slots and the 一括計上価格 or 業務委託料 row
                ' written near the end.
                If Not onesum Then
                    NbrCnt += 1
                    ' NbrCnt advances only for rows that are copied, so skipped rows leave no gap
                    ' in the numbering.
                    outputRow("Nbr") = NbrCnt
                    ' Copied rows move one KousyuNbr level down and two indent levels in, but an
                    ' indent of 6 or more is kept. For example, 0 becomes 2, 5 becomes 7, and 6
                    ' stays 6.
                    outputRow("KousyuNbr") = Int(row("KousyuNbr").ToString()) + 1
                    ' Indent is compared through CDbl and raised through Int. A non-numeric Indent
                    ' throws InvalidCastException, and an empty Indent cell does as well.
                    If CDbl(row("Indent").ToString()) < 6 Then
                        outputRow("Indent") = Int(row("Indent").ToString()) + 2
                    End If

                    ' ImportRow matches columns by name, so data receives only the columns it
                    ' shares with the work table. The Nbr, KousyuNbr and Indent values set just
                    ' above go across with the rest.
                    data.ImportRow(outputRow)
                End If

            Next
            ' データ取得（共通仮設費計）
            Dim costs1Dic As New Dictionary(Of String, Decimal)
            ' costs2Dic is filled with zero entries in the 共通仮設費（率計上） set-up loop further down,
            ' not here. Its "00" entry is never summed and stays 0.
            Dim costs2Dic As New Dictionary(Of String, Decimal)
            ' commonTempGokeiTable1 and 2 are Hashtables, so values come back as Object. The
            ' initial 0 is a boxed Integer, and later entries are whatever
            ' CulcCommonTempExDisposal returns. Additions with them rely on late-bound conversion.
            Dim commonTempGokeiTable1 As New Hashtable
            ' commonTempGokeiTable2 holds the change-side totals. It is filled only for areas that
            ' pass the change-side check in the next loop.
            Dim commonTempGokeiTable2 As New Hashtable
            ' Keys "00" to "10" are pre-filled with 0, so areas skipped by the checks below read
            ' as 0 rather than as a missing key. Every later dictionary is set up the same way.
            For cnt As Integer = 0 To 10
                Dim cntStr As String = CommonDocumentPrint.ChangeStrings(cnt, 2)
                commonTempGokeiTable1.Add(cntStr, 0)
                commonTempGokeiTable2.Add(cntStr, 0)
            Next

            '   処分費
            Dim documentPrintGokeiDic1 As New Dictionary(Of String, DocumentPrintEntity)
            ' documentPrintGokeiDic2 is the change-side counterpart, passed to CalcDisposalCosts
            ' for the change tables.
            Dim documentPrintGokeiDic2 As New Dictionary(Of String, DocumentPrintEntity)
            ' disposalCosts1 holds the original-side disposal amount per area. It feeds the
            ' 共通仮設費（率計上） target, the site-management target and the general administrative target.
            Dim disposalCosts1 As New Dictionary(Of String, Decimal)
            Dim disposalCosts2 As New Dictionary(Of String, Decimal)
            ' Every key from "00" to "10" gets its own new entity, so no two areas share a holding
            ' object.
            For cnt As Integer = 0 To 10
                Dim cntStr As String = CommonDocumentPrint.ChangeStrings(cnt, 2)

                '   内訳項目保持
                Dim documentPrintEntity As DocumentPrintEntity = New DocumentPrintEntity
                ' The entity is added before any field is set. Fields are filled per area in the
                ' loop below, and only for areas that pass its checks.
                documentPrintGokeiDic1.Add(cntStr, documentPrintEntity)
                Dim documentPrintEntity2 As DocumentPrintEntity = New DocumentPrintEntity
                documentPrintGokeiDic2.Add(cntStr, documentPrintEntity2)
                ' Disposal amounts start at 0, so an area with a zero direct total adds nothing to
                ' the later targets.
                disposalCosts1.Add(cntStr, 0)
                disposalCosts2.Add(cntStr, 0)
            Next

            ' Each block below calls ReplaceToWork with the area number right before reading
            ' _directConstructionCosts1/2 and _commonTemporaryConstruction1/2. Keep that call
            ' ahead of the reads. The last call in the preceding loop was for that loop's final
            ' area, not the current one.
            For workCnt As Integer = 1 To _workAreaCnt
                ' workcCountStr is the area key used for every dictionary read in this pass, while
                ' workCnt itself goes to ReplaceToWork.
                Dim workcCountStr As String = CommonDocumentPrint.ChangeStrings(workCnt, 2)

                '1  初期表示対象項目のみ設定
                If _workAllChoku1(workcCountStr) <> 0 Then

                    ' The two tables passed here are the ones CulcCommonTempExDisposal and
                    ' CalcDisposalCosts read on the next lines. That is why this call comes first
                    ' within the block.
                    ReplaceToWork(workCnt, _directConstructionCosts1, _commonTemporaryConstruction1, _workAllChoku1, _dispExpensesDirect1, _dispExpensesCommon1)

                    ' WorkKubun comes from _initData for every area here, while the 現場環境改善費 step
                    ' takes WorkKubun from each area's own _workExpensesBasic entry.
                    commonTempGokeiTable1(workcCountStr) = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCosts1, _commonTemporaryConstruction1)

                    '  保持データ設定
                    documentPrintGokeiDic1(workcCountStr).OrderOrgan = _initData.OrderOrgan

                    ' 処分費計上額
                    disposalCosts1(workcCountStr) = CommonDocumentPrint.CalcDisposalCosts(documentPrintGokeiDic1(workcCountStr), _directConstructionCosts1, _commonTemporaryConstruction1, commonTempGokeiTable1(workcCountStr))
                End If


                ' When the combo is not set to change, every change-side value stays 0, and the
                ' Kingaku2 columns show those zeros.
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then

                    '  項目区分コンボボックスが「変更後」の場合
                    ReplaceToWork(workCnt, _directConstructionCosts2, _commonTemporaryConstruction2, _workAllChoku2, _dispExpensesDirect2, _dispExpensesCommon2)

                    ' Unlike the original side, this block has no check of the area's change-side
                    ' direct total. When the combo is set to change, every area from 1 to
                    ' _workAreaCnt gets a change-side total and disposal amount.
                    commonTempGokeiTable2(workcCountStr) = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCosts2, _commonTemporaryConstruction2)

                    '  保持データ設定
                    documentPrintGokeiDic2(workcCountStr).OrderOrgan = _initData.OrderOrgan

                    ' 処分費計上額
                    disposalCosts2(workcCountStr) = CommonDocumentPrint.CalcDisposalCosts(documentPrintGokeiDic2(workcCountStr), _directConstructionCosts2, _commonTemporaryConstruction2, commonTempGokeiTable2(workcCountStr))

                End If

            Next

            '   共通仮設費（率計上）
            Dim documentPrintGokeiDic3 As New Dictionary(Of String, DocumentPrintEntity)
            ' documentPrintGokeiDic3 and 4 carry the target amounts into the code "1" ratio calls.
            ' Their Costs are read back both for the rate rows and for the second 共通仮設費 row's
            ' difference.
            Dim documentPrintGokeiDic4 As New Dictionary(Of String, DocumentPrintEntity)
            ' commonTempRateCosts1 holds the original-side 共通仮設費（率計上） amount per area. It is both
            ' printed and added into the 共通仮設費 total.
            Dim commonTempRateCosts1 As New Dictionary(Of String, Decimal)
            Dim commonTempRateCosts2 As New Dictionary(Of String, Decimal)
            ' This set-up loop also fills costs1Dic and costs2Dic, which are declared with the
            ' Hashtables above.
            For calCnt As Integer = 0 To 10
                Dim calCntStr As String = CommonDocumentPrint.ChangeStrings(calCnt, 2)

                '   内訳項目保持
                Dim documentPrintEntity As DocumentPrintEntity = New DocumentPrintEntity
                Dim documentPrintEntity2 As DocumentPrintEntity = New DocumentPrintEntity
                documentPrintGokeiDic3.Add(calCntStr, documentPrintEntity)
                documentPrintGokeiDic4.Add(calCntStr, documentPrintEntity2)
                commonTempRateCosts1.Add(calCntStr, 0)
                commonTempRateCosts2.Add(calCntStr, 0)
                ' Pre-filling costs1Dic means an area skipped below passes a target of 0 to
                ' nothing, because the ratio loop applies the same skip test.
                costs1Dic.Add(calCntStr, 0)
                costs2Dic.Add(calCntStr, 0)
            Next

            ' The targets are built in one loop and the ratios in the next. Every area's target
            ' therefore exists before any CalcExpenseRatio call.
            For calCnt As Integer = 1 To _workAreaCnt
                Dim calCntStr As String = CommonDocumentPrint.ChangeStrings(calCnt, 2)
                '1  初期表示対象項目のみ設定
                If _workAllChoku1(calCntStr) <> 0 Then
                    ' The rate target for 共通仮設費 is the common temporary total without disposal
                    ' plus the disposal amount, e.g. 1,200,000 + 300,000 = 1,500,000. The
                    ' Hashtable value is an Object and is added here as a number.
                    costs1Dic(calCntStr) = commonTempGokeiTable1(calCntStr) + disposalCosts1(calCntStr)
                    ' The same amount becomes both the money target and the rate target on the
                    ' entity that CalcExpenseRatio receives with code "1".
                    documentPrintGokeiDic3(calCntStr).TargetAmountForMoney = costs1Dic(calCntStr)
                    documentPrintGokeiDic3(calCntStr).TargetAmountForRate = costs1Dic(calCntStr)
                End If
                '  項目区分が「変更後」で変更後金額が存在する場合
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then

                    If _workAllChoku2(calCntStr) <> 0 Then
                        ' The change side needs both the combo set to change and a nonzero change
                        ' direct total. An area that fails either keeps 0 in costs2Dic.
                        costs2Dic(calCntStr) = commonTempGokeiTable2(calCntStr) + disposalCosts2(calCntStr)
                        documentPrintGokeiDic4(calCntStr).TargetAmountForMoney = costs2Dic(calCntStr)
                        documentPrintGokeiDic4(calCntStr).TargetAmountForRate = costs2Dic(calCntStr)
                    End If
                End If
            Next

            '2  初期表示対象項目のみ設定
            Dim calCnt2 As Integer
            ' calCnt2 and calCntStr2 are declared outside the loop, so the 現場環境改善費 ratio loop
            ' further down reuses them.
            Dim calCntStr2 As String
            ' Areas run from 1 to _workAreaCnt. When _workAreaCnt is 0 the loop body never runs
            ' and every rate cost stays 0.
            For calCnt2 = 1 To _workAreaCnt
                calCntStr2 = CommonDocumentPrint.ChangeStrings(calCnt2, 2)
                If _workAllChoku1(calCntStr2) <> 0 Then

                    ' FirstOrChange on the area entry is set to 1 before each original-side
                    ' CalcExpenseRatio call and to 2 before each change-side call. The later ratio
                    ' loops repeat this pattern.
                    _workExpensesBasic(calCntStr2).FirstOrChange = 1

                    ' The third argument differs by section in this method: "1" here for
                    ' 共通仮設費（率計上）, "4" for 現場環境改善費 and "2" for 現場管理費. The next step reads Costs
                    ' back from documentPrintGokeiDic3, the entity passed second.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(calCntStr2), documentPrintGokeiDic3(calCntStr2), "1",
                                                    costs1Dic(calCntStr2), 0)

                    ' データ格納
                    commonTempRateCosts1(calCntStr2) = documentPrintGokeiDic3(calCntStr2).Costs

                End If
                '  項目区分が「変更後」で変更後金額が存在する場合
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then

                    If _workAllChoku2(calCntStr2) <> 0 Then

                        ' This overwrites the 1 set just above for the same area, so the
                        ' change-side call sees 2.
                        _workExpensesBasic(calCntStr2).FirstOrChange = 2

                        ' The change-side call passes documentPrintGokeiDic4 and costs2Dic, the
                        ' entity and target built for the change side in the target loop.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(calCntStr2), documentPrintGokeiDic4(calCntStr2), "1",
                                                   costs2Dic(calCntStr2), 0)

                        ' データ格納
                        commonTempRateCosts2(calCntStr2) = documentPrintGokeiDic4(calCntStr2).Costs

                    End If
                End If
            Next

            '   現場環境改善費（率計上）
            Dim documentPrintEntity5 As New Dictionary(Of String, DocumentPrintEntity)
            ' documentPrintEntity5 and 6 are dictionaries despite their names. They hold the
            ' 現場環境改善費 entities for the original and change sides.
            Dim documentPrintEntity6 As New Dictionary(Of String, DocumentPrintEntity)
            ' imageUpTargetAmount1 holds the amount returned by CalcImageUpCostsTargetAmount for
            ' each area. It is used as the ratio target in the loop after next.
            Dim imageUpTargetAmount1 As New Dictionary(Of String, Decimal)
            Dim imageUpTargetAmount2 As New Dictionary(Of String, Decimal)
            ' imageUpCosts1 and 2 receive the Costs from the code "4" calls. They are added into
            ' the 共通仮設費 total and printed as the 現場環境改善費 amounts.
            Dim imageUpCosts1 As New Dictionary(Of String, Decimal)
            Dim imageUpCosts2 As New Dictionary(Of String, Decimal)
            Dim imageUpRate1 As New Dictionary(Of String, Decimal)
            Dim imageUpRate2 As New Dictionary(Of String, Decimal)
            ' All 11 keys get fresh entities and zero amounts, so areas that skip the 現場環境改善費
            ' checks still read as 0.
            For calcnt4 As Integer = 0 To 10
                Dim calcntStr4 As String = CommonDocumentPrint.ChangeStrings(calcnt4, 2)
                '内訳項目保持
                Dim documentPrintEntity7 As DocumentPrintEntity = New DocumentPrintEntity
                Dim documentPrintEntity8 As DocumentPrintEntity = New DocumentPrintEntity
                documentPrintEntity5.Add(calcntStr4, documentPrintEntity7)
                documentPrintEntity6.Add(calcntStr4, documentPrintEntity8)
                imageUpTargetAmount1.Add(calcntStr4, 0)
                imageUpTargetAmount2.Add(calcntStr4, 0)
                imageUpCosts1.Add(calcntStr4, 0)
                imageUpCosts2.Add(calcntStr4, 0)
                imageUpRate1.Add(calcntStr4, 0)
                imageUpRate2.Add(calcntStr4, 0)

            Next
            ' Targets are built for every area first, and ratios are computed in the loop after
            ' this one, the same two-step order as for 共通仮設費（率計上）.
            For calcnt4 As Integer = 1 To _workAreaCnt
                Dim calcntStr4 As String = CommonDocumentPrint.ChangeStrings(calcnt4, 2)
                '  初期表示対象項目のみ設定
                If (_workAllChoku1(calcntStr4) <> 0 And _workExpensesBasic(calcntStr4).ImageUp <> "0") Then
                    ' ReplaceToWork runs here only for areas with a nonzero original direct total
                    ' and an ImageUp other than "0". Other areas keep their zero target.
                    ReplaceToWork(calcnt4, _directConstructionCosts1, _commonTemporaryConstruction1, _workAllChoku1, _dispExpensesDirect1, _dispExpensesCommon1)

                    '  保持用データセット
                    documentPrintEntity5(calcntStr4).WorkKubun = _workExpensesBasic(calcntStr4).WorkKubun.ToString
                    ' WorkKubun, TypeNbr, OrderOrgan and ImageUpForWaterAndSewage are copied from
                    ' the area entry onto the holding entity before CalcImageUpCostsTargetAmount
                    ' reads that entity.
                    documentPrintEntity5(calcntStr4).TypeNbr = _workExpensesBasic(calcntStr4).TypeNbr.ToString
                    documentPrintEntity5(calcntStr4).OrderOrgan = _workExpensesBasic(calcntStr4).OrderOrgan.ToString
                    documentPrintEntity5(calcntStr4).ImageUpForWaterAndSewage = _workExpensesBasic(calcntStr4).ImageUpForWaterAndSewage
                    ' The target is computed from the entity and the tables just loaded by
                    ' ReplaceToWork for this area.
                    imageUpTargetAmount1(calcntStr4) = CommonDocumentPrint.CalcImageUpCostsTargetAmount(documentPrintEntity5(calcntStr4), _directConstructionCosts1, _commonTemporaryConstruction1)

                    '  保持データ設定
                    documentPrintEntity5(calcntStr4).TargetAmountForMoney = imageUpTargetAmount1(calcntStr4)
                    ' Both target fields get the same amount, as in the 共通仮設費（率計上） step.
                    documentPrintEntity5(calcntStr4).TargetAmountForRate = imageUpTargetAmount1(calcntStr4)
                End If

                '2  項目区分が「変更後」で変更後金額が存在する場合
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    ' The change side tests the direct total and ImageUp in two nested Ifs, with
                    ' ImageUp compared by <> "0" as on the original side.
                    If _workAllChoku2(calcntStr4) <> 0 Then
                        If (_workExpensesBasic(calcntStr4).ImageUp <> "0") Then
                            ' This loads the change tables for this area just before
                            ' CalcImageUpCostsTargetAmount reads them.
                            ReplaceToWork(calcnt4, _directConstructionCosts2, _commonTemporaryConstruction2, _workAllChoku2, _dispExpensesDirect2, _dispExpensesCommon2)
                            '  保持用データセット
                            documentPrintEntity6(calcntStr4).WorkKubun = _workExpensesBasic(calcntStr4).WorkKubun.ToString
                            documentPrintEntity6(calcntStr4).TypeNbr = _workExpensesBasic(calcntStr4).TypeNbr.ToString
                            documentPrintEntity6(calcntStr4).OrderOrgan = _workExpensesBasic(calcntStr4).OrderOrgan.ToString
                            documentPrintEntity6(calcntStr4).ImageUpForWaterAndSewage = _workExpensesBasic(calcntStr4).ImageUpForWaterAndSewage
                            ' The change-side target comes from documentPrintEntity6 and the
                            ' change tables.
                            imageUpTargetAmount2(calcntStr4) = CommonDocumentPrint.CalcImageUpCostsTargetAmount(documentPrintEntity6(calcntStr4), _directConstructionCosts2, _commonTemporaryConstruction2)

                            '  保持データ設定
                            documentPrintEntity6(calcntStr4).TargetAmountForMoney = imageUpTargetAmount2(calcntStr4)
                            documentPrintEntity6(calcntStr4).TargetAmountForRate = imageUpTargetAmount2(calcntStr4)
                        End If
                    End If
                End If
            Next

            '2  初期表示対象項目のみ設定
            For calCnt2 = 1 To _workAreaCnt
                ' calCntStr2 is recomputed from calCnt2 on each pass, reusing the variable from
                ' the 共通仮設費（率計上） ratio loop.
                calCntStr2 = CommonDocumentPrint.ChangeStrings(calCnt2, 2)
                ' Here ImageUp is compared as text with > "0", while the target loop above used <>
                ' "0". Only values that sort above "0" get Costs and RateAssignment. The 現場環境改善費
                ' row appears only when those Costs are nonzero.
                If (_workAllChoku1(calCntStr2) <> 0 And _workExpensesBasic(calCntStr2).ImageUp > "0") Then

                    ' The area's FirstOrChange is 1 for the code "4" call on the original side.
                    _workExpensesBasic(calCntStr2).FirstOrChange = 1

                    ' Any area that passes the > "0" test also passes the <> "0" test of the
                    ' target loop, so its target amount was already set there.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(calCntStr2), documentPrintEntity5(calCntStr2), "4",
                                                    imageUpTargetAmount1(calCntStr2), 0)

                    ' データ格納
                    imageUpCosts1(calCntStr2) = documentPrintEntity5(calCntStr2).Costs
                    ' 補填分補正
                    imageUpRate1(calCntStr2) = documentPrintEntity5(calCntStr2).RateAssignment
                End If
                '  項目区分が「変更後」で変更後金額が存在する場合
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then

                    ' AndAlso here stops after a zero change direct total, while the original side
                    ' above uses And, which always evaluates the ImageUp comparison.
                    If _workAllChoku2(calCntStr2) <> 0 AndAlso _workExpensesBasic(calCntStr2).ImageUp > "0" Then

                        ' The change-side call sees FirstOrChange 2 on the area entry.
                        _workExpensesBasic(calCntStr2).FirstOrChange = 2

                        ' The change-side target and entity come from the target loop above.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(calCntStr2), documentPrintEntity6(calCntStr2), "4",
                                                   imageUpTargetAmount2(calCntStr2), 0)

                        ' データ格納
                        imageUpCosts2(calCntStr2) = documentPrintEntity6(calCntStr2).Costs
                        ' 補填分補正
                        imageUpRate2(calCntStr2) = documentPrintEntity6(calCntStr2).RateAssignment
                    End If
                End If
            Next

            '   共通仮設費計
            Dim commonTemporaryTotal1 As New Dictionary(Of String, Decimal)
            ' commonTemporaryTotal1 and 2 hold the full 共通仮設費 per area. They feed 純工事費 and the
            ' first two 共通仮設費 rows.
            Dim commonTemporaryTotal2 As New Dictionary(Of String, Decimal)
            Dim calcnt5 As Integer, calcnt5Str As String

            ' The zero pre-fill covers key "00" and unused keys, so later reads of those keys give
            ' 0.
            For calcnt5 = 0 To 10
                calcnt5Str = CommonDocumentPrint.ChangeStrings(calcnt5, 2)

                commonTemporaryTotal1.Add(calcnt5Str, 0)
                commonTemporaryTotal2.Add(calcnt5Str, 0)
            Next

            ' This loop has no direct-total or combo check, so both sides are summed for every
            ' area. The rate-based and 現場環境改善費 costs are 0 for areas skipped above. The
            ' ("E","11") and ("F","11") entries still come from ReplaceToWork for this area, e.g.
            ' 100,000 + 200,000 + 300,000 + 50,000 = 650,000.
            For calcnt As Integer = 1 To _workAreaCnt
                ' calcntStr indexes the rate and 現場環境改善費 dictionaries, which hold 0 for areas
                ' their checks skipped.
                Dim calcntStr As String = CommonDocumentPrint.ChangeStrings(calcnt, 2)
                ' ReplaceToWork runs for every area here, unlike the filtered loops above. The
                ' ("E","11") and ("F","11") reads therefore belong to calcnt.
                ReplaceToWork(calcnt, _directConstructionCosts1, _commonTemporaryConstruction1, _workAllChoku1, _dispExpensesDirect1, _dispExpensesCommon1)

                ' 共通仮設費計 ( 1 )
                commonTemporaryTotal1(calcntStr) = Decimal.Add(Decimal.Add(
                                        Decimal.Add(_commonTemporaryConstruction1("E", "11"),
                                                     _commonTemporaryConstruction1("F", "11")),
                                                      commonTempRateCosts1(calcntStr)),
                                              imageUpCosts1(calcntStr))
                ' This writes the original-side 共通仮設費 breakdown to standard output. The rows take
                ' their values from commonTemporaryTotal1, not from this line.
                System.Console.WriteLine("(国) G9=E11+F11+G5+G8  " & _
                                         commonTemporaryTotal1(calcntStr) & " = " & _commonTemporaryConstruction1("E", "11") & " + " & _commonTemporaryConstruction1("F", "11") & " + " & _
                                          commonTempRateCosts1(calcntStr) & " + " & imageUpCosts1(calcntStr))
                ' This call has no combo check, unlike the change-side calls in the earlier loops,
                ' so commonTemporaryTotal2 is rebuilt from the change tables for every area.
                ReplaceToWork(calcnt, _directConstructionCosts2, _commonTemporaryConstruction2, _workAllChoku2, _dispExpensesDirect2, _dispExpensesCommon2)

                ' 共通仮設費計 ( 2 )
                commonTemporaryTotal2(calcntStr) = Decimal.Add(Decimal.Add(
                                        Decimal.Add(_commonTemporaryConstruction2("E", "11"),
                                                    _commonTemporaryConstruction2("F", "11")),
                                                      commonTempRateCosts2(calcntStr)),
                                             imageUpCosts2(calcntStr))
                ' This is output to standard output only. The change-side row values come from
                ' commonTemporaryTotal2.
                System.Console.WriteLine("共通仮設費計 ( " & calcntStr & " ) " & commonTemporaryTotal2(calcntStr) & " = " & _commonTemporaryConstruction1("E", "11") & " + " & _commonTemporaryConstruction1("F", "11") & " + " & _
                                         commonTempRateCosts2(calcntStr) & " + " & imageUpCosts2(calcntStr))

            Next
            '  現場管理費

            '   保持用変数
            Dim netConstructionCosts1List As New Dictionary(Of String, Decimal)
            ' netConstructionCosts1List and 2 hold the 純工事費 per area. They are passed to
            ' Genbakanritaisyogaku and added to the site-management Costs for 工事原価.
            Dim netConstructionCosts2List As New Dictionary(Of String, Decimal)
            For cnt As Integer = 0 To 10
                Dim cntStr As String = CommonDocumentPrint.ChangeStrings(cnt, 2)
                netConstructionCosts1List.Add(cntStr, 0)
                netConstructionCosts2List.Add(cntStr, 0)
            Next

            '   格納
            For calcnt6 As Integer = 1 To _workAreaCnt
                Dim calcnt6Str As String = CommonDocumentPrint.ChangeStrings(calcnt6, 2)

                ' The 純工事費 for each area is the direct total plus the total 共通仮設費, e.g. 5,000,000
                ' + 650,000 = 5,650,000. It is printed as the 純工事費 row and is the base of 工事原価.
                netConstructionCosts1List(calcnt6Str) = _workAllChoku1(calcnt6Str) + commonTemporaryTotal1(calcnt6Str)

                ' The change-side 純工事費 is _workAllChoku2 plus commonTemporaryTotal2 for every
                ' area, with no combo check.
                netConstructionCosts2List(calcnt6Str) = _workAllChoku2(calcnt6Str) + commonTemporaryTotal2(calcnt6Str)

            Next
            ' fieldOverheadExpenses1 and 2 hold the 現場管理費 entity per area and side. Their Costs
            ' are read after the code "2" ratio call.
            Dim fieldOverheadExpenses1 As New Dictionary(Of String, DocumentPrintEntity)
            Dim fieldOverheadExpenses2 As New Dictionary(Of String, DocumentPrintEntity)
            ' fieldOverheadTargetAmount1 receives the Genbakanritaisyogaku result and is also
            ' passed as the target argument of CalcExpenseRatio.
            Dim fieldOverheadTargetAmount1 As New Dictionary(Of String, Decimal)
            Dim fieldOverheadTargetAmount2 As New Dictionary(Of String, Decimal)
            ' fieldOverheadCosts1 and 2 hold the site-management amounts that go into 工事原価 and the
            ' 現場管理費 row.
            Dim fieldOverheadCosts1 As New Dictionary(Of String, Decimal)
            Dim fieldOverheadCosts2 As New Dictionary(Of String, Decimal)
            ' fieldOverheadRate1 and 2 receive RateAssignment from the code "2" call.
            Dim fieldOverheadRate1 As New Dictionary(Of String, Decimal)
            Dim fieldOverheadRate2 As New Dictionary(Of String, Decimal)
            For cnt As Integer = 0 To 10
                Dim cntStr As String = CommonDocumentPrint.ChangeStrings(cnt, 2)
                Dim documentPrintEntity As DocumentPrintEntity = New DocumentPrintEntity
                Dim documentPrintEntity2 As DocumentPrintEntity = New DocumentPrintEntity
                fieldOverheadExpenses1.Add(cntStr, documentPrintEntity)
                fieldOverheadExpenses2.Add(cntStr, documentPrintEntity2)
                fieldOverheadTargetAmount1.Add(cntStr, 0)
                fieldOverheadTargetAmount2.Add(cntStr, 0)
                fieldOverheadCosts1.Add(cntStr, 0)
                fieldOverheadCosts2.Add(cntStr, 0)
                fieldOverheadRate1.Add(cntStr, 0)
                fieldOverheadRate2.Add(cntStr, 0)
            Next
            '  初期表示対象項目のみ設定
            For calcnt10 As Integer = 1 To _workAreaCnt

                ' calcnt10Str keys the disposal and 純工事費 dictionaries that Genbakanritaisyogaku
                ' receives.
                Dim calcnt10Str As String = CommonDocumentPrint.ChangeStrings(calcnt10, 2)

                ' Areas with a zero original direct total keep a site-management target of 0.
                If _workAllChoku1(calcnt10Str) <> 0 Then

                    ' ReplaceToWork reloads this area's tables, because the previous loop ended on
                    ' the last area and the change-side tables.
                    ReplaceToWork(calcnt10, _directConstructionCosts1, _commonTemporaryConstruction1, _workAllChoku1, _dispExpensesDirect1, _dispExpensesCommon1)

                    ' This gives the target amount for the "2" ratio call below. It uses this
                    ' area's disposal amount and the 純工事費 just computed.
                    fieldOverheadTargetAmount1(calcnt10Str) = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun, disposalCosts1(calcnt10Str), netConstructionCosts1List(calcnt10Str), _directConstructionCosts1, _commonTemporaryConstruction1, Nothing)

                    '  保持データ設定
                    fieldOverheadExpenses1(calcnt10Str).TargetAmountForMoney = fieldOverheadTargetAmount1(calcnt10Str)
                    ' The money target and the rate target hold the same amount.
                    fieldOverheadExpenses1(calcnt10Str).TargetAmountForRate = fieldOverheadTargetAmount1(calcnt10Str)
                End If
                '  項目区分が「変更後」の場合
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    ' The change side needs the combo set to change and a nonzero change direct
                    ' total, as in the other ratio steps.
                    If _workAllChoku2(calcnt10Str) <> 0 Then

                        ' The change tables are loaded for this area before Genbakanritaisyogaku
                        ' reads them.
                        ReplaceToWork(calcnt10, _directConstructionCosts2, _commonTemporaryConstruction2, _workAllChoku2, _dispExpensesDirect2, _dispExpensesCommon2)

                        ' The last argument is Nothing here, as on the original side.
                        fieldOverheadTargetAmount2(calcnt10Str) = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun, disposalCosts2(calcnt10Str), netConstructionCosts2List(calcnt10Str), _directConstructionCosts2, _commonTemporaryConstruction2, Nothing)

                        '  保持データ設定
                        fieldOverheadExpenses2(calcnt10Str).TargetAmountForMoney = fieldOverheadTargetAmount2(calcnt10Str)
                        ' The change-side entity gets the change-side target in both fields.
                        fieldOverheadExpenses2(calcnt10Str).TargetAmountForRate = fieldOverheadTargetAmount2(calcnt10Str)
                    End If
                End If
            Next

            ' The ratios run after every area's target has been set in the loop above.
            For calcnt8 As Integer = 1 To _workAreaCnt
                Dim calcntStr8 As String = CommonDocumentPrint.ChangeStrings(calcnt8, 2)
                ' The original side is skipped for a zero direct total, so fieldOverheadCosts1
                ' stays 0 for that area and 工事原価 equals its 純工事費.
                If _workAllChoku1(calcntStr8) <> 0 Then

                    ' FirstOrChange 1 precedes the code "2" call on the original side.
                    _workExpensesBasic(calcntStr8).FirstOrChange = 1

                    ' Code "2" with the target from the loop above. The Costs read next become the
                    ' 現場管理費 row and are added into 工事原価.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(calcntStr8), fieldOverheadExpenses1(calcntStr8), "2", fieldOverheadTargetAmount1(calcntStr8), 0)
                    '   補填分補正
                    fieldOverheadRate1(calcntStr8) = fieldOverheadExpenses1(calcntStr8).RateAssignment
                    ' データ格納
                    fieldOverheadCosts1(calcntStr8) = fieldOverheadExpenses1(calcntStr8).Costs
                End If
                ' Change-side site management runs only when the combo is set to change.
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    '項目区分が「変更後」の場合
                    If _workAllChoku2(calcntStr8) <> 0 Then

                        ' The change-side call sees FirstOrChange 2 on this area's entry.
                        _workExpensesBasic(calcntStr8).FirstOrChange = 2

                        ' The change-side entity and target come from the previous loop.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(calcntStr8), fieldOverheadExpenses2(calcntStr8), "2", fieldOverheadTargetAmount2(calcntStr8), 0)
                        '   補填分補正
                        fieldOverheadRate2(calcntStr8) = fieldOverheadExpenses2(calcntStr8).RateAssignment
                        ' データ格納
                        fieldOverheadCosts2(calcntStr8) = fieldOverheadExpenses2(calcntStr8).Costs
                    End If
                End If
            Next
            '   j)工事原価
            '   保持用変数
            Dim costs1List As New Dictionary(Of String, Decimal)
            ' costs1List and costs2List hold 工事原価 per area, with the all-area sum in "00". The
            ' general administrative step reads both.
            Dim costs2List As New Dictionary(Of String, Decimal)

            ' Keys "00" to "10" start at 0, which the "00" running sum relies on.
            For cnt As Integer = 0 To 10
                Dim cntStr As String = CommonDocumentPrint.ChangeStrings(cnt, 2)
                costs1List.Add(cntStr, 0)
                costs2List.Add(cntStr, 0)
            Next
            '   データセット
            For calcnt13 As Integer = 1 To _workAreaCnt
                ' calcnt13Str keys the 純工事費 and site-management dictionaries added here.
                Dim calcnt13Str As String = CommonDocumentPrint.ChangeStrings(calcnt13, 2)

                ' 工事原価 = 純工事費 + site management Costs, e.g. 5,650,000 + 850,000 = 6,500,000. Key
                ' "00" starts at 0 and the loop starts at 1, so "00" collects the sum over all
                ' areas without adding itself.
                costs1List(calcnt13Str) = netConstructionCosts1List(calcnt13Str) + fieldOverheadCosts1(calcnt13Str)

                costs1List("00") += costs1List(calcnt13Str)

                ' The change side is summed for every area whatever the combo setting, using the
                ' change-side 純工事費 and site management.
                costs2List(calcnt13Str) = netConstructionCosts2List(calcnt13Str) + fieldOverheadCosts2(calcnt13Str)

                costs2List("00") += costs2List(calcnt13Str)

                ' Output to standard output only; the 工事原価 row reads costs1List and costs2List.
                System.Console.WriteLine("工事原価1 ( " & calcnt13Str & " ) " & costs1List(calcnt13Str) & " = " & netConstructionCosts1List(calcnt13Str) & " + " & fieldOverheadExpenses1(calcnt13Str).Costs)
                System.Console.WriteLine("工事原価2 ( " & calcnt13Str & " ) " & costs2List(calcnt13Str) & " = " & netConstructionCosts2List(calcnt13Str) & " + " & fieldOverheadExpenses2(calcnt13Str).Costs)
            Next
            '    一般管理費等計算

            Dim generalManagementExpenses1 As New Dictionary(Of String, DocumentPrintEntity)
            ' generalManagementExpenses1 and 2 hold the general administrative entities per key.
            ' Key "00" is used by the combined calculation and the per-area keys by the per-area
            ' one.
            Dim generalManagementExpenses2 As New Dictionary(Of String, DocumentPrintEntity)
            ' generalManagementTargetAmount1 holds each area's target, with their sum in "00".
            ' That sum is the divisor of the proportional split.
            Dim generalManagementTargetAmount1 As New Dictionary(Of String, Decimal)
            Dim generalManagementTargetAmount2 As New Dictionary(Of String, Decimal)
            ' generalManagementCost1 holds the combined Costs in "00" and this area's share under
            ' workAreaCntStr. It is filled only on the split path.
            Dim generalManagementCost1 As New Dictionary(Of String, Decimal)
            Dim generalManagementCost2 As New Dictionary(Of String, Decimal)

            ' The pre-fill leaves every target at 0, so a "00" target stays 0 when no area passes
            ' the checks below.
            For cnt As Integer = 0 To 10
                Dim cntStr As String = CommonDocumentPrint.ChangeStrings(cnt, 2)
                Dim documentPrintEntity As DocumentPrintEntity = New DocumentPrintEntity
                Dim documentPrintEntity2 As DocumentPrintEntity = New DocumentPrintEntity

                generalManagementExpenses1.Add(cntStr, documentPrintEntity)
                generalManagementExpenses2.Add(cntStr, documentPrintEntity2)

                generalManagementTargetAmount1.Add(cntStr, 0)
                generalManagementTargetAmount2.Add(cntStr, 0)
                generalManagementCost1.Add(cntStr, 0)
                generalManagementCost2.Add(cntStr, 0)

            Next

            ' Per-area general administrative targets are built only when OrderOrgan starts with
            ' 1. Otherwise the general management entities and targets keep their zeroed entries.
            If (CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1) Then
                ' The loop covers every area, not only areaCnt, because the split needs the "00"
                ' sum of all area targets.
                For calcnt6 As Integer = 1 To _workAreaCnt
                    Dim calcnt6Str As String = CommonDocumentPrint.ChangeStrings(calcnt6, 2)

                    ' An area with a zero original direct total contributes nothing to the "00"
                    ' target.
                    If _workAllChoku1(calcnt6Str) <> 0 Then

                        ' ReplaceToWork loads this area's tables before
                        ' CalcGeneralManagementCostAmount reads them.
                        ReplaceToWork(calcnt6, _directConstructionCosts1, _commonTemporaryConstruction1, _workAllChoku1, _dispExpensesDirect1, _dispExpensesCommon1)

                        ' The target is computed from the area's 工事原価, its tables and its disposal
                        ' amount.
                        generalManagementTargetAmount1(calcnt6Str) = CommonDocumentPrint.CalcGeneralManagementCostAmount(costs1List(calcnt6Str), _directConstructionCosts1, _commonTemporaryConstruction1, disposalCosts1(calcnt6Str))

                        ' The money target and the rate target hold the same amount.
                        generalManagementExpenses1(calcnt6Str).TargetAmountForMoney = generalManagementTargetAmount1(calcnt6Str)
                        generalManagementExpenses1(calcnt6Str).TargetAmountForRate = generalManagementTargetAmount1(calcnt6Str)

                        ' This is the sum of all area targets, used as the divisor of the
                        ' proportional split further down.
                        generalManagementTargetAmount1("00") += generalManagementTargetAmount1(calcnt6Str)

                    End If
                    ' The change side needs the combo set to change.
                    If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                        '項目区分がコンボボックス：変更後の場合、かつ工事区分２が存在する場合
                        If _workAllChoku2(calcnt6Str) <> 0 Then

                            ' The change tables are loaded for this area before the change-side
                            ' target is computed.
                            ReplaceToWork(calcnt6, _directConstructionCosts2, _commonTemporaryConstruction2, _workAllChoku2, _dispExpensesDirect2, _dispExpensesCommon2)

                            ' The change-side target uses costs2List and disposalCosts2 for the
                            ' area.
                            generalManagementTargetAmount2(calcnt6Str) = CommonDocumentPrint.CalcGeneralManagementCostAmount(costs2List(calcnt6Str), _directConstructionCosts2, _commonTemporaryConstruction2, disposalCosts2(calcnt6Str))

                            generalManagementExpenses2(calcnt6Str).TargetAmountForMoney = generalManagementTargetAmount2(calcnt6Str)
                            generalManagementExpenses2(calcnt6Str).TargetAmountForRate = generalManagementTargetAmount2(calcnt6Str)

                            ' This adds to the change-side "00" target, the divisor of the
                            ' change-side split.
                            generalManagementTargetAmount2("00") += generalManagementTargetAmount2(calcnt6Str)

                        End If
                    End If
                Next
            End If


            ' contractIndemnifyName1 is pre-filled with empty text per key. It is passed to
            ' GetTotalIpankanrihi1 and GetTotalIpankanrihi along with the rate and target
            ' dictionaries.
            Dim contractIndemnifyName1 As New Dictionary(Of String, String)
            Dim contractIndemnifyRate1 As New Dictionary(Of String, Decimal)
            ' contractIndemnifyCostTargetAmount1 is added to generalManagementCostCulcAfter1 for
            ' the 一般管理費等 row and is split by target share on the combined path.
            Dim contractIndemnifyCostTargetAmount1 As New Dictionary(Of String, Decimal)
            Dim generalManagementCostCulcAfter1 As New Dictionary(Of String, Decimal)
            ' constructionPrice1 supplies the 工事価格 row and the base of the tax and 工事費計.
            Dim constructionPrice1 As New Dictionary(Of String, Decimal)
            Dim contractIndemnifyName2 As New Dictionary(Of String, String)
            Dim contractIndemnifyRate2 As New Dictionary(Of String, Decimal)
            Dim contractIndemnifyCostTargetAmount2 As New Dictionary(Of String, Decimal)
            Dim generalManagementCostCulcAfter2 As New Dictionary(Of String, Decimal)
            Dim constructionPrice2 As New Dictionary(Of String, Decimal)

            ' Every key starts at 0 or empty text, so a path that skips the calculations prints
            ' zeros.
            For cnt As Integer = 0 To 10
                Dim cntStr As String = CommonDocumentPrint.ChangeStrings(cnt, 2)
                contractIndemnifyName1.Add(cntStr, "")
                contractIndemnifyRate1.Add(cntStr, 0)
                contractIndemnifyCostTargetAmount1.Add(cntStr, 0)
                generalManagementCostCulcAfter1.Add(cntStr, 0)
                constructionPrice1.Add(cntStr, 0)
                contractIndemnifyName2.Add(cntStr, "")
                contractIndemnifyRate2.Add(cntStr, 0)
                contractIndemnifyCostTargetAmount2.Add(cntStr, 0)
                generalManagementCostCulcAfter2.Add(cntStr, 0)
                constructionPrice2.Add(cntStr, 0)
            Next
            ' The first character of OrderOrgan on "00" picks the path. With 1 the calculation
            ' runs for this area; with any other digit it runs only when areaCnt is 1, using the
            ' "00" totals, and other areas keep zero prices.
            If (CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1) Then
                ' The per-area calculation runs when WorkKubun of "00" is 1 and OldIppanCheckBoxEx
                ' is unchecked. Otherwise the "00" amounts are computed once and shared out to
                ' this area by its target amount.
                If (CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 And CDbl(_workExpensesBasic("00").WorkKubun) = 1 AndAlso OldIppanCheckBoxEx.Checked = False) Then

                    ' Only the current area, workAreaCntStr, is computed here, even though
                    ' GetTotalIpankanrihi1 receives the dictionaries for all areas.
                    If _workAllChoku1(workAreaCntStr) <> 0 AndAlso _workAllChoku1("00") <> 0 Then
                        ' Area 0 is passed with the unsuffixed _directConstructionCosts and
                        ' _commonTemporaryConstruction, not the side-1 tables used in the per-area
                        ' loops.
                        ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku1, _dispExpensesDirect1, _dispExpensesCommon1)  '  Cの値を設定

                        ' On this path FirstOrChange is set on the current area's entry, not on
                        ' "00".
                        _workExpensesBasic(workAreaCntStr).FirstOrChange = 1

                        ' GetTotalIpankanrihi1 receives whole dictionaries, and the next call
                        ' reads the results back for workAreaCntStr from those same dictionaries.
                        GetTotalIpankanrihi1(generalManagementExpenses1, contractIndemnifyCostTargetAmount1, contractIndemnifyRate1, contractIndemnifyName1)

                        ' generalManagementCostCulcAfter1 and constructionPrice1 are assigned nowhere
                        ' else in this method. The 一般管理費等, 工事価格, tax and total rows therefore
                        ' show whatever this call, or the matching calls in the branches below, leave
                        ' in them. They stay 0 for an area that skips all of these calls.
                        CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(workAreaCntStr), costs1List(workAreaCntStr), generalManagementExpenses1(workAreaCntStr).Costs, contractIndemnifyCostTargetAmount1(workAreaCntStr), generalManagementCostCulcAfter1(workAreaCntStr), constructionPrice1(workAreaCntStr), 0, SouKatuTotal1(CInt(workAreaCntStr)))

                    End If
                    ' The change side runs only when the combo is set to change.
                    If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                        ' Both the "00" and the area change direct totals must be nonzero.
                        If _workAllChoku2("00") <> 0 AndAlso _workAllChoku2(workAreaCntStr) <> 0 Then
                            ' The change call also uses area 0 and the unsuffixed tables, with the
                            ' change-side dictionaries.
                            ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku2, _dispExpensesDirect2, _dispExpensesCommon2)  '  Cの値を設定

                            ' The current area's entry gets FirstOrChange 2 for the change-side
                            ' calculation.
                            _workExpensesBasic(workAreaCntStr).FirstOrChange = 2

                            ' The change-side dictionaries receive GetTotalIpankanrihi1's results
                            ' for this pass.
                            GetTotalIpankanrihi1(generalManagementExpenses2, contractIndemnifyCostTargetAmount2, contractIndemnifyRate2, contractIndemnifyName2)

                            ' SouKatuTotal2 is indexed by CInt(workAreaCntStr), for example "03"
                            ' gives 3, the slot filled per area in the copy loop.
                            CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(workAreaCntStr), costs2List(workAreaCntStr), generalManagementExpenses2(workAreaCntStr).Costs, contractIndemnifyCostTargetAmount2(workAreaCntStr), generalManagementCostCulcAfter2(workAreaCntStr), constructionPrice2(workAreaCntStr), 0, SouKatuTotal2(CInt(workAreaCntStr)))
                        End If
                    End If

                Else
                    ' Only the "00" original direct total is tested here. An area whose own total
                    ' is 0 still runs the split, but its target is 0, so its share is 0.
                    If _workAllChoku1("00") <> 0 Then

                        ' Area 0 and the unsuffixed tables are used for the combined calculation.
                        ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku1, _dispExpensesDirect1, _dispExpensesCommon1)  '  Cの値を設定

                        ' _workAllChoku is assigned ahead of GetTotalIpankanrihi. The change pass
                        ' assigns _workAllChoku2 after this, so the field holds the change-side
                        ' totals whenever that pass runs.
                        _workAllChoku = _workAllChoku1

                        ' FirstOrChange is set here on "00", while the per-area branch sets it on
                        ' workAreaCntStr. Both are restored at the end.
                        _workExpensesBasic("00").FirstOrChange = 1

                        ' The combined calculation works on the "00" entries and the summed 工事原価
                        ' in costs1List("00").
                        GetTotalIpankanrihi(generalManagementExpenses1("00"), contractIndemnifyCostTargetAmount1("00"), contractIndemnifyRate1("00"), contractIndemnifyName1("00"), costs1List("00"))

                        ' The combined Costs are kept in generalManagementCost1("00") as the
                        ' amount that the split below divides.
                        generalManagementCost1("00") = generalManagementExpenses1("00").Costs

                        ' Splits the combined cost by this area's share of the target amount.
                        ' Example: combined Costs 900,000, with this area's target 2,000,000 out
                        ' of a summed 6,000,000, gives Int(900,000 × 2,000,000 / 6,000,000) =
                        ' 300,000. This is Decimal division, so a zero "00" target raises
                        ' DivideByZeroException, which the DbException handler below does not
                        ' catch.
                        generalManagementCost1(workAreaCntStr) = Int(generalManagementCost1("00") * generalManagementTargetAmount1(workAreaCntStr) / generalManagementTargetAmount1("00"))

                        ' 一般管理費等
                        contractIndemnifyCostTargetAmount1(workAreaCntStr) = Int(contractIndemnifyCostTargetAmount1("00") * generalManagementTargetAmount1(workAreaCntStr) / generalManagementTargetAmount1("00"))

                        ' IPankanrihikeisan gets the area's own 工事原価 and its split shares. The
                        ' area's generalManagementCostCulcAfter1 and constructionPrice1 entries
                        ' are passed here and read for the rows below.
                        CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(workAreaCntStr), costs1List(workAreaCntStr), generalManagementCost1(workAreaCntStr), contractIndemnifyCostTargetAmount1(workAreaCntStr), generalManagementCostCulcAfter1(workAreaCntStr), constructionPrice1(workAreaCntStr), 0, SouKatuTotal1(CInt(workAreaCntStr)))

                    End If
                    ' The change-side split runs only when the combo is set to change.
                    If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                        ' Unlike the original side, the change side also needs a nonzero direct
                        ' total for this area.
                        If _workAllChoku2("00") <> 0 AndAlso _workAllChoku2(workAreaCntStr) <> 0 Then
                            ' Area 0 and the unsuffixed tables are used again, now with the
                            ' change-side dictionaries.
                            ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku2, _dispExpensesDirect2, _dispExpensesCommon2) '  Cの値を設定

                            ' _workAllChoku now refers to the change-side dictionary.
                            _workAllChoku = _workAllChoku2

                            ' "00" gets FirstOrChange 2 for the combined change calculation.
                            _workExpensesBasic("00").FirstOrChange = 2

                            ' The combined change calculation uses the summed change 工事原価 in
                            ' costs2List("00").
                            GetTotalIpankanrihi(generalManagementExpenses2("00"), contractIndemnifyCostTargetAmount2("00"), contractIndemnifyRate2("00"), contractIndemnifyName2("00"), costs2List("00"))
                            ' The combined change Costs are kept in "00" for reference; the split
                            ' below reads the entity's Costs directly.
                            generalManagementCost2("00") = generalManagementExpenses2("00").Costs

                            ' The changed amounts are split the same way, with the "00" target as
                            ' the divisor. The result goes to generalManagementCost2, and
                            ' contractIndemnifyCostTargetAmount2 is split the same way on the next
                            ' step.
                            generalManagementCost2(workAreaCntStr) = Int(generalManagementExpenses2("00").Costs * generalManagementTargetAmount2(workAreaCntStr) / generalManagementTargetAmount2("00"))

                            ' 一般管理費等
                            contractIndemnifyCostTargetAmount2(workAreaCntStr) = Int(contractIndemnifyCostTargetAmount2("00") * generalManagementTargetAmount2(workAreaCntStr) / generalManagementTargetAmount2("00"))

                            ' The area's change-side results are passed here and read for the rows
                            ' below.
                            CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(workAreaCntStr), costs2List(workAreaCntStr), generalManagementCost2(workAreaCntStr), contractIndemnifyCostTargetAmount2(workAreaCntStr), generalManagementCostCulcAfter2(workAreaCntStr), constructionPrice2(workAreaCntStr), 0, SouKatuTotal2(CInt(workAreaCntStr)))
                        End If
                    End If
                End If
            ElseIf areaCnt = 1 Then


                ' This branch tests > 0, while the branches above test <> 0. A negative "00"
                ' direct total therefore skips the calculation here.
                If _workAllChoku1("00") > 0 Then

                    ' On this path the calculation runs once, for area 1, on the "00" totals.
                    ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku1, _dispExpensesDirect1, _dispExpensesCommon1)  '  Cの値を設定

                    ' _workAllChoku refers to the original-side dictionary for this call.
                    _workAllChoku = _workAllChoku1

                    ' "00" gets FirstOrChange 1 for the combined original calculation.
                    _workExpensesBasic("00").FirstOrChange = 1

                    ' The results go to the "00" entries of the dictionaries.
                    GetTotalIpankanrihi(generalManagementExpenses1("00"), contractIndemnifyCostTargetAmount1("00"), contractIndemnifyRate1("00"), contractIndemnifyName1("00"), costs1List("00"))

                    ' Slot 0 is the one that summed every 一括計上価格 or 業務委託料 amount in the
                    ' copy loop.
                    CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"), costs1List("00"), generalManagementExpenses1("00").Costs, contractIndemnifyCostTargetAmount1("00"), generalManagementCostCulcAfter1("00"), constructionPrice1("00"), 0, SouKatuTotal1(0))

                End If
                ' The change side runs only when the combo is set to change.
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    ' The change side also tests > 0 on the "00" change total.
                    If _workAllChoku2("00") > 0 Then
                        ' Area 0 and the unsuffixed tables are used with the change-side
                        ' dictionaries.
                        ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku2, _dispExpensesDirect2, _dispExpensesCommon2) '  Cの値を設定

                        ' _workAllChoku refers to the change-side dictionary from here on.
                        _workAllChoku = _workAllChoku2

                        ' "00" gets FirstOrChange 2 for the combined change calculation.
                        _workExpensesBasic("00").FirstOrChange = 2

                        ' The results go to the "00" entries of the change-side dictionaries.
                        GetTotalIpankanrihi(generalManagementExpenses2("00"), contractIndemnifyCostTargetAmount2("00"), contractIndemnifyRate2("00"), contractIndemnifyName2("00"), costs2List("00"))

                        ' On this path the "00" entries receive the results, and the rows below
                        ' read the "00" keys when areaCnt is 1.
                        CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"), costs2List("00"), generalManagementExpenses2("00").Costs, contractIndemnifyCostTargetAmount2("00"), generalManagementCostCulcAfter2("00"), constructionPrice2("00"), 0, SouKatuTotal2(0))
                    End If
                End If

            End If

            '    項目区分を戻す。
            For calcnt As Integer = 1 To _workAreaCnt
                Dim calcntStr As String = CommonDocumentPrint.ChangeStrings(calcnt, 2)
                ' Every area gets back the value saved from this area at the start. "00" then
                ' copies area "01", so all entries end equal when _workAreaCnt is at least 1.
                _workExpensesBasic(calcntStr).FirstOrChange = WorkFirstOrChange
            Next
            _workExpensesBasic("00").FirstOrChange = _workExpensesBasic("01").FirstOrChange

            '（内訳項目１）共通仮設費
            If (_workAllChoku1(workAreaCntStr) + _workAllChoku2(workAreaCntStr)) <> 0 Then

                ' The 共通仮設費 heading row has indent 1. The 共通仮設費 detail row and the rate rows that
                ' follow it are indented further.
                ConstructionDetailData.Indent = 1
                ' The fixed numbers + 2 and + 3 do not advance NbrCnt. They fill the two slots
                ' reserved when the counter was set.
                ConstructionDetailData.Nbr = _directConstructionDataCnt + 2
                ' KousyuNbr 9 is set on every summary row this method adds, unlike the copied
                ' rows, whose level comes from the source plus 1.
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "共通仮設費"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ' Every summary row is a quantity of 1 with unit 式, and only the amount columns
                ' change.
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""
                ' Kingaku1 is the full 共通仮設費 for this area, the sum built in the 共通仮設費計 loop.
                ConstructionDetailData.Kingaku1 = commonTemporaryTotal1(workAreaCntStr)
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ' SetChangeItem receives the change-side amount, and its result, not the raw
                ' amount, goes to Kingaku2.
                ConstructionDetailData.Kingaku2 = SetChangeItem(commonTemporaryTotal2(workAreaCntStr))
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)

            End If

            ' This is the total 共通仮設費 minus its rate-based part, e.g. 650,000 - 300,000 = 350,000.
            ' Its row is written only when either side is nonzero.
            Dim diff1 As Decimal = commonTemporaryTotal1(workAreaCntStr) - documentPrintGokeiDic3(workAreaCntStr).Costs
            ' diff2 uses documentPrintGokeiDic4.Costs, which the change-side code "1" call fills
            ' only for areas that passed its checks.
            Dim diff2 As Decimal = commonTemporaryTotal2(workAreaCntStr) - documentPrintGokeiDic4(workAreaCntStr).Costs

            ' Not binds looser than =, so this reads as (Not (diff1 = 0)) Or (Not (diff2 = 0)).
            ' Either side being nonzero adds the row.
            If Not diff1 = 0 Or Not diff2 = 0 Then
                ' This second 共通仮設費 row is indented one level under the heading and takes the
                ' other reserved Nbr.
                ConstructionDetailData.Indent = 2
                ConstructionDetailData.Nbr = _directConstructionDataCnt + 3
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "共通仮設費"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""
                ' Kingaku1 holds the 共通仮設費 without its rate-based part, as computed in diff1.
                ConstructionDetailData.Kingaku1 = diff1
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ' The change-side difference goes through SetChangeItem like the other change
                ' amounts.
                ConstructionDetailData.Kingaku2 = SetChangeItem(diff2)
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
            End If

            '（内訳項目２）現場環境改善費（率計上）
            If (documentPrintEntity5(workAreaCntStr).Costs + documentPrintEntity6(workAreaCntStr).Costs) <> 0 Then
                ' The 現場環境改善費 row takes the next NbrCnt after the copied rows, so it follows them
                ' in Nbr order.
                NbrCnt += 1
                ' Indent 3 places this row one level below the rate row at indent 2.
                ConstructionDetailData.Indent = 3
                ConstructionDetailData.Nbr = NbrCnt
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "現場環境改善費（率計上）"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""
                ' Kingaku1 is the code "4" Costs, which stays 0 for areas whose ImageUp did not
                ' pass the > "0" test.
                ConstructionDetailData.Kingaku1 = imageUpCosts1(workAreaCntStr)
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ConstructionDetailData.Kingaku2 = SetChangeItem(imageUpCosts2(workAreaCntStr))
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)

            End If

            '（内訳項目３）共通仮設費（率計上）
            If (_workAllChoku1(workAreaCntStr) + _workAllChoku2(workAreaCntStr)) <> 0 Then
                ' This row shares its test with the 共通仮設費 heading row, so the two always appear
                ' together.
                NbrCnt += 1
                ConstructionDetailData.Indent = 2
                ConstructionDetailData.Nbr = NbrCnt
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "共通仮設費（率計上）"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""
                ' Kingaku1 is the code "1" Costs for this area, or 0 if the area was skipped in
                ' the ratio loop.
                ConstructionDetailData.Kingaku1 = commonTempRateCosts1(workAreaCntStr)
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ConstructionDetailData.Kingaku2 = SetChangeItem(commonTempRateCosts2(workAreaCntStr))
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)

            End If
            '（内訳項目４）純工事費
            If (_workAllChoku1(workAreaCntStr) + _workAllChoku2(workAreaCntStr)) <> 0 Then
                ' 純工事費 is the first row whose indent depends on _reportKbn.
                NbrCnt += 1
                ' A _reportKbn of 3 gives indent 1, and any other value gives indent 0.
                If _reportKbn = 3 Then
                    ConstructionDetailData.Indent = 1
                Else
                    ConstructionDetailData.Indent = 0
                End If
                ConstructionDetailData.Nbr = NbrCnt
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "純工事費"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""
                ' Kingaku1 is this area's direct total plus its 共通仮設費.
                ConstructionDetailData.Kingaku1 = netConstructionCosts1List(workAreaCntStr)
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ConstructionDetailData.Kingaku2 = SetChangeItem(netConstructionCosts2List(workAreaCntStr))
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
            End If
            '（内訳項目５）現場管理費

            If (_workAllChoku1(workAreaCntStr) + _workAllChoku2(workAreaCntStr)) <> 0 Then
                ' 現場管理費 has the same existence test as 純工事費, so it appears whenever 純工事費 does.
                NbrCnt += 1
                ConstructionDetailData.Indent = 2
                ConstructionDetailData.Nbr = NbrCnt
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "現場管理費"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""
                ' Kingaku1 is the code "2" Costs, or 0 when the original direct total was 0.
                ConstructionDetailData.Kingaku1 = fieldOverheadCosts1(workAreaCntStr)
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ConstructionDetailData.Kingaku2 = SetChangeItem(fieldOverheadCosts2(workAreaCntStr))
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
            End If
            ' Declared as String, so the Decimal amounts assigned below are converted to text
            ' before they reach Kingaku1 and SetChangeItem.
            Dim workKingaku1 As String = String.Empty
            ' workKingaku2 holds the change-side 工事原価 as text for SetChangeItem.
            Dim workKingaku2 As String = String.Empty
            '1区分
            If CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then

                ' With OrderOrgan starting with 1 each area shows its own 工事原価. Otherwise area 1
                ' shows the all-area sum from "00" and every other area shows its own.
                workKingaku1 = costs1List(workAreaCntStr)
                workKingaku2 = costs2List(workAreaCntStr)

            Else
                ' Area 1 carries the combined figure on the path where OrderOrgan does not start
                ' with 1.
                If areaCnt = 1 Then
                    workKingaku1 = costs1List("00")
                    workKingaku2 = costs2List("00")

                Else
                    ' Areas other than 1 show their own 工事原価 on that path, although they get no
                    ' 一般管理費等 or price rows.
                    workKingaku1 = costs1List(workAreaCntStr)
                    workKingaku2 = costs2List(workAreaCntStr)
                End If
            End If

            '（工事原価１）
            If (_workAllChoku1(workAreaCntStr) + _workAllChoku2(workAreaCntStr)) <> 0 Then
                ' 工事原価 has the same existence test as 純工事費 and 現場管理費.
                NbrCnt += 1
                ' Both branches set indent 1, so 工事原価 has indent 1 whatever _reportKbn is.
                If _reportKbn = 3 Then
                    ConstructionDetailData.Indent = 1
                Else
                    ConstructionDetailData.Indent = 1
                End If
                ConstructionDetailData.Nbr = NbrCnt
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "工事原価"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""
                ' Kingaku1 receives the text form of the 工事原価 chosen above.
                ConstructionDetailData.Kingaku1 = workKingaku1
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ConstructionDetailData.Kingaku2 = SetChangeItem(workKingaku2)
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
            End If
            '（内訳項目６）一般管理費等
            If CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then

                ' OrElse makes the row appear when either direct total is nonzero. The earlier
                ' rows test the sum, so original 500 and change -500 give a sum of 0 and skip
                ' them, while this row is still added.
                If _workAllChoku1(workAreaCntStr) <> 0 OrElse _workAllChoku2(workAreaCntStr) <> 0 Then

                    NbrCnt += 1

                    ' 一般管理費等 sits at indent 2 under 工事原価.
                    ConstructionDetailData.Indent = 2
                    ConstructionDetailData.Nbr = NbrCnt
                    ConstructionDetailData.KousyuNbr = 9
                    ConstructionDetailData.Himoku1 = "一般管理費等"
                    ConstructionDetailData.Himoku2 = ""
                    ConstructionDetailData.Himoku3 = ""
                    ConstructionDetailData.Volume1 = 1

                    ConstructionDetailData.Tani = "式"

                    ConstructionDetailData.Tanka1 = ""
                    ' 一般管理費等 is generalManagementCostCulcAfter1 plus
                    ' contractIndemnifyCostTargetAmount1, the proportional share when the split
                    ' branch ran; otherwise whatever GetTotalIpankanrihi1 left for the area.
                    ConstructionDetailData.Kingaku1 = generalManagementCostCulcAfter1(workAreaCntStr) + contractIndemnifyCostTargetAmount1(workAreaCntStr)

                    ' The change-side amount below is generalManagementCostCulcAfter2 plus
                    ' contractIndemnifyCostTargetAmount2 for the area, passed through
                    ' SetChangeItem.
                    ConstructionDetailData.Volume2 = ""
                    ConstructionDetailData.Tanka2 = ""
                    ConstructionDetailData.Kingaku2 = SetChangeItem(generalManagementCostCulcAfter2(workAreaCntStr) + contractIndemnifyCostTargetAmount2(workAreaCntStr))
                    ConstructionDetailData.KeihiKbn = ""
                    ConstructionDetailData.Tekiyo1 = ""
                    ConstructionDetailData.Tekiyo2 = ""
                    ConstructionDetailData.Tekiyo3 = ""
                    ' 内訳明細データ追加
                    SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
                    ' Output to standard output only; it prints the entity Costs and the contract
                    ' amount, not the row value.
                    Console.WriteLine("G18: " & generalManagementExpenses1(workAreaCntStr).Costs & "G19:" & contractIndemnifyCostTargetAmount1(workAreaCntStr))
                End If
            ElseIf areaCnt = 1 Then

                ' For area 1 on this path the row is added with no direct-total test, so it
                ' appears even when every total is 0.
                NbrCnt += 1

                ConstructionDetailData.Indent = 2
                ConstructionDetailData.Nbr = NbrCnt
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "一般管理費等"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""
                ' Area 1 shows the combined "00" amounts from the single calculation.
                ConstructionDetailData.Kingaku1 = generalManagementCostCulcAfter1("00") + contractIndemnifyCostTargetAmount1("00")
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ConstructionDetailData.Kingaku2 = SetChangeItem(generalManagementCostCulcAfter2("00") + contractIndemnifyCostTargetAmount2("00"))
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
                ' Output to standard output only.
                Console.WriteLine("G18:" & generalManagementExpenses1("00").Costs & "G19:" & contractIndemnifyCostTargetAmount1("00"))

            End If
            '（内訳項目７）一括計上価格

            If CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' Per-area 一括計上価格 amounts were kept at the area's index in the copy loop. The row
                ' appears only when the original or changed amount is nonzero.
                If SouKatuTotal1(CInt(workAreaCntStr)) <> 0 OrElse SouKatuTotal2(CInt(workAreaCntStr)) <> 0 Then
                    ' This row takes the next NbrCnt after 一般管理費等.
                    NbrCnt += 1
                    ConstructionDetailData.Indent = 2
                    ConstructionDetailData.Nbr = NbrCnt
                    ConstructionDetailData.KousyuNbr = 9
                    ' On this path the row is labelled 一括計上価格, while area 1 on the other path
                    ' labels the same kind of total 業務委託料.
                    ConstructionDetailData.Himoku1 = "一括計上価格"
                    ConstructionDetailData.Himoku2 = ""
                    ConstructionDetailData.Himoku3 = ""
                    ConstructionDetailData.Volume1 = 1
                    ConstructionDetailData.Tani = "式"
                    ConstructionDetailData.Tanka1 = ""
                    ' Kingaku1 takes the Long sum of SumKingaku1 from the skipped heading rows of
                    ' this area.
                    ConstructionDetailData.Kingaku1 = SouKatuTotal1(CInt(workAreaCntStr))
                    ConstructionDetailData.Volume2 = ""
                    ConstructionDetailData.Tanka2 = ""
                    ConstructionDetailData.Kingaku2 = SetChangeItem(SouKatuTotal2(CInt(workAreaCntStr)))
                    ConstructionDetailData.KeihiKbn = ""
                    ConstructionDetailData.Tekiyo1 = ""
                    ConstructionDetailData.Tekiyo2 = ""
                    ConstructionDetailData.Tekiyo3 = ""
                    ' 内訳明細データ追加
                    SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)

                End If

            ElseIf areaCnt = 1 Then
                ' Slot 0 holds this call's heading amounts when OrderOrgan does not start with 1.
                If SouKatuTotal1(0) <> 0 OrElse SouKatuTotal2(0) <> 0 Then
                    NbrCnt += 1
                    ' A _reportKbn of 3 gives indent 2, and any other value gives indent 0.
                    If _reportKbn = 3 Then
                        ConstructionDetailData.Indent = 2
                    Else
                        ConstructionDetailData.Indent = 0
                    End If
                    ConstructionDetailData.Nbr = NbrCnt
                    ConstructionDetailData.KousyuNbr = 9
                    ' The label here is fixed as 業務委託料, whichever of the two words the heading
                    ' rows contained.
                    ConstructionDetailData.Himoku1 = "業務委託料"
                    ConstructionDetailData.Himoku2 = ""
                    ConstructionDetailData.Himoku3 = ""
                    ConstructionDetailData.Volume1 = 1
                    ConstructionDetailData.Tani = "式"
                    ConstructionDetailData.Tanka1 = ""
                    ' Kingaku1 is slot 0, the sum gathered in the copy loop.
                    ConstructionDetailData.Kingaku1 = SouKatuTotal1(0)
                    ConstructionDetailData.Volume2 = ""
                    ConstructionDetailData.Tanka2 = ""
                    ConstructionDetailData.Kingaku2 = SetChangeItem(SouKatuTotal2(0))
                    ConstructionDetailData.KeihiKbn = ""
                    ConstructionDetailData.Tekiyo1 = ""
                    ConstructionDetailData.Tekiyo2 = ""
                    ConstructionDetailData.Tekiyo3 = ""
                    ' 内訳明細データ追加
                    SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
                End If
            End If
            '（内訳項目９）工事価格
            If CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' On the OrderOrgan 1 path the 工事価格 row is added for every area, with no
                ' direct-total test.
                NbrCnt += 1
                If _reportKbn = 3 Then
                    ConstructionDetailData.Indent = 1
                Else
                    ConstructionDetailData.Indent = 0
                End If
                ConstructionDetailData.Nbr = NbrCnt
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "工事価格"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""
                ' Kingaku1 is constructionPrice1 for this area, which stays 0 when the area
                ' skipped the per-area calculation.
                ConstructionDetailData.Kingaku1 = constructionPrice1(workAreaCntStr)
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ' Kingaku2 takes constructionPrice2 directly here, without SetChangeItem, unlike
                ' most other change-side amounts.
                ConstructionDetailData.Kingaku2 = constructionPrice2(workAreaCntStr)
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
            ElseIf areaCnt = 1 Then
                ' For area 1 on the other path, 工事価格 is the combined "00" price.
                NbrCnt += 1
                If _reportKbn = 3 Then
                    ConstructionDetailData.Indent = 1
                Else
                    ConstructionDetailData.Indent = 0
                End If
                ConstructionDetailData.Nbr = NbrCnt
                ConstructionDetailData.KousyuNbr = 9
                ConstructionDetailData.Himoku1 = "工事価格"
                ConstructionDetailData.Himoku2 = ""
                ConstructionDetailData.Himoku3 = ""
                ConstructionDetailData.Volume1 = 1
                ConstructionDetailData.Tani = "式"
                ConstructionDetailData.Tanka1 = ""

                ' Kingaku1 is the "00" price from the single combined calculation.
                ConstructionDetailData.Kingaku1 = constructionPrice1("00")
                ConstructionDetailData.Volume2 = ""
                ConstructionDetailData.Tanka2 = ""
                ' Kingaku2 again takes the change price directly, without SetChangeItem.
                ConstructionDetailData.Kingaku2 = constructionPrice2("00")
                ConstructionDetailData.KeihiKbn = ""
                ConstructionDetailData.Tekiyo1 = ""
                ConstructionDetailData.Tekiyo2 = ""
                ConstructionDetailData.Tekiyo3 = ""
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)

            End If
            '（内訳項目10）消費税相当額
            Dim consumptionTax1 As Decimal = 0
            ' Both tax amounts start at 0 and stay 0 for areas other than 1 when OrderOrgan does
            ' not start with 1.
            Dim consumptionTax2 As Decimal = 0
            '1区分
            If CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then

                ' Tax = TC(工事価格 × ShohiZei / 100, 1), e.g. 1,000,000 × 10 / 100 = 100,000 before
                ' TC. ShohiZei must convert with CDec, or an InvalidCastException is raised. The
                ' "00" branch still takes the rate from this area's entry.
                consumptionTax1 = OriginalFunctions.TC(constructionPrice1(workAreaCntStr) * CDec(_workExpensesBasic(workAreaCntStr).ShohiZei) / 100, 1)
                ' The change-side tax uses the same area rate with constructionPrice2.
                consumptionTax2 = OriginalFunctions.TC(constructionPrice2(workAreaCntStr) * CDec(_workExpensesBasic(workAreaCntStr).ShohiZei) / 100, 1)
            ElseIf areaCnt = 1 Then
                ' Area 1 on the other path taxes the "00" price at this area's ShohiZei.
                consumptionTax1 = OriginalFunctions.TC(constructionPrice1("00") * CDec(_workExpensesBasic(workAreaCntStr).ShohiZei) / 100, 1)
                consumptionTax2 = OriginalFunctions.TC(constructionPrice2("00") * CDec(_workExpensesBasic(workAreaCntStr).ShohiZei) / 100, 1)
            End If

            ' NbrCnt advances and the entity is filled even when the row is not added below. Only
            ' the OrderOrgan 1 case and area 1 add it.
            NbrCnt += 1

            ' The tax row has indent 1.
            ConstructionDetailData.Indent = 1

            ConstructionDetailData.Nbr = NbrCnt
            ConstructionDetailData.KousyuNbr = 9
            ' The label and amounts are set before the add test below.
            ConstructionDetailData.Himoku1 = "消費税相当額"
            ConstructionDetailData.Himoku2 = ""
            ConstructionDetailData.Himoku3 = ""
            ConstructionDetailData.Volume1 = 1
            ConstructionDetailData.Tani = "式"
            ConstructionDetailData.Tanka1 = ""
            ConstructionDetailData.Kingaku1 = consumptionTax1
            ConstructionDetailData.Volume2 = ""
            ConstructionDetailData.Tanka2 = ""
            ' The change-side tax goes through SetChangeItem.
            ConstructionDetailData.Kingaku2 = SetChangeItem(consumptionTax2)
            ConstructionDetailData.KeihiKbn = ""
            ConstructionDetailData.Tekiyo1 = ""
            ConstructionDetailData.Tekiyo2 = ""
            ConstructionDetailData.Tekiyo3 = ""

            '  追加
            If CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
            ElseIf areaCnt = 1 Then
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
            End If
            '（内訳項目12）工事費計

            Dim constructionCostTotal1 As Decimal = 0
            ' Both totals start at 0 and are replaced only on the two paths below.
            Dim constructionCostTotal2 As Decimal = 0

            If CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' 工事費計 = 工事価格 + tax, e.g. 1,000,000 + 100,000 = 1,100,000. Both stay 0 for areas
                ' other than 1 when OrderOrgan does not start with 1.
                constructionCostTotal1 = constructionPrice1(workAreaCntStr) + consumptionTax1
                ' The change-side 工事費計 is constructionPrice2 plus consumptionTax2.
                constructionCostTotal2 = constructionPrice2(workAreaCntStr) + consumptionTax2
            ElseIf areaCnt = 1 Then

                ' Area 1 on the other path adds the tax to the "00" price.
                constructionCostTotal1 = constructionPrice1("00") + consumptionTax1
                constructionCostTotal2 = constructionPrice2("00") + consumptionTax2
            End If
            ' As with the tax row, NbrCnt advances and the entity is filled whether or not the row
            ' is added.
            NbrCnt += 1

            ' 工事費計 has indent 1, like the tax row.
            ConstructionDetailData.Indent = 1

            ConstructionDetailData.Nbr = NbrCnt
            ConstructionDetailData.KousyuNbr = 9
            ConstructionDetailData.Himoku1 = "工事費計"
            ConstructionDetailData.Himoku2 = ""
            ConstructionDetailData.Himoku3 = ""

            ConstructionDetailData.Volume1 = 1
            ConstructionDetailData.Tani = "式"
            ConstructionDetailData.Tanka1 = ""
            ' Kingaku1 is the 工事価格 plus tax worked out above.
            ConstructionDetailData.Kingaku1 = constructionCostTotal1
            ConstructionDetailData.Volume2 = ""
            ConstructionDetailData.Tanka2 = ""
            ' The change-side total goes through SetChangeItem.
            ConstructionDetailData.Kingaku2 = SetChangeItem(constructionCostTotal2)
            ConstructionDetailData.KeihiKbn = ""
            ConstructionDetailData.Tekiyo1 = ""
            ConstructionDetailData.Tekiyo2 = ""
            ConstructionDetailData.Tekiyo3 = ""

            '  工事費計
            '  消費税相当額を工事価格に加算し、工事費計を算出
            If CDbl(_workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
            ElseIf areaCnt = 1 Then
                ' 内訳明細データ追加
                SetUchiwakeDetailData(ConstructionDetailData, data, areaCnt)
            End If

        Catch ex As System.Data.Common.DbException
            ' Only DbException is logged and rethrown here. Division by zero, cast errors and
            ' missing keys leave the method without this log entry.
            Logging.Logger.WriteError(ex)
            ' Throw ex passes the same exception to the caller, with its stack trace starting from
            ' this line; the log entry written just before records it first.
            Throw ex
        End Try
    End Sub

#End Region

#End Region

End Class
End Namespace
