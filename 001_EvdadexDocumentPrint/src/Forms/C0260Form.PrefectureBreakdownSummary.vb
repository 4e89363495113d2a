' Builds the prefecture-breakdown summary rows of the itemised statement for one area. It copies
' that area's detail work rows into the output table, then works out per-area and national figures
' for disposal, common temporary, site-environment improvement, net construction, site management,
' construction cost and general management. Each stage lives in its own dictionary with eleven
' two-digit keys for indexes 0 to 10, where "00" collects the national total. The stages are
' filled in a fixed order because each one reads the stages before it. Finally one lump-sum row
' per figure is appended through SetUchiwakeDetailData, using a single reused entity.
Imports System.Data.SqlClient
Imports System.Data.Common
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' data receives the rows and areaCnt is the 1-based area being printed. Totals are worked out
    ''' for every area so that the national "00" sums are complete, but the rows show only this
    ''' area's figures, or the national ones where noted. Only DbException is logged (and rethrown);
    ''' any other exception passes up unlogged.
    ''' </summary>
    Private Sub MakeUchiwakeDataNormalIndustrialSpeciesPrefectures(ByRef data As DataTable, areaCnt As Integer)

        ' areaNbr is the dictionary key of the printed area; every displayed amount below is read
        ' with it or with "00".
        Dim areaNbr As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

        Try
            ' Detail rows are numbered upward from _directConstructionDataCnt + 4, because the
            ' counter is incremented before each row is written; the summary rows start separately
            ' at _directConstructionDataCnt + 2 (see the 共通仮設費 block).
            Dim dicNbrData As Integer = _directConstructionDataCnt + 3
            Dim constDetEnt As New Entities.ConstructionDetailEntity()

            '明細トータル データ作成　※区分4の場合は除外
            If _reportKbn <> 4 Then
                ' Reads the per-area work table named "KK_DETAILS_WK" plus the area number; a
                ' missing table would raise an error here. Report type 4 skips the detail rows and
                ' prints only the summary rows.
                For Each wkrows As DataRow In reportData.Tables("KK_DETAILS_WK" & CStr(areaCnt)).Rows
                    Dim row As DataRow = data.NewRow()
                    ' The NewRow result is replaced at once, so row refers to the source work row
                    ' itself and the Nbr, KousyuNbr and Indent edits are written into that row
                    ' before ImportRow copies it into data.
                    row = wkrows
                    dicNbrData = dicNbrData + 1
                    row("Nbr") = dicNbrData
                    ' KousyuNbr and Indent are parsed from text and shifted by 1 and 2, which
                    ' nests the copied details one level under the summary headings; non-numeric
                    ' text fails here.
                    row("KousyuNbr") = Int(wkrows("KousyuNbr").ToString) + 1
                    row("Indent") = Int(wkrows("Indent").ToString) + 2
                    data.ImportRow(row)
                Next
            End If

            Dim cmmTmpExDisposalData As New Dictionary(Of String, Entities.DocumentPrintEntity)           '共通仮設費率分除く 処分費用（直接）
            Dim disposalData As New Dictionary(Of String, Entities.DocumentPrintEntity)                    '処分費 行毎
            Dim cmmTmpData As New Dictionary(Of String, Entities.DocumentPrintEntity)                      '共通仮設費（率計上） 行毎
            ' The 10 is only an initial capacity; the loop below still adds eleven keys.
            Dim imageUpData As New Dictionary(Of String, Entities.DocumentPrintEntity)(10)                 '現場環境改善費 行毎
            Dim cmmTmpTotal As New Dictionary(Of String, Decimal)                                          '共通仮設費計 行毎
            Dim netKoujiTotal As New Dictionary(Of String, Decimal)                                        '純工事費 行毎
            Dim genbaKanrihiData As New Dictionary(Of String, Entities.DocumentPrintEntity)                '現場管理費 行毎
            Dim genbaKanritaiTotal As New Dictionary(Of String, Decimal)                                   '現場管理費 金額
            Dim genbaKanritaiTarget As New Dictionary(Of String, Decimal)                                  '現場管理費 対象額
            Dim appliedRateSum As New Dictionary(Of String, Decimal)
            Dim genkaTotalCostsAmount As New Dictionary(Of String, Decimal)                                '工事原価 総額
            Dim genJyouhoumeisaiData As New Dictionary(Of String, Entities.DocumentPrintEntity)            '一般管理費等 行毎
            Dim generalCost As New Dictionary(Of String, Decimal)                                          '一般管理費等 対象額
            Dim genkaKanrihiIndirect As New Dictionary(Of String, Decimal)
            Dim dispExpensesIndirect As New Dictionary(Of String, String)
            Dim serviceCost As New Dictionary(Of String, Decimal)
            Dim genbaKanritsuIndirect As New Dictionary(Of String, Decimal)
            Dim generalMngCost As New Dictionary(Of String, Decimal)                                       '一般管理費
            Dim estimateSum As New Dictionary(Of String, Decimal)                                          '工事価格

            ' 合計行制御
            For lineCnt As Integer = 0 To 10
                ' 合計行キー制御（２桁）
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)

                ' Value初期値生成
                Dim record As New Entities.DocumentPrintEntity()
                ' Every stage dictionary must hold all eleven keys before any per-area loop runs,
                ' since the loops write to "00" and to each area key by indexer; an area index
                ' above 10 would raise KeyNotFoundException.
                cmmTmpExDisposalData.Add(areaIdxLine, record)
            Next

            For lineCnt As Integer = 0 To 10
                Dim key As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)
                Dim record As New Entities.DocumentPrintEntity()
                disposalData.Add(key, record)
            Next
            '県
            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)
                ' Areas whose _workAllChoku value is 0 are skipped, so their entries keep the
                ' values of a freshly created entity and add nothing to the "00" totals.
                If _workAllChoku(areaIdxLine) <> 0 Then
                    ' The cost tables read in the next lines depend on this call having been made
                    ' for the same area index, so the call must stay before them.
                    ReplaceToWork(areaIdx, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                    cmmTmpExDisposalData(areaIdxLine).TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCosts, _commonTemporaryConstruction)
                    ' OrderOrgan is set first because the whole entity is passed to
                    ' CalcDisposalCosts on the next line.
                    disposalData(areaIdxLine).OrderOrgan = _initData.OrderOrgan
                    ' The disposal target uses the common-temporary amount excluding disposal,
                    ' which was just computed on the previous line, so that line must run first.
                    disposalData(areaIdxLine).TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(disposalData(areaIdxLine), _directConstructionCosts, _commonTemporaryConstruction, cmmTmpExDisposalData(areaIdxLine).TargetAmountForMoney)
                    disposalData("00").TargetAmountForMoney += disposalData(areaIdxLine).TargetAmountForMoney

                End If
            Next

            '行毎データ初期化/作成（共通仮設費）
            For lineCnt As Integer = 0 To 10
                ' 合計行キー制御（２桁）
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)

                ' Value初期値生成
                Dim record As New Entities.DocumentPrintEntity()
                ' The common-temporary (rate-based) stage reads both disposal dictionaries, so it
                ' is built only after the loop above has filled them.
                cmmTmpData.Add(areaIdxLine, record)
            Next


            '県で集約
            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)
                If _workAllChoku(areaIdxLine) <> 0 Then
                    ReplaceToWork(areaIdx, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    Console.WriteLine("(県) G1:" & cmmTmpExDisposalData(areaIdxLine).TargetAmountForMoney & " G2:" & disposalData(areaIdxLine).TargetAmountForMoney)
                    '県
                    cmmTmpData(areaIdxLine).TargetAmountForMoney = cmmTmpExDisposalData(areaIdxLine).TargetAmountForMoney + disposalData(areaIdxLine).TargetAmountForMoney
                    '率考慮の対象額にもセット
                    cmmTmpData(areaIdxLine).TargetAmountForRate = cmmTmpData(areaIdxLine).TargetAmountForMoney
                    '国計
                    cmmTmpData("00").TargetAmountForMoney += cmmTmpData(areaIdxLine).TargetAmountForMoney
                    '率考慮の対象額にもセット
                    cmmTmpData("00").TargetAmountForRate += cmmTmpData(areaIdxLine).TargetAmountForRate
                End If
            Next

            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)
                If _workAllChoku(areaIdxLine) <> 0 Then
                    ' The rate for kind "1" is applied to each area's own TargetAmountForRate from
                    ' that area's _workExpensesBasic entry. Costs is read right after the call,
                    ' and the national Costs is the sum of the area results, not the rate applied
                    ' to the national target.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaIdxLine), cmmTmpData(areaIdxLine), "1", cmmTmpData(areaIdxLine).TargetAmountForRate, 0)
                    cmmTmpData("00").Costs += cmmTmpData(areaIdxLine).Costs
                End If
            Next

            '行毎データ初期化/作成（現場環境改善費）
            For lineCnt As Integer = 0 To 10
                ' 合計行キー制御（２桁）
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)

                ' Value初期値生成
                Dim record As New Entities.DocumentPrintEntity()
                imageUpData.Add(areaIdxLine, record)
            Next


            '県で集約
            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)
                If _workAllChoku(areaIdxLine) <> 0 Then
                    ReplaceToWork(areaIdx, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' WorkKubun, TypeNbr, OrderOrgan and the water-and-sewage value are copied
                    ' from the area's basic settings before the entity is passed to
                    ' CalcImageUpCostsTargetAmount, which receives the entity as a whole.
                    imageUpData(areaIdxLine).WorkKubun = _workExpensesBasic(areaIdxLine).WorkKubun
                    imageUpData(areaIdxLine).TypeNbr = _workExpensesBasic(areaIdxLine).TypeNbr
                    imageUpData(areaIdxLine).OrderOrgan = _workExpensesBasic(areaIdxLine).OrderOrgan
                    imageUpData(areaIdxLine).ImageUpForWaterAndSewage = _workExpensesBasic(areaIdxLine).ImageUpForWaterAndSewage
                    imageUpData(areaIdxLine).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(imageUpData(areaIdxLine), _directConstructionCosts, _commonTemporaryConstruction)
                    '率考慮の対象額にもセット
                    imageUpData(areaIdxLine).TargetAmountForRate = imageUpData(areaIdxLine).TargetAmountForMoney
                    imageUpData("00").TargetAmountForMoney += imageUpData(areaIdxLine).TargetAmountForMoney
                    imageUpData("00").TargetAmountForRate += imageUpData(areaIdxLine).TargetAmountForRate
                End If
            Next

            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)
                ' ImageUp is compared as text against "0". With And rather than AndAlso, both
                ' sides are evaluated even for skipped areas. Areas that fail the test keep their
                ' initial Costs, and that value feeds the G9 total below.
                If _workAllChoku(areaIdxLine) <> 0 And _workExpensesBasic(areaIdxLine).ImageUp > "0" Then
                    ' Kind "4" is the rate for 現場環境改善費; as with kind "1", the national Costs is
                    ' built by summing the area results.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaIdxLine), imageUpData(areaIdxLine), "4", imageUpData(areaIdxLine).TargetAmountForRate, 0) '対象額：TargetAmountForRate
                    imageUpData("00").Costs += imageUpData(areaIdxLine).Costs

                End If
            Next

            ' 共通仮設費計 行毎データ
            For lineCnt As Integer = 0 To 10
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)
                cmmTmpTotal.Add(areaIdxLine, 0)
            Next


            ' This loop has no _workAllChoku check, so every area gets a total from its E11 and
            ' F11 amounts, even where the rate-based parts were skipped.
            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)
                ReplaceToWork(areaIdx, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                '共通仮設費計 E11 + F11 + 率計上分 + 現場環境改善費
                cmmTmpTotal(areaIdxLine) = _commonTemporaryConstruction("E", "11") + _commonTemporaryConstruction("F", "11") + _
                                             cmmTmpData(areaIdxLine).Costs + imageUpData(areaIdxLine).Costs
                Console.WriteLine("(県) G9=E11+F11+G5+G8 " & cmmTmpTotal(areaIdxLine) & " = " & _commonTemporaryConstruction("E", "11") & " + " & _commonTemporaryConstruction("F", "11") & " + " & cmmTmpData(areaIdxLine).Costs & " + " & imageUpData(areaIdxLine).Costs)
                '国計
                cmmTmpTotal("00") += cmmTmpTotal(areaIdxLine)
            Next

            ' 純工事費 行毎データ
            For lineCnt As Integer = 0 To 10
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)
                netKoujiTotal.Add(areaIdxLine, 0)
            Next

            ' 集約データ
            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)
                ReplaceToWork(areaIdx, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                ' D11 is turned into text and back into Decimal, so its string form must parse
                ' under the current culture. Net construction cost = direct cost D11 + common
                ' temporary total. For example, 11,000,000 + 1,000,000 = 12,000,000.
                netKoujiTotal(areaIdxLine) = Convert.ToDecimal(_directConstructionCosts("D11").ToString) + cmmTmpTotal(areaIdxLine)
                '国計
                netKoujiTotal("00") += netKoujiTotal(areaIdxLine)
                ' The last figure printed is the running national sum so far, not a term of the
                ' area's sum.
                Console.WriteLine("純工事費 ( " & areaIdxLine & " )" & netKoujiTotal(areaIdxLine) & " = " & _directConstructionCosts("D11").ToString & " + " & netKoujiTotal("00"))
            Next

            ' 現場管理費 行毎データ
            For lineCnt As Integer = 0 To 10
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)
                Dim record As New Entities.DocumentPrintEntity()
                genbaKanrihiData.Add(areaIdxLine, record)

                genbaKanritaiTotal.Add(areaIdxLine, 0)

                genbaKanritaiTarget.Add(areaIdxLine, 0)
            Next

            '現場管理費 対象額の集約
            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)

                If _workAllChoku(areaIdxLine) <> 0 Then
                    ReplaceToWork(areaIdx, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' The site-management target is worked out from the area's disposal target and
                    ' net construction total. The same value is stored as both the money and rate
                    ' targets of the entity that CalcExpenseRatio reads next.
                    genbaKanritaiTarget(areaIdxLine) = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun, disposalData(areaIdxLine).TargetAmountForMoney, netKoujiTotal(areaIdxLine), _directConstructionCosts, _commonTemporaryConstruction, Nothing)
                    genbaKanrihiData(areaIdxLine).TargetAmountForMoney = genbaKanritaiTarget(areaIdxLine)
                    genbaKanrihiData(areaIdxLine).TargetAmountForRate = genbaKanritaiTarget(areaIdxLine)
                    genbaKanritaiTarget("00") += genbaKanritaiTarget(areaIdxLine)
                End If
            Next

            For lineCnt As Integer = 0 To 10
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)
                appliedRateSum.Add(areaIdxLine, 0)
            Next

            '現場管理費の計算
            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)

                If _workAllChoku(areaIdxLine) <> 0 Then
                    ' Kind "2" applies the site-management rate to the target. The national figure
                    ' is again the sum of the area results.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaIdxLine), genbaKanrihiData(areaIdxLine), "2", genbaKanritaiTarget(areaIdxLine), 0)
                    genbaKanritaiTotal(areaIdxLine) = genbaKanrihiData(areaIdxLine).Costs
                    genbaKanritaiTotal("00") += genbaKanritaiTotal(areaIdxLine)
                End If
            Next

            For lineCnt As Integer = 0 To 10
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)
                genkaTotalCostsAmount.Add(areaIdxLine, 0)
            Next

            '工事原価の集約
            For areaIdx As Integer = 1 To _workAreaCnt
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)

                ' Also without a _workAllChoku check. Construction cost = net construction + site
                ' management; for example, 12,000,000 + 2,400,000 = 14,400,000. Skipped areas
                ' contribute only their net construction, because their site-management total
                ' stays 0.
                genkaTotalCostsAmount(areaIdxLine) = netKoujiTotal(areaIdxLine) + genbaKanritaiTotal(areaIdxLine)
                genkaTotalCostsAmount("00") += genkaTotalCostsAmount(areaIdxLine)

                Console.WriteLine("工事原価 ( " & areaIdxLine & " )" & genkaTotalCostsAmount(areaIdxLine) & " = " & _
                                  netKoujiTotal(areaIdxLine) & " + " & genbaKanrihiData(areaIdxLine).Costs)
            Next

            ' 一般管理費等のデータをエリア毎に作成する
            For lineCnt As Integer = 0 To 10

                ' 合計行キー制御（２桁）
                Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(lineCnt, 2)

                ' Value初期値生成
                Dim record As New Entities.DocumentPrintEntity()
                genJyouhoumeisaiData.Add(areaIdxLine, record)
                generalCost.Add(areaIdxLine, 0)
                genkaKanrihiIndirect.Add(areaIdxLine, 0)
                dispExpensesIndirect.Add(areaIdxLine, "")
                serviceCost.Add(areaIdxLine, 0)
                genbaKanritsuIndirect.Add(areaIdxLine, 0)
                generalMngCost.Add(areaIdxLine, 0)
                estimateSum.Add(areaIdxLine, 0)
            Next


            ' The first character of the national OrderOrgan string is compared with the number 1.
            ' The per-area general-management targets, and their "00" sum used for the split
            ' further down, are filled only in this case.
            If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                For areaIdx As Integer = 1 To _workAreaCnt
                    Dim areaIdxLine As String = CommonDocumentPrint.ChangeStrings(areaIdx, 2)
                    ReplaceToWork(areaIdx, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' The target is derived from the area's construction cost, its cost tables and
                    ' its disposal target; that is why ReplaceToWork is called first for each
                    ' area.
                    genJyouhoumeisaiData(areaIdxLine).TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(genkaTotalCostsAmount(areaIdxLine), _directConstructionCosts, _commonTemporaryConstruction, disposalData(areaIdxLine).TargetAmountForMoney)
                    generalCost(areaIdxLine) = genJyouhoumeisaiData(areaIdxLine).TargetAmountForMoney
                    generalCost("00") += genJyouhoumeisaiData(areaIdxLine).TargetAmountForMoney
                Next
            End If

            If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                '一般管理費　その他
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 _
                    And _workExpensesBasic("00").WorkKubun = 1 Then

                    ' With WorkKubun 1, GetTotalIpankanrihi1 is given the whole dictionaries. The
                    ' printed area is then calculated from its own general-management entity
                    ' Costs, not from a share of a national figure.
                    If _workAllChoku(areaNbr) <> 0 Then
                        GetTotalIpankanrihi1(genJyouhoumeisaiData, genbaKanritsuIndirect, serviceCost, dispExpensesIndirect)
                        CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(areaNbr), genkaTotalCostsAmount(areaNbr), genJyouhoumeisaiData(areaNbr).Costs, genbaKanritsuIndirect(areaNbr), generalMngCost(areaNbr), estimateSum(areaNbr), 0, _dispExpensesCommon(areaNbr, "54"))
                    End If

                Else

                    If _workAllChoku(areaNbr) <> 0 Then
                        ' Index 0 is passed so that the national figures are computed on the "00"
                        ' entries. The national indirect amounts are then split across areas.
                        ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        GetTotalIpankanrihi(genJyouhoumeisaiData("00"), genbaKanritsuIndirect("00"), serviceCost("00"), dispExpensesIndirect("00"), genkaTotalCostsAmount("00"))
                        genkaKanrihiIndirect("00") = genJyouhoumeisaiData("00").Costs

                        '国計を一般管理費等の対象額で按分
                        genkaKanrihiIndirect(areaNbr) = Int(genkaKanrihiIndirect("00") * generalCost(areaNbr) / generalCost("00"))
                        genbaKanritsuIndirect(areaNbr) = Int(genbaKanritsuIndirect("00") * generalCost(areaNbr) / generalCost("00"))
                        ' generalMngCost and estimateSum get no value in this method other than
                        ' their initial 0. The 一般管理費等 and 工事価格 rows therefore carry only what
                        ' these IPankanrihikeisan calls produce.
                        CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(areaNbr), genkaTotalCostsAmount(areaNbr), genkaKanrihiIndirect(areaNbr), genbaKanritsuIndirect(areaNbr), generalMngCost(areaNbr), estimateSum(areaNbr), 0, _dispExpensesCommon(areaNbr, "54"))
                    End If
                End If
            Else
                ' When the organ code does not start with 1, general management is computed only
                ' once, on the national "00" figures. This happens on the pass for area 1 and only
                ' if the national _workAllChoku is positive; the display below shows those figures
                ' on that pass only.
                If areaCnt = 1 AndAlso _workAllChoku("00") > 0 Then
                    '共通(00行)
                    ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                    GetTotalIpankanrihi(genJyouhoumeisaiData("00"), genbaKanritsuIndirect("00"), serviceCost("00"), dispExpensesIndirect("00"), genkaTotalCostsAmount("00"))

                    CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"), genkaTotalCostsAmount("00"), genJyouhoumeisaiData("00").Costs, genbaKanritsuIndirect("00"), generalMngCost("00"), estimateSum("00"), 0, _dispExpensesCommon("00", "54"))
                End If
            End If

            '共通仮設費
            With constDetEnt
                .Indent = 2
                ' constDetEnt is one entity reused for every summary row, and only its fields
                ' change between SetUchiwakeDetailData calls. Each block therefore sets every
                ' field, and Nbr counts up by one for each row that is actually emitted.
                .Nbr = _directConstructionDataCnt + 2
                .KousyuNbr = 9
                If _reportKbn = 3 Then
                    ' Report type 3 labels this heading 共通仮設費; the other types label it 共通仮設費計.
                    ' Both show the same G9 total.
                    .Himoku1 = "共通仮設費"
                Else
                    .Himoku1 = "共通仮設費計"
                End If
                .Himoku2 = ""
                .Himoku3 = ""
                .Volume1 = 1
                .Tani = "式"
                .Tanka1 = ""
                .Kingaku1 = cmmTmpTotal(areaNbr)
                .Volume2 = ""
                .Tanka2 = ""
                .Kingaku2 = cmmTmpTotal(areaNbr)
                .KeihiKbn = ""
                .Tekiyo1 = ""
                .Tekiyo2 = ""
                .Tekiyo3 = ""
            End With
            SetUchiwakeDetailData(constDetEnt, data, areaCnt)

            ' The breakdown under 共通仮設費 (the rate-based part, each nonzero item and the
            ' site-environment improvement) is printed only when the national WorkKubun is 3.
            If _workExpensesBasic("00").WorkKubun = 3 Then


                '運搬費～営繕費等
                With constDetEnt
                    .Indent = 3
                    .Nbr += 1
                    .KousyuNbr = 9
                    .Himoku1 = "運搬費～営繕費等（率計上）"
                    .Himoku2 = ""
                    .Himoku3 = ""
                    .Volume1 = 1
                    .Tani = "式"
                    .Tanka1 = ""
                    .Kingaku1 = cmmTmpData(areaNbr).Costs
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = cmmTmpData(areaNbr).Costs
                    .KeihiKbn = ""
                    .Tekiyo1 = ""
                    .Tekiyo2 = ""
                    .Tekiyo3 = ""
                End With


                SetUchiwakeDetailData(constDetEnt, data, areaCnt)

                For Each line As KeyValuePair(Of String, String) In _himokuList.n
                    'E,F以外
                    If Not line.Key = "E" AndAlso Not line.Key = "F" AndAlso CInt(line.Key) < 8 AndAlso _dispExpensesCommon(areaNbr, line.Key) <> 0 Then
                        With constDetEnt
                            .Indent = 3
                            .Nbr += 1
                            .KousyuNbr = 9
                            .Himoku1 = line.Value
                            .Himoku2 = ""
                            .Himoku3 = ""
                            .Volume1 = 1
                            .Tani = "式"
                            .Tanka1 = ""
                            .Kingaku1 = _dispExpensesCommon(areaNbr, line.Key)
                            .Volume2 = ""
                            .Tanka2 = ""
                            .Kingaku2 = _dispExpensesCommon(areaNbr, line.Key)
                            .KeihiKbn = ""
                            .Tekiyo1 = ""
                            .Tekiyo2 = ""
                            .Tekiyo3 = ""
                        End With

                        SetUchiwakeDetailData(constDetEnt, data, areaCnt)

                    End If
                Next

                ' 現場環境改善費
                If imageUpData(areaNbr).Costs > 0 Then
                    With constDetEnt
                        .Indent = 3
                        .Nbr += 1
                        .KousyuNbr = 9
                        .Himoku1 = "現場環境改善費"
                        .Himoku2 = ""
                        .Himoku3 = ""
                        .Volume1 = 1
                        .Tani = "式"
                        .Tanka1 = ""
                        .Kingaku1 = imageUpData(areaNbr).Costs
                        .Volume2 = ""
                        .Tanka2 = ""
                        .Kingaku2 = imageUpData(areaNbr).Costs
                        .KeihiKbn = ""
                        .Tekiyo1 = ""
                        .Tekiyo2 = ""
                        .Tekiyo3 = ""
                    End With

                    SetUchiwakeDetailData(constDetEnt, data, areaCnt)

                End If

            End If

            '純工事費
            If _reportKbn = 3 Then
                ' Report type 3 puts the subtotal rows (純工事費, 工事原価, 工事価格) at indent 1 and the
                ' other types at 0. Cost categories sit at 2 and breakdown items at 3.
                constDetEnt.Indent = 1
            Else
                constDetEnt.Indent = 0
            End If
            With constDetEnt
                .Nbr += 1
                .KousyuNbr = 9
                .Himoku1 = "純工事費"
                .Himoku2 = ""
                .Himoku3 = ""
                .Volume1 = 1
                .Tani = "式"
                .Tanka1 = ""
                .Kingaku1 = netKoujiTotal(areaNbr)
                .Volume2 = ""
                .Tanka2 = ""
                .Kingaku2 = netKoujiTotal(areaNbr)
                .KeihiKbn = ""
                .Tekiyo1 = ""
                .Tekiyo2 = ""
                .Tekiyo3 = ""
            End With

            SetUchiwakeDetailData(constDetEnt, data, areaCnt)

            constDetEnt.Indent = 2

            With constDetEnt
                .Nbr += 1
                .KousyuNbr = 9
                .Himoku1 = "現場管理費"
                .Himoku2 = ""
                .Himoku3 = ""
                .Volume1 = 1
                .Tani = "式"
                .Tanka1 = ""
                .Kingaku1 = genbaKanritaiTotal(areaNbr)
                .Volume2 = ""
                .Tanka2 = ""
                .Kingaku2 = genbaKanritaiTotal(areaNbr)
                .KeihiKbn = ""
                .Tekiyo1 = ""
                .Tekiyo2 = ""
                .Tekiyo3 = ""
            End With

            SetUchiwakeDetailData(constDetEnt, data, areaCnt)

            ' 区分判定
            If _reportKbn = 3 Then
                constDetEnt.Indent = 1
            Else
                constDetEnt.Indent = 0
            End If

            ' 工事原価
            With constDetEnt
                .Nbr += 1
                .KousyuNbr = 9
                .Himoku1 = "工事原価"
                .Himoku2 = ""
                .Himoku3 = ""
                .Volume1 = 1
                .Tani = "式"
                .Tanka1 = ""
                ' Unlike the calculation branches, which test the national OrderOrgan, this test
                ' uses the printed area's OrderOrgan. Areas not starting with 1 show the national
                ' construction cost on the area-1 pass and their own figure otherwise.
                If _workExpensesBasic(areaNbr).OrderOrgan.Substring(0, 1) = 1 Then
                    .Kingaku1 = genkaTotalCostsAmount(areaNbr)

                ElseIf areaCnt = 1 Then
                    .Kingaku1 = genkaTotalCostsAmount("00")
                Else
                    .Kingaku1 = genkaTotalCostsAmount(areaNbr)
                End If

                .Volume2 = ""
                .Tanka2 = ""
                If _workExpensesBasic(areaNbr).OrderOrgan.Substring(0, 1) = 1 Then
                    .Kingaku2 = genkaTotalCostsAmount(areaNbr)

                ElseIf areaCnt = 1 Then
                    .Kingaku2 = genkaTotalCostsAmount("00")
                Else
                    .Kingaku2 = genkaTotalCostsAmount(areaNbr)
                End If

                .KeihiKbn = ""
                .Tekiyo1 = ""
                .Tekiyo2 = ""
                .Tekiyo3 = ""

            End With


            SetUchiwakeDetailData(constDetEnt, data, areaCnt)


            '一般管理費等の表示
            If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                constDetEnt.Indent = 2
                With constDetEnt
                    .Nbr += 1
                    .KousyuNbr = 9
                    .Himoku1 = "一般管理費等"
                    .Himoku2 = ""
                    .Himoku3 = ""
                    .Volume1 = 1
                    .Tani = "式"
                    .Tanka1 = ""
                    .Kingaku1 = generalMngCost(areaNbr) + genbaKanritsuIndirect(areaNbr)
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = generalMngCost(areaNbr) + genbaKanritsuIndirect(areaNbr)
                    .KeihiKbn = ""
                    .Tekiyo1 = ""
                    .Tekiyo2 = ""
                    .Tekiyo3 = ""
                End With
                SetUchiwakeDetailData(constDetEnt, data, areaCnt)

                Console.WriteLine("G18:" & genJyouhoumeisaiData(areaNbr).Costs & "G19:" & genbaKanritsuIndirect(areaNbr))

                ' The extra row appears only when item "54" is nonzero for the area. Its label
                ' depends on whether the area's OrderOrgan starts with 0.
                If _dispExpensesCommon(areaNbr, "54") <> 0 Then
                    ' 一括納品等の場合の項目抜き（業務委託等）
                    constDetEnt.Indent = 2
                    With constDetEnt
                        .Nbr += 1
                        .KousyuNbr = 9
                        If _workExpensesBasic(areaNbr).OrderOrgan.Substring(0, 1) = 0 Then
                            .Himoku1 = "業務委託料"
                        Else
                            .Himoku1 = "一括計上価格"
                        End If
                        .Himoku2 = ""
                        .Himoku3 = ""
                        .Volume1 = 1
                        .Tani = "式"
                        .Tanka1 = ""
                        .Kingaku1 = _dispExpensesCommon(areaNbr, "54")
                        .Volume2 = ""
                        .Tanka2 = ""
                        .Kingaku2 = _dispExpensesCommon(areaNbr, "54")
                        .KeihiKbn = ""
                        .Tekiyo1 = ""
                        .Tekiyo2 = ""
                        .Tekiyo3 = ""
                    End With

                    SetUchiwakeDetailData(constDetEnt, data, areaCnt)

                End If
                If _reportKbn = 3 Then
                    constDetEnt.Indent = 1
                Else
                    constDetEnt.Indent = 0
                End If
                ' 工事価格
                With constDetEnt
                    .Nbr += 1
                    .KousyuNbr = 9
                    .Himoku1 = "工事価格"
                    .Himoku2 = ""
                    .Himoku3 = ""
                    .Volume1 = 1
                    .Tani = "式"
                    .Tanka1 = ""
                    .Kingaku1 = estimateSum(areaNbr)
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = estimateSum(areaNbr)
                    .KeihiKbn = ""
                    .Tekiyo1 = ""
                    .Tekiyo2 = ""
                    .Tekiyo3 = ""
                End With

                SetUchiwakeDetailData(constDetEnt, data, areaCnt)
            Else
                ' Outside the organ-1 case the national figures exist only on the area-1 pass, so
                ' the general-management and price rows are printed from "00" and only then; later
                ' areas end at 工事原価.
                If areaCnt = 1 Then
                    constDetEnt.Indent = 2
                    With constDetEnt
                        .Nbr += 1
                        .KousyuNbr = 9
                        .Himoku1 = "一般管理費等"
                        .Himoku2 = ""
                        .Himoku3 = ""
                        .Volume1 = 1
                        .Tani = "式"
                        .Tanka1 = ""
                        .Kingaku1 = generalMngCost("00") + genbaKanritsuIndirect("00")
                        .Volume2 = ""
                        .Tanka2 = ""
                        .Kingaku2 = generalMngCost("00") + genbaKanritsuIndirect("00")
                        .KeihiKbn = ""
                        .Tekiyo1 = ""
                        .Tekiyo2 = ""
                        .Tekiyo3 = ""
                    End With
                    SetUchiwakeDetailData(constDetEnt, data, areaCnt)

                    Console.WriteLine("G18:" & genJyouhoumeisaiData("00").Costs & "G19:" & genbaKanritsuIndirect("00"))
                    If _dispExpensesCommon("00", "54") <> 0 Then
                        ' 一括納品等の場合の項目抜き（業務委託等）
                        constDetEnt.Indent = 2
                        With constDetEnt
                            .Nbr += 1
                            .KousyuNbr = 9
                            ' The label still follows the printed area's OrderOrgan, while the
                            ' amount comes from the national "54" entry.
                            If _workExpensesBasic(areaNbr).OrderOrgan.Substring(0, 1) = 0 Then
                                .Himoku1 = "業務委託料"
                            Else
                                .Himoku1 = "一括計上価格"
                            End If
                            .Himoku2 = ""
                            .Himoku3 = ""
                            .Volume1 = 1
                            .Tani = "式"
                            .Tanka1 = ""
                            .Kingaku1 = _dispExpensesCommon("00", "54")
                            .Volume2 = ""
                            .Tanka2 = ""
                            .Kingaku2 = _dispExpensesCommon("00", "54")
                            .KeihiKbn = ""
                            .Tekiyo1 = ""
                            .Tekiyo2 = ""
                            .Tekiyo3 = ""
                        End With
                        SetUchiwakeDetailData(constDetEnt, data, areaCnt)

                    End If
                    If _reportKbn = 3 Then
                        constDetEnt.Indent = 1
                    Else
                        constDetEnt.Indent = 0
                    End If
                    ' 工事価格
                    With constDetEnt
                        .Nbr += 1
                        .KousyuNbr = 9
                        .Himoku1 = "工事価格"
                        .Himoku2 = ""
                        .Himoku3 = ""
                        .Volume1 = 1
                        .Tani = "式"
                        .Tanka1 = ""
                        .Kingaku1 = estimateSum("00")
                        .Volume2 = ""
                        .Tanka2 = ""
                        .Kingaku2 = estimateSum("00")
                        .Tekiyo1 = ""
                        .Tekiyo2 = ""
                        .Tekiyo3 = ""
                    End With

                    SetUchiwakeDetailData(constDetEnt, data, areaCnt)

                End If
            End If

        Catch ex As DbException
            ' The original exception is rethrown after logging, so callers still see the database
            ' failure.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


End Class
End Namespace
