Imports System.Data.Common
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm


#Region "その他内部メソッド"
    ''' <summary>
    '''内訳データを作成する（一般産業廃棄物）
    ''' </summary>
    ''' <param name="data">内訳データ</param>
    ''' <param name="areaCnt">地区数</param>
    Private Sub MakeUchiwakeDataNormalIndustrialSpecies(ByRef data As DataTable, ByVal areaCnt As Integer)
        ' areaCnt is turned into the same kind of key that ChangeStrings builds for 0 to 10 in the
        ' loops below. Key "00" holds totals across areas and keys from "01" up hold single areas.
        ' areaCnt and _workAreaCnt must therefore stay within 0 to 10, or the dictionary and list
        ' lookups fail.
        Dim wAreaCnt As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        ' Everything from the detail copy through the last summary row runs inside this Try. Rows
        ' that were already imported or added to data before an exception stay in the table,
        ' because nothing here removes them when a step fails.
        Try
            ' Copied rows are numbered from _directConstructionDataCnt + 4. The values +2 and +3
            ' are taken by the two 共通仮設費 summary rows added below, and wNbr keeps counting for the
            ' later summary rows.
            Dim wNbr As Integer = _directConstructionDataCnt + 3 '業種選択までのカウント
            ' One entity is reused for every summary row below. Each With block rewrites the same
            ' set of properties, from Indent through Tekiyo3, before SetUchiwakeDetailData is
            ' called. No value from an earlier row is therefore carried into a later one.
            Dim constructionDetail As New ConstructionDetailEntity

            ' Saves the FirstOrChange of the area being printed. The calculation loops overwrite
            ' FirstOrChange with 1 or 2 to choose the first or the change estimate, and this saved
            ' value is written back to every area afterwards.
            Dim wFirstOrChange As String = _workExpensesBasic(wAreaCnt).FirstOrChange

            '間接費に設定する一括計上金額
            Dim ikkatuCost1 As New List(Of Long)(New Long(10) {})
            ' Both lists start with eleven zero entries, indexes 0 to 10, so items can be assigned
            ' by index without being added first. Index 0 collects the whole-project amount and
            ' index areaCnt collects the amount for the printed area. Every other index stays 0,
            ' which is what the later reads of ikkatuCost1(i) and ikkatuCost2(i) get for the other
            ' areas.
            Dim ikkatuCost2 As New List(Of Long)(New Long(10) {})
            ' flgIkkatu decides when the copy loop stops. It starts as False, so rows before the
            ' first item-1 row are copied even though they never change it.
            Dim flgIkkatu As Boolean = False

            ' Detail rows are copied until the first item-1 row whose Himoku1 contains 一括計上価格 or
            ' 業務委託料. That row and every row after it are not copied. Its amounts are held here and
            ' printed later as a separate summary row.
            For Each row As DataRow In Me.reportData.Tables("KK_DETAILS_WK" & areaCnt).Rows
                Dim nrow As DataRow = data.NewRow
                nrow = row
                '項　が　１　の　一括計上価格・業務委託料のみは抜き出して保持して次の工区で追加する
                If CDbl(row.Item("KousyuNbr").ToString) = 1 Then
                    ' Contains looks for the two phrases anywhere in Himoku1 using an ordinal
                    ' comparison, so a name with other words around a phrase also stops the copy.
                    ' A DBNull Himoku1 gives an empty string through ToString and does not match.
                    ' Or evaluates both Contains calls.
                    If row.Item("Himoku1").ToString.Contains("一括計上価格") Or
               row.Item("Himoku1").ToString.Contains("業務委託料") Then
                        ' Substring(0, 1) throws on an empty OrderOrgan. The first character being
                        ' 1 selects per-area calculation everywhere in this method. Any other
                        ' value makes it work on the whole-project "00" totals.
                        If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                            ' In per-area mode the amount is stored at index areaCnt, not added to
                            ' it. The row's SumKingaku1 and SumKingaku2 objects are converted to
                            ' Long on assignment, so a DBNull amount throws here and a fractional
                            ' amount is rounded to a whole number.
                            ikkatuCost1(areaCnt) = row.Item("SumKingaku1")
                            ikkatuCost2(areaCnt) = row.Item("SumKingaku2")
                        Else
                            ' In whole-project mode the amounts are added into index 0. The loop
                            ' exits right after this row, so each call adds at most one row's
                            ' amounts to a list that started at zero. Index 0 therefore holds that
                            ' row's values, for example 500,000 and 0 when SumKingaku2 is 0.
                            ikkatuCost1(0) += row.Item("SumKingaku1")
                            ikkatuCost2(0) += row.Item("SumKingaku2")
                        End If
                        ' flgIkkatu changes only on item-1 rows. Because the loop exits as soon as
                        ' it is set, only the first matching row's amounts are held.
                        flgIkkatu = True
                    Else
                        flgIkkatu = False
                    End If
                End If
                ' The exit check comes after the item-1 test, so the matching row itself is
                ' neither numbered nor imported. wNbr therefore ends at the number of the last
                ' copied row, and the summary rows continue from there.
                If flgIkkatu = True Then Exit For

                ' With _directConstructionDataCnt at 20, wNbr starts at 23, so the first copied
                ' row gets 24, the second gets 25, and so on. On the next line KousyuNbr moves up
                ' by one, for example from 2 to 3.
                wNbr = wNbr + 1
                '通し番号
                nrow.Item("Nbr") = wNbr
                '項番
                nrow.Item("KousyuNbr") = Int(row.Item("KousyuNbr").ToString()) + 1
                '階層
                If CDbl(row.Item("Indent").ToString()) < 6 Then
                    ' A row with an Indent below 6 moves two levels deeper, for example 1 becomes
                    ' 3 and 4 becomes 6. A row already at 6 or more keeps its level. A blank
                    ' Indent makes the CDbl test above throw before this line runs.
                    nrow.Item("Indent") = Int(row.Item("Indent").ToString()) + 2
                End If
                ' ImportRow adds a copy of nrow to data, with its values and row state. The
                ' summary rows added later go through SetUchiwakeDetailData instead.
                data.ImportRow(nrow)
            Next

            '機械経費
            Dim wKikaikeihiCost1 As New Dictionary(Of String, Decimal), wKikaikeihiCost2 As New Dictionary(Of String, Decimal)
            ' The Hashtables hold Object values. The pre-fill stores Integer 0, and the later
            ' loops store whatever CulcCommonTempExDisposal returns. Sums such as
            ' wExpenses1(wArea) + wKikaikeihiAmount1(wArea) below are therefore late-bound and
            ' depend on Option Strict being off.
            Dim wExpenses1 As New Hashtable, wExpenses2 As New Hashtable
            ' Keys "00" to "10" are pre-filled with 0 so that the per-area and total lookups below
            ' never miss. An area without a direct cost keeps 0.
            For i As Integer = 0 To 10
                ' ChangeStrings(i, 2) builds the keys in every pre-fill loop. All the dictionaries
                ' below therefore share the same eleven keys, and a lookup by wAreaCnt or "00"
                ' finds an entry as long as areaCnt is in range.
                Dim str As String = CommonDocumentPrint.ChangeStrings(i, 2)
                wExpenses1.Add(str, 0)
                wExpenses2.Add(str, 0)
            Next

            '直接工事費を保持
            Dim directConstructionCosts1 As New Dictionary(Of String, DocumentPrintEntity)
            ' Each key gets a fresh entity. Only OrderOrgan is set on it here, just before it is
            ' handed to CalcDisposalCosts. Entries for areas without a direct cost stay as they
            ' were created.
            Dim directConstructionCosts2 As New Dictionary(Of String, DocumentPrintEntity)
            '処分費
            Dim wKikaikeihiAmount1 As New Dictionary(Of String, Decimal), wKikaikeihiAmount2 As New Dictionary(Of String, Decimal)
            ' The disposal amounts are pre-filled in the same loop, so each key exists before the
            ' calculation loop assigns it. The field management and general management steps read
            ' these keys, and an area skipped here gives 0 to those steps.
            For i As Integer = 0 To 10
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim data1 = New DocumentPrintEntity
                directConstructionCosts1.Add(wArea, data1)
                Dim data2 = New DocumentPrintEntity
                directConstructionCosts2.Add(wArea, data2)
                wKikaikeihiAmount1.Add(wArea, 0)
                wKikaikeihiAmount2.Add(wArea, 0)
            Next
            ' ReplaceToWork loads area i's working values into the shared fields
            ' _directConstructionCosts1/2 and _commonTemporaryConstruction1/2. Every Calc call
            ' reads those fields, so each later loop calls ReplaceToWork again before calculating.
            ' Without that call, a loop would use whatever area was loaded last.
            For i As Integer = 1 To _workAreaCnt

                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                '工事費代価がある場合
                If Me._workAllChoku1(wArea) <> 0 Then
                    '作業クラスを実態クラスに変換する
                    ReplaceToWork(i, _directConstructionCosts1, _commonTemporaryConstruction1,
                              _workAllChoku1,
                              _dispExpensesDirect1, _dispExpensesCommon1)

                    ' CulcCommonTempExDisposal reads the area just loaded into
                    ' _directConstructionCosts1 and _commonTemporaryConstruction1, together with
                    ' the work kind from _initData. Its result is stored per area and passed again
                    ' as the last argument of CalcDisposalCosts two statements later.
                    wExpenses1(wArea) = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun,
                                                                                  _directConstructionCosts1,
                                                                                  _commonTemporaryConstruction1)
                    '地区の値を格納
                    directConstructionCosts1(wArea).OrderOrgan = _initData.OrderOrgan
                    '処分費
                    wKikaikeihiAmount1(wArea) = CommonDocumentPrint.CalcDisposalCosts(
                                                    directConstructionCosts1(wArea), _directConstructionCosts1,
                                                    _commonTemporaryConstruction1, wExpenses1(wArea))
                End If
                ' The change estimate (suffix 2) is calculated only when the change kind is
                ' selected. Otherwise every suffix-2 value stays 0 and prints through
                ' SetChangeItem.
                If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    ' The change pass hands the suffix-2 fields and lists to ReplaceToWork. The
                    ' change values are therefore worked out in a separate set of working fields
                    ' from the first estimate that was loaded just above.
                    ReplaceToWork(i, _directConstructionCosts2, _commonTemporaryConstruction2,
                              Me._workAllChoku2, Me._dispExpensesDirect2, Me._dispExpensesCommon2)

                    ' This line and CalcDisposalCosts run for the change estimate even when
                    ' _workAllChoku2 is 0 for the area, because only the change selection is
                    ' tested before this block.
                    wExpenses2(wArea) = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun,
                                                                                  _directConstructionCosts2,
                                                                                  _commonTemporaryConstruction2)
                    directConstructionCosts2(wArea).OrderOrgan = _initData.OrderOrgan
                    wKikaikeihiAmount2(wArea) = CommonDocumentPrint.CalcDisposalCosts(
                                                    directConstructionCosts2(wArea), _directConstructionCosts2,
                                                    _commonTemporaryConstruction2, wExpenses2(wArea))
                End If
            Next

            '機械経費
            Dim kikaikeihi1 As New Dictionary(Of String, DocumentPrintEntity)
            Dim kikaikeihi2 As New Dictionary(Of String, DocumentPrintEntity)
            Dim kikaikeihiCosts1 As New Dictionary(Of String, Decimal)
            Dim kikaikeihiCosts2 As New Dictionary(Of String, Decimal)
            ' Each of the four dictionaries gets its eleven keys here, including wKikaikeihiCost1
            ' and wKikaikeihiCost2, which were declared earlier. The next loop adds into their
            ' "00" entries, and the loop after it reads those entries.
            For i1 As Integer = 0 To 10
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i1, 2)
                Dim wData As New DocumentPrintEntity
                kikaikeihi1.Add(wArea, wData)
                Dim wData2 As New DocumentPrintEntity
                kikaikeihi2.Add(wArea, wData2)

                kikaikeihiCosts1.Add(wArea, 0)
                kikaikeihiCosts2.Add(wArea, 0)
                wKikaikeihiCost1.Add(wArea, 0)
                wKikaikeihiCost2.Add(wArea, 0)
            Next
            ' This is the first pass of the machine-cost rate step. It only gathers each area's
            ' target amount and the "00" total. No rate is calculated until every area has been
            ' added.
            For i As Integer = 1 To Me._workAreaCnt
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                ' The change entity is marked 2 for every area, whether or not the change kind is
                ' selected.
                kikaikeihi2(wArea).FirstOrChange = 2
                '工事費代価がある場合
                If Me._workAllChoku1(wArea) <> 0 Then
                    ' The rate target is common temporary excluding disposal plus disposal cost,
                    ' for example 400,000 + 100,000 = 500,000. Each area's value is also added
                    ' into "00" for the second pass.
                    wKikaikeihiCost1(wArea) = wExpenses1(wArea) + wKikaikeihiAmount1(wArea)
                    ' Both target fields get the same amount. CalcExpenseRatio in the next loop
                    ' receives this entity, and its result is read back from Costs.
                    kikaikeihi1(wArea).TargetAmountForMoney = wKikaikeihiCost1(wArea)
                    kikaikeihi1(wArea).TargetAmountForRate = wKikaikeihiCost1(wArea)
                    wKikaikeihiCost1("00") = wKikaikeihiCost1("00") + wKikaikeihiCost1(wArea)
                End If
                If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    '工事費代価がある場合
                    If Me._workAllChoku2(wArea) <> 0 Then
                        ' The change target is built the same way from the change values, for
                        ' example 450,000 + 100,000 = 550,000, and is added into
                        ' wKikaikeihiCost2("00").
                        wKikaikeihiCost2(wArea) = wExpenses2(wArea) + wKikaikeihiAmount2(wArea)
                        kikaikeihi2(wArea).TargetAmountForMoney = wKikaikeihiCost2(wArea)
                        kikaikeihi2(wArea).TargetAmountForRate = wKikaikeihiCost2(wArea)
                        wKikaikeihiCost2("00") = wKikaikeihiCost2("00") + wKikaikeihiCost2(wArea)
                    End If
                End If
            Next

            For i As Integer = 1 To Me._workAreaCnt
                '工事費代価がある場合
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                If Me._workAllChoku1(wArea) <> 0 Then
                    ' FirstOrChange on the area record is set to 1 right before the call because
                    ' CalcExpenseRatio receives that record. It is set to 2 for the change call
                    ' below. Near the end, all areas are set back to the saved value.
                    _workExpensesBasic(wArea).FirstOrChange = 1
                    ' CalcExpenseRatio receives the "00" total as well as the area's own entity.
                    ' That total is complete only after the previous loop has added up every
                    ' area's target amount, so the two loops cannot be merged into one. The same
                    ' two-pass pattern is used for kinds "4", "2" and "3" below.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(wArea), kikaikeihi1(wArea), "1",
                                                        wKikaikeihiCost1("00"), 0)
                    ' Costs is read right after the call, so the amount used later is whatever
                    ' CalcExpenseRatio left in the entity. It is added into kikaikeihiCosts1("00")
                    ' only for areas that reached the call.
                    kikaikeihiCosts1(wArea) = kikaikeihi1(wArea).Costs
                    kikaikeihiCosts1("00") = kikaikeihiCosts1("00") + kikaikeihiCosts1(wArea)
                End If
                ' The change pass at kind "1" uses wKikaikeihiCost2("00"), the total of the change
                ' targets only. The first estimate and the change estimate are therefore rated
                ' against separate totals.
                If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    '工事費代価がある場合
                    If Me._workAllChoku2(wArea) <> 0 Then
                        _workExpensesBasic(wArea).FirstOrChange = 2
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(wArea), kikaikeihi2(wArea), "1",
                                                            wKikaikeihiCost2("00"), 0)
                        kikaikeihiCosts2(wArea) = kikaikeihi2(wArea).Costs
                        kikaikeihiCosts2("00") = kikaikeihiCosts2("00") + kikaikeihiCosts2(wArea)
                    End If
                End If
            Next

            'イメージアップ
            Dim kikaikeihi_Syobunhi1 As New Dictionary(Of String, DocumentPrintEntity)
            Dim kikaikeihi_Syobunhi2 As New Dictionary(Of String, DocumentPrintEntity)
            Dim wSyobunhiAmount1 As New Dictionary(Of String, Decimal)
            Dim wSyobunhiAmount2 As New Dictionary(Of String, Decimal)
            Dim unchinCosts1 As New Dictionary(Of String, Decimal)
            Dim unchinCosts2 As New Dictionary(Of String, Decimal)
            Dim rateUnchinCosts1 As New Dictionary(Of String, Decimal)
            Dim rateUnchinCosts2 As New Dictionary(Of String, Decimal)

            ' Each of the image-up dictionaries gets the same eleven keys as in the earlier steps.
            ' In the second pass, unchinCosts receives Costs and rateUnchinCosts receives
            ' RateAssignment.
            For i1 As Integer = 0 To 10
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i1, 2)
                Dim wData As New DocumentPrintEntity

                kikaikeihi_Syobunhi1.Add(wArea, wData)
                Dim wData2 As New DocumentPrintEntity
                kikaikeihi_Syobunhi2.Add(wArea, wData2)

                wSyobunhiAmount1.Add(wArea, 0)
                wSyobunhiAmount2.Add(wArea, 0)
                unchinCosts1.Add(wArea, 0)
                unchinCosts2.Add(wArea, 0)
                rateUnchinCosts1.Add(wArea, 0)
                rateUnchinCosts2.Add(wArea, 0)
            Next
            ' This is the first pass of the image-up step. Each qualifying area is reloaded with
            ' ReplaceToWork because CalcImageUpCostsTargetAmount reads the shared working fields.
            ' Whatever area an earlier loop loaded last is not necessarily the one needed here.
            For i As Integer = 1 To Me._workAreaCnt
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                '工事費代価がある場合
                If Me._workAllChoku1(wArea) <> 0 And _workExpensesBasic(wArea).ImageUp > "0" Then
                    '作業クラスを実態クラスに変換する

                    ReplaceToWork(i, _directConstructionCosts1, _commonTemporaryConstruction1,
                              _workAllChoku1,
                              _dispExpensesDirect1, _dispExpensesCommon1)
                    ' WorkKubun, TypeNbr, OrderOrgan and ImageUpForWaterAndSewage are copied from
                    ' the area record onto the entity because CalcImageUpCostsTargetAmount is
                    ' given the entity, not the record. The condition above uses And, so both
                    ' tests run. ImageUp > "0" is a string comparison: "1" passes and "0" does
                    ' not.
                    kikaikeihi_Syobunhi1(wArea).WorkKubun = _workExpensesBasic(wArea).WorkKubun.ToString
                    kikaikeihi_Syobunhi1(wArea).TypeNbr = _workExpensesBasic(wArea).TypeNbr.ToString
                    kikaikeihi_Syobunhi1(wArea).OrderOrgan = _workExpensesBasic(wArea).OrderOrgan.ToString
                    kikaikeihi_Syobunhi1(wArea).ImageUpForWaterAndSewage =
                    _workExpensesBasic(wArea).ImageUpForWaterAndSewage

                    ' The image-up target is gathered only for areas with a direct cost and an
                    ' ImageUp setting. Its costs print as 現場環境改善費（率計上） from unchinCosts.
                    wSyobunhiAmount1(wArea) = CommonDocumentPrint.CalcImageUpCostsTargetAmount(
                                                    kikaikeihi_Syobunhi1(wArea), _directConstructionCosts1,
                                                    _commonTemporaryConstruction1)

                    ' Both target fields get the area's image-up target. The area's amount is also
                    ' added to the "00" total that the second pass hands to CalcExpenseRatio.
                    kikaikeihi_Syobunhi1(wArea).TargetAmountForMoney = wSyobunhiAmount1(wArea)
                    kikaikeihi_Syobunhi1(wArea).TargetAmountForRate = wSyobunhiAmount1(wArea)
                    wSyobunhiAmount1("00") = wSyobunhiAmount1("00") + wSyobunhiAmount1(wArea)
                End If
                'イメージアップがある場合
                If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    '工事費代価がある場合
                    If Me._workAllChoku2(wArea) <> 0 Then
                        ' The change pass tests ImageUp <> "0" here, while the change branch of
                        ' the second pass tests ImageUp > "0". For a value such as "1", both tests
                        ' agree.
                        If _workExpensesBasic(wArea).ImageUp <> "0" Then
                            ReplaceToWork(i, _directConstructionCosts2, _commonTemporaryConstruction2,
                                          Me._workAllChoku2, Me._dispExpensesDirect2, Me._dispExpensesCommon2)
                            kikaikeihi_Syobunhi2(wArea).WorkKubun = _workExpensesBasic(wArea).WorkKubun.ToString
                            kikaikeihi_Syobunhi2(wArea).TypeNbr = _workExpensesBasic(wArea).TypeNbr.ToString
                            kikaikeihi_Syobunhi2(wArea).OrderOrgan = _workExpensesBasic(wArea).OrderOrgan.ToString
                            kikaikeihi_Syobunhi2(wArea).ImageUpForWaterAndSewage =
                        _workExpensesBasic(wArea).ImageUpForWaterAndSewage

                            wSyobunhiAmount2(wArea) = CommonDocumentPrint.CalcImageUpCostsTargetAmount(
                                                            kikaikeihi_Syobunhi2(wArea), _directConstructionCosts2,
                                                            _commonTemporaryConstruction2)

                            kikaikeihi_Syobunhi2(wArea).TargetAmountForMoney = wSyobunhiAmount2(wArea)
                            kikaikeihi_Syobunhi2(wArea).TargetAmountForRate = wSyobunhiAmount2(wArea)
                            wSyobunhiAmount2("00") = wSyobunhiAmount2("00") + wSyobunhiAmount2(wArea)
                        End If
                    End If
                End If
            Next
            ' This is the second pass of the image-up step, at kind "4", using the
            ' wSyobunhiAmount1("00") total from the first pass. It has to stay after that loop for
            ' the same reason as the machine-cost step.
            For i As Integer = 1 To Me._workAreaCnt
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                If Me._workAllChoku1(wArea) <> 0 And _workExpensesBasic(wArea).ImageUp > "0" Then
                    _workExpensesBasic(wArea).FirstOrChange = 1
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(wArea), kikaikeihi_Syobunhi1(wArea),
                                                        "4", wSyobunhiAmount1("00"), 0)
                    ' Costs goes into unchinCosts, which feeds both the common temporary total and
                    ' the 現場環境改善費（率計上） row. RateAssignment is kept separately per area.
                    unchinCosts1(wArea) = kikaikeihi_Syobunhi1(wArea).Costs
                    rateUnchinCosts1(wArea) = kikaikeihi_Syobunhi1(wArea).RateAssignment
                    unchinCosts1("00") = unchinCosts1("00") + unchinCosts1(wArea)
                End If
                'イメージアップがある場合
                If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    If Me._workAllChoku2(wArea) <> 0 Then
                        If _workExpensesBasic(wArea).ImageUp > "0" Then
                            ' FirstOrChange 2 on the area record marks this call as the change
                            ' estimate. The next area's first-estimate call sets its own record to
                            ' 1.
                            _workExpensesBasic(wArea).FirstOrChange = 2
                            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(wArea), kikaikeihi_Syobunhi2(wArea),
                                                                "4", wSyobunhiAmount2("00"), 0)
                            unchinCosts2(wArea) = kikaikeihi_Syobunhi2(wArea).Costs
                            rateUnchinCosts2(wArea) = kikaikeihi_Syobunhi2(wArea).RateAssignment
                            unchinCosts2("00") = unchinCosts2("00") + unchinCosts2(wArea)
                        End If
                    End If
                End If
            Next
            '共通仮設費計算
            Dim commonTemporaryTotal1 As New Dictionary(Of String, Decimal)
            Dim commonTemporaryTotal2 As New Dictionary(Of String, Decimal)

            For i As Integer = 0 To 10
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                commonTemporaryTotal1.Add(wArea, 0)
                commonTemporaryTotal2.Add(wArea, 0)
            Next
            ' The common temporary total is calculated for both estimates in every area, without
            ' checking the change selection or whether there is a direct cost. It adds E11 and F11
            ' of the loaded area to the rate-based and image-up costs, for example 100 + 50 + 30 +
            ' 20 = 200.
            For i As Integer = 1 To Me._workAreaCnt
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                ' Both estimates are reloaded for every area in this loop. After it ends, the
                ' working fields of each estimate hold the last area, _workAreaCnt.
                ReplaceToWork(i, _directConstructionCosts1, _commonTemporaryConstruction1,
                      _workAllChoku1,
                      _dispExpensesDirect1, _dispExpensesCommon1)

                ' _commonTemporaryConstruction1 is indexed by a column letter and a row string.
                ' Cells E11 and F11 of the loaded area are added to kikaikeihiCosts1 and
                ' unchinCosts1 for the same area. Areas skipped by the earlier steps add 0 for
                ' those two parts.
                commonTemporaryTotal1(wArea) = _commonTemporaryConstruction1("E", "11") _
                                               + _commonTemporaryConstruction1("F", "11") _
                                               + kikaikeihiCosts1(wArea) _
                                               + unchinCosts1(wArea)
                ' The Console output below only traces the sums and changes no value.
                Console.WriteLine("(国) G9=E11+F11+G5+G8  " & commonTemporaryTotal1(wArea) & " = " _
                                  & _commonTemporaryConstruction1("E", "11") & " + " _
                                  & _commonTemporaryConstruction1("F", "11") & " + " _
                                  & kikaikeihiCosts1(wArea) & " + " _
                                  & unchinCosts1(wArea))

                ' The "00" entry sums the per-area totals, so per-area totals of 200 and 300 give
                ' 500.
                commonTemporaryTotal1("00") = commonTemporaryTotal1("00") + commonTemporaryTotal1(wArea)

                ReplaceToWork(i, _directConstructionCosts2, _commonTemporaryConstruction2,
                      Me._workAllChoku2, Me._dispExpensesDirect2, Me._dispExpensesCommon2)
                ' When the change kind is not selected, kikaikeihiCosts2 and unchinCosts2 are
                ' still 0, so this total is only E11 + F11 from the change working fields.
                commonTemporaryTotal2(wArea) = _commonTemporaryConstruction2("E", "11") _
                                               + _commonTemporaryConstruction2("F", "11") _
                                               + kikaikeihiCosts2(wArea) _
                                               + unchinCosts2(wArea)
                ' commonTemporaryTotal2("00") includes every area up to _workAreaCnt, because this
                ' loop does not skip areas that have no direct cost.
                commonTemporaryTotal2("00") = commonTemporaryTotal2("00") + commonTemporaryTotal2(wArea)


                Console.WriteLine("共通仮設費計 ( " & wArea & " ) " & commonTemporaryTotal2(wArea) & " = " _
                                  & _commonTemporaryConstruction2("E", "11") & " + " _
                                  & _commonTemporaryConstruction2("F", "11") & " + " _
                                  & kikaikeihiCosts2(wArea) & " + " _
                                  & unchinCosts2(wArea))
            Next


            Dim constructionCosts1 As New Dictionary(Of String, Decimal)
            Dim constructionCosts2 As New Dictionary(Of String, Decimal)


            '純工事費
            For i As Integer = 0 To 10
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                constructionCosts1.Add(wArea, 0)
                constructionCosts2.Add(wArea, 0)
            Next

            ' Both estimates are summed for every area here. An area with no direct cost still
            ' adds its common temporary total to "00".
            For i As Integer = 1 To Me._workAreaCnt
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                ' Net construction cost is the direct cost plus the common temporary total, for
                ' example 1,000,000 + 200,000 = 1,200,000.
                constructionCosts1(wArea) = _workAllChoku1(wArea) + commonTemporaryTotal1(wArea)
                constructionCosts1("00") = constructionCosts1("00") + constructionCosts1(wArea)
                ' The change net cost is built for every area without checking the change
                ' selection. With no change values, it is _workAllChoku2 plus the change common
                ' temporary total from the previous loop.
                constructionCosts2(wArea) = _workAllChoku2(wArea) + commonTemporaryTotal2(wArea)
                constructionCosts2("00") = constructionCosts2("00") + constructionCosts2(wArea)

            Next

            '現場管理費
            Dim fieldOverheadExpenses1 As New Dictionary(Of String, DocumentPrintEntity)
            Dim fieldOverheadExpenses2 As New Dictionary(Of String, DocumentPrintEntity)
            Dim fieldOverheadTargetAmount1 As New Dictionary(Of String, Decimal)
            Dim fieldOverheadTargetAmount2 As New Dictionary(Of String, Decimal)
            Dim fieldOverheadCosts1 As New Dictionary(Of String, Decimal)
            Dim fieldOverheadCosts2 As New Dictionary(Of String, Decimal)
            Dim fieldOverheadRate1 As New Dictionary(Of String, Decimal)
            Dim fieldOverheadRate2 As New Dictionary(Of String, Decimal)

            For i As Integer = 0 To 10
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim fieldOverheadData As New DocumentPrintEntity
                fieldOverheadExpenses1.Add(wArea, fieldOverheadData)
                Dim fieldOverheadData2 As New DocumentPrintEntity
                fieldOverheadExpenses2.Add(wArea, fieldOverheadData2)
                fieldOverheadTargetAmount1.Add(wArea, 0)
                fieldOverheadTargetAmount2.Add(wArea, 0)
                fieldOverheadCosts1.Add(wArea, 0)
                fieldOverheadCosts2.Add(wArea, 0)
                fieldOverheadRate1.Add(wArea, 0)
                fieldOverheadRate2.Add(wArea, 0)
            Next
            ' This is the first pass of the field management step. It gathers per-area target
            ' amounts and their "00" total, and the second pass at kind "2" follows below.
            For i As Integer = 1 To Me._workAreaCnt
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                '工事費代価がある場合
                If Me._workAllChoku1(wArea) <> 0 Then
                    ReplaceToWork(i, _directConstructionCosts1, _commonTemporaryConstruction1,
                              _workAllChoku1,
                              _dispExpensesDirect1, _dispExpensesCommon1)
                    ' The field management target receives the disposal amount and the net
                    ' construction cost of the same area and estimate. Nothing is passed for the
                    ' last argument.
                    fieldOverheadTargetAmount1(wArea) = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun,
                                                            wKikaikeihiAmount1(wArea), constructionCosts1(wArea),
                                                            _directConstructionCosts1, _commonTemporaryConstruction1, Nothing)
                    ' As in the other steps, the target is written into both the money target and
                    ' the rate target of the area's entity before the rate call.
                    fieldOverheadExpenses1(wArea).TargetAmountForMoney = fieldOverheadTargetAmount1(wArea)
                    fieldOverheadExpenses1(wArea).TargetAmountForRate = fieldOverheadTargetAmount1(wArea)
                    fieldOverheadTargetAmount1("00") = fieldOverheadTargetAmount1("00") + fieldOverheadTargetAmount1(wArea)
                End If
                If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    '工事費代価がある場合
                    If Me._workAllChoku2(wArea) <> 0 Then
                        ReplaceToWork(i, _directConstructionCosts2, _commonTemporaryConstruction2,
                                  Me._workAllChoku2, Me._dispExpensesDirect2, Me._dispExpensesCommon2)
                        ' Only the change entity gets FirstOrChange 2 here. The first-estimate
                        ' entity keeps whatever a new DocumentPrintEntity holds.
                        fieldOverheadExpenses2(wArea).FirstOrChange = 2
                        ' The change target uses wKikaikeihiAmount2, which is 0 unless the
                        ' disposal pass ran for the change estimate, together with
                        ' constructionCosts2 from the net cost loop.
                        fieldOverheadTargetAmount2(wArea) = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun,
                                                                wKikaikeihiAmount2(wArea), constructionCosts2(wArea),
                                                                _directConstructionCosts2, _commonTemporaryConstruction2, Nothing)
                        fieldOverheadExpenses2(wArea).TargetAmountForMoney = fieldOverheadTargetAmount2(wArea)
                        fieldOverheadExpenses2(wArea).TargetAmountForRate = fieldOverheadTargetAmount2(wArea)
                        fieldOverheadTargetAmount2("00") = fieldOverheadTargetAmount2("00") + fieldOverheadTargetAmount2(wArea)
                    End If
                End If
            Next


            ' This is the second pass of field management. Areas are chosen by _workAllChoku1
            ' alone, as in the first pass, so an area skipped there is also skipped here and keeps
            ' a cost of 0.
            For i As Integer = 1 To Me._workAreaCnt
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                If _workAllChoku1(wArea) <> 0 Then
                    _workExpensesBasic(wArea).FirstOrChange = 1
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(wArea), fieldOverheadExpenses1(wArea), "2",
                                                        fieldOverheadTargetAmount1("00"), 0)
                    '項目の補正金額
                    fieldOverheadRate1(wArea) = fieldOverheadExpenses1(wArea).RateAssignment
                    ' The cost is added into fieldOverheadCosts1("00"). The construction cost loop
                    ' below builds its own "00" total from the per-area costs, not from this
                    ' entry.
                    fieldOverheadCosts1(wArea) = fieldOverheadExpenses1(wArea).Costs

                    fieldOverheadCosts1("00") = fieldOverheadCosts1("00") + fieldOverheadCosts1(wArea)
                End If
                If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    '工事費代価がある場合
                    If Me._workAllChoku2(wArea) <> 0 Then
                        _workExpensesBasic(wArea).FirstOrChange = 2
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(wArea), fieldOverheadExpenses2(wArea), "2",
                                                            fieldOverheadTargetAmount2("00"), 0)
                        '項目の補正金額
                        fieldOverheadRate2(wArea) = fieldOverheadExpenses2(wArea).RateAssignment
                        ' For the change estimate, the rate is added into "00" and the cost is
                        ' kept per area. KoujihiKei2 below uses the per-area cost.
                        fieldOverheadCosts2(wArea) = fieldOverheadExpenses2(wArea).Costs
                        fieldOverheadRate2("00") = fieldOverheadRate2("00") + fieldOverheadRate2(wArea)
                    End If
                End If
            Next
            '工事原価
            Dim KoujihiKei1 As New Dictionary(Of String, Decimal)
            Dim KoujihiKei2 As New Dictionary(Of String, Decimal)
            For i1 As Integer = 0 To 10
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i1, 2)
                KoujihiKei1.Add(wArea, 0)
                KoujihiKei2.Add(wArea, 0)
            Next
            For i As Integer = 1 To Me._workAreaCnt
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                ' Construction cost is net construction cost plus field management cost, for
                ' example 1,200,000 + 300,000 = 1,500,000.
                KoujihiKei1(wArea) = constructionCosts1(wArea) + fieldOverheadCosts1(wArea)
                ' KoujihiKei1("00") is the value that whole-project mode prints under area 1 and
                ' hands to IPankanrihikeisan.
                KoujihiKei1("00") = KoujihiKei1("00") + KoujihiKei1(wArea)

                ' The change construction cost is built the same way for every area, for example
                ' 1,150,000 + 290,000 = 1,440,000.
                KoujihiKei2(wArea) = constructionCosts2(wArea) + fieldOverheadCosts2(wArea)
                KoujihiKei2("00") = KoujihiKei2("00") + KoujihiKei2(wArea)

                ' These two WriteLine calls only trace the sums. They take the field management
                ' cost from the entity's Costs, which matches the value added above for areas that
                ' were calculated.
                Console.WriteLine("工事原価1 ( " & wArea & " ) " & KoujihiKei1(wArea) & " = " _
                                  & constructionCosts1(wArea) & " + " _
                                  & fieldOverheadExpenses1(wArea).Costs)
                Console.WriteLine("工事原価2 ( " & wArea & " ) " & KoujihiKei2(wArea) & " = " _
                                  & constructionCosts2(wArea) & " + " _
                                  & fieldOverheadExpenses2(wArea).Costs)
            Next

            '一般管理費の対象額
            Dim KoujiKakaku1 As New Dictionary(Of String, DocumentPrintEntity)
            Dim KoujiKakaku2 As New Dictionary(Of String, DocumentPrintEntity)
            Dim KoujiKakakuCostsAmount1 As New Dictionary(Of String, Decimal)
            Dim KoujiKakakuCostsAmount2 As New Dictionary(Of String, Decimal)
            Dim kokyouKasetsuhiAmount1 As New Dictionary(Of String, Decimal)
            Dim kokyouKasetsuhiAmount2 As New Dictionary(Of String, Decimal)

            ' KoujiKakaku entities are created for every key. KoujiKakaku1("00") must exist for
            ' GetTotalIpankanrihi in whole-project mode, and KoujiKakaku1(wArea).Costs must be
            ' readable in per-area mode.
            For i As Integer = 0 To 10
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim koujiKakakuData As New DocumentPrintEntity
                KoujiKakaku1.Add(wArea, koujiKakakuData)
                Dim koujiKakakuData2 As New DocumentPrintEntity
                KoujiKakaku2.Add(wArea, koujiKakakuData2)
                KoujiKakakuCostsAmount1.Add(wArea, 0)
                KoujiKakakuCostsAmount2.Add(wArea, 0)
                kokyouKasetsuhiAmount1.Add(wArea, 0)
                kokyouKasetsuhiAmount2.Add(wArea, 0)
            Next

            ' The general management target is calculated per area only when the first digit of
            ' OrderOrgan is 1. In the other mode, KoujiKakaku entries stay empty until
            ' GetTotalIpankanrihi fills "00" below.
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' This is the first pass of the general management step in per-area mode. The
                ' target comes from the area's construction cost, the reloaded working fields and
                ' the area's disposal amount.
                For i As Integer = 1 To Me._workAreaCnt
                    Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    '工事費代価がある場合
                    If Me._workAllChoku1(wArea) <> 0 Then
                        ReplaceToWork(i, _directConstructionCosts1, _commonTemporaryConstruction1,
                                  _workAllChoku1,
                                  _dispExpensesDirect1, _dispExpensesCommon1)
                        ' For example, with a KoujihiKei1 of 1,500,000 for the area, the returned
                        ' target is stored in KoujiKakakuCostsAmount1 and on the entity. It is
                        ' also added into the "00" total that the kind "3" call below uses.
                        KoujiKakakuCostsAmount1(wArea) = CommonDocumentPrint.CalcGeneralManagementCostAmount(
                                                            KoujihiKei1(wArea), _directConstructionCosts1,
                                                            _commonTemporaryConstruction1, wKikaikeihiAmount1(wArea))
                        KoujiKakaku1(wArea).TargetAmountForMoney = KoujiKakakuCostsAmount1(wArea)
                        KoujiKakaku1(wArea).TargetAmountForRate = KoujiKakakuCostsAmount1(wArea)
                        KoujiKakakuCostsAmount1("00") = KoujiKakakuCostsAmount1("00") + KoujiKakakuCostsAmount1(wArea)
                    End If
                    If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                        '工事費代価がある場合
                        If Me._workAllChoku2(wArea) <> 0 Then
                            ' The change target reloads the area's change values, because the
                            ' reload just above used the suffix-1 fields.
                            ReplaceToWork(i, _directConstructionCosts2, _commonTemporaryConstruction2,
                                      Me._workAllChoku2, Me._dispExpensesDirect2, Me._dispExpensesCommon2)
                            KoujiKakakuCostsAmount2(wArea) = CommonDocumentPrint.CalcGeneralManagementCostAmount(
                                                                KoujihiKei2(wArea), _directConstructionCosts2,
                                                                _commonTemporaryConstruction2, wKikaikeihiAmount2(wArea))
                            KoujiKakaku2(wArea).TargetAmountForMoney = KoujiKakakuCostsAmount2(wArea)
                            KoujiKakaku2(wArea).TargetAmountForRate = KoujiKakakuCostsAmount2(wArea)
                            KoujiKakakuCostsAmount2("00") = KoujiKakakuCostsAmount2("00") + KoujiKakakuCostsAmount2(wArea)
                        End If
                    End If
                Next
            End If

            '契約保証費
            Dim contractIndemnifyName1 As New Dictionary(Of String, String)
            Dim contractIndemnifyRate1 As New Dictionary(Of String, Decimal)
            Dim contractIndemnifyCostTargetAmount1 As New Dictionary(Of String, Decimal)
            Dim generalManagementCostCulcAfter1 As New Dictionary(Of String, Decimal)
            Dim constructionPrice1 As New Dictionary(Of String, Decimal)
            Dim contractIndemnifyName2 As New Dictionary(Of String, String)
            Dim contractIndemnifyRate2 As New Dictionary(Of String, Decimal)
            Dim contractIndemnifyCostTargetAmount2 As New Dictionary(Of String, Decimal)
            Dim generalManagementCostCulcAfter2 As New Dictionary(Of String, Decimal)
            Dim constructionPrice2 As New Dictionary(Of String, Decimal)

            ' Names default to an empty string and amounts to 0 for all eleven keys. The rows
            ' below therefore print 0 for an area that was never calculated.
            For i As Integer = 0 To 10

                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                contractIndemnifyName1.Add(wArea, "")
                contractIndemnifyRate1.Add(wArea, 0)
                contractIndemnifyCostTargetAmount1.Add(wArea, 0)
                generalManagementCostCulcAfter1.Add(wArea, 0)
                constructionPrice1.Add(wArea, 0)

                contractIndemnifyName2.Add(wArea, "")
                contractIndemnifyRate2.Add(wArea, 0)
                contractIndemnifyCostTargetAmount2.Add(wArea, 0)
                generalManagementCostCulcAfter2.Add(wArea, 0)
                constructionPrice2.Add(wArea, 0)
            Next

            ' Per-area mode works out the guarantee cost, the general management cost and the
            ' construction price separately for each area with a direct cost. The Else branch
            ' works them out once for the whole project.
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                For i As Integer = 1 To Me._workAreaCnt
                    Dim wArea As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    '工事費代価がある場合
                    If Me._workAllChoku1(wArea) <> 0 Then
                        Me._workExpensesBasic(wArea).FirstOrChange = 1
                        ' Kind "3" uses the KoujiKakakuCostsAmount1("00") total from the first
                        ' pass, so this loop must run after the loop above.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(wArea), KoujiKakaku1(wArea), "3",
                                                            KoujiKakakuCostsAmount1("00"), 0)
                        ' Name and rate are cleared before GetHosyohi so that values from an
                        ' earlier area are not carried into this one.
                        contractIndemnifyName1(wArea) = ""
                        contractIndemnifyRate1(wArea) = 0
                        ' GetHosyohi receives the area record, the area's general management
                        ' target, the cleared rate and name, and the connection name. The amount
                        ' it returns is stored here.
                        contractIndemnifyCostTargetAmount1(wArea) = CommonDocumentPrint.GetHosyohi(
                                                        _workExpensesBasic(wArea), KoujiKakakuCostsAmount1(wArea), contractIndemnifyRate1(wArea),
                                                        contractIndemnifyName1(wArea), Me.DatabaseConnectionName)

                        '一般管理費の算出
                        CommonDocumentPrint.IPankanrihikeisan(
                                                            _workExpensesBasic(wArea),
                                                            KoujihiKei1(wArea),
                                                            KoujiKakaku1(wArea).Costs,
                                                            contractIndemnifyCostTargetAmount1(wArea),
                                                            generalManagementCostCulcAfter1(wArea),
                                                            constructionPrice1(wArea), 0, ikkatuCost1(i))
                        ' Nothing else in this method assigns generalManagementCostCulcAfter1 or
                        ' constructionPrice1 per area, so their values come only from the
                        ' IPankanrihikeisan call above. That call also receives ikkatuCost1(i),
                        ' which is 0 for every area except areaCnt, the only index the copy loop
                        ' fills in this mode.
                        contractIndemnifyCostTargetAmount1("00") = contractIndemnifyCostTargetAmount1("00") +
                                                            contractIndemnifyCostTargetAmount1(wArea)
                        generalManagementCostCulcAfter1("00") = generalManagementCostCulcAfter1("00") +
                                                            generalManagementCostCulcAfter1(wArea)
                        constructionPrice1("00") = constructionPrice1("00") + constructionPrice1(wArea)
                    End If
                    If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                        '工事費代価がある場合
                        If Me._workAllChoku2(wArea) <> 0 Then
                            _workExpensesBasic(wArea).FirstOrChange = 2
                            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(wArea), KoujiKakaku2(wArea), "3",
                                                                KoujiKakakuCostsAmount2("00"), 0)
                            contractIndemnifyName2(wArea) = ""
                            contractIndemnifyRate2(wArea) = 0
                            contractIndemnifyCostTargetAmount2(wArea) =
                            CommonDocumentPrint.GetHosyohi(_workExpensesBasic(wArea), KoujiKakakuCostsAmount2(wArea),
                                                           contractIndemnifyRate2(wArea), contractIndemnifyName2(wArea), Me.DatabaseConnectionName)
                            CommonDocumentPrint.IPankanrihikeisan(
                                                                _workExpensesBasic(wArea),
                                                                KoujihiKei2(wArea),
                                                                KoujiKakaku2(wArea).Costs,
                                                                contractIndemnifyCostTargetAmount2(wArea),
                                                                generalManagementCostCulcAfter2(wArea),
                                                                constructionPrice2(wArea), 0, ikkatuCost2(i))
                            contractIndemnifyCostTargetAmount2("00") = contractIndemnifyCostTargetAmount2("00") +
                                                                contractIndemnifyCostTargetAmount2(wArea)
                            generalManagementCostCulcAfter2("00") = generalManagementCostCulcAfter2("00") +
                                                                    generalManagementCostCulcAfter2(wArea)
                            constructionPrice2("00") = constructionPrice2("00") + constructionPrice2(wArea)

                        End If
                    End If
                    ' These lines trace the first-estimate values for each area in the loop. Areas
                    ' skipped above print an empty name and zeros.
                    Console.WriteLine("補償名 contractIndemnifyName1( " & wArea & " ) = " & contractIndemnifyName1(wArea))
                    Console.WriteLine("契約補償費率 contractIndemnifyRate1( " & wArea & " ) = " & contractIndemnifyRate1(wArea))
                    Console.WriteLine("契約補償費 contractIndemnifyCostTargetAmount1( " & wArea & " ) " & contractIndemnifyCostTargetAmount1(wArea))
                    Console.WriteLine("一般管理費補正後金額 generalManagementCostCulcAfter1( " & wArea & " ) " & generalManagementCostCulcAfter1(wArea))
                    Console.WriteLine("工事価格 ConstructionPrice1( " & wArea & " ) = " & constructionPrice1(wArea))
                Next
            Else
                '産業廃棄物フラグで工種を指定　00 + 01 {本体}
                If Me._workAllChoku1("00") > 0 Then
                    ' The first estimate is calculated only when the "00" direct cost is positive;
                    ' a zero or negative total leaves every "00" result at 0. Area 0 is loaded
                    ' into the un-suffixed fields, and _workAllChoku is set from _workAllChoku1,
                    ' before GetTotalIpankanrihi is called.
                    ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction,
                          _workAllChoku1, _dispExpensesDirect1, _dispExpensesCommon1)
                    Me._workAllChoku = Me._workAllChoku1
                    Me._workExpensesBasic("00").FirstOrChange = 1
                    ' GetTotalIpankanrihi receives KoujiKakaku1("00") and the "00" guarantee
                    ' amount, rate and name. IPankanrihikeisan is called after it and reads
                    ' KoujiKakaku1("00").Costs together with ikkatuCost1(0).
                    GetTotalIpankanrihi(KoujiKakaku1("00"), contractIndemnifyCostTargetAmount1("00"), contractIndemnifyRate1("00"), contractIndemnifyName1("00"))
                    CommonDocumentPrint.IPankanrihikeisan(
                                                                _workExpensesBasic("00"),
                                                                KoujihiKei1("00"),
                                                                KoujiKakaku1("00").Costs,
                                                                contractIndemnifyCostTargetAmount1("00"),
                                                                generalManagementCostCulcAfter1("00"),
                                                                constructionPrice1("00"), 0, ikkatuCost1(0))
                End If

                If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                    ' The change pass runs when either estimate has a positive whole-project
                    ' direct cost.
                    If Me._workAllChoku1("00") + Me._workAllChoku2("00") > 0 Then
                        ' The change pass repeats the same sequence with _workAllChoku2 and
                        ' FirstOrChange 2. It writes into the suffix-2 "00" entries and uses
                        ' ikkatuCost2(0).
                        ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction,
                             Me._workAllChoku2, Me._dispExpensesDirect2, Me._dispExpensesCommon2)
                        Me._workAllChoku = Me._workAllChoku2
                        Me._workExpensesBasic("00").FirstOrChange = 2

                        GetTotalIpankanrihi(KoujiKakaku2("00"), contractIndemnifyCostTargetAmount2("00"), contractIndemnifyRate2("00"), contractIndemnifyName2("00"))

                        CommonDocumentPrint.IPankanrihikeisan(
                                                                _workExpensesBasic("00"),
                                                                KoujihiKei2("00"),
                                                                KoujiKakaku2("00").Costs,
                                                                contractIndemnifyCostTargetAmount2("00"),
                                                                generalManagementCostCulcAfter2("00"),
                                                                constructionPrice2("00"), 0, ikkatuCost2(0))
                    End If
                End If

                ' In this mode only the first-estimate "00" values are traced.
                Console.WriteLine("補償名 contractIndemnifyName1( 00 ) = " & contractIndemnifyName1("00"))
                Console.WriteLine("契約補償費率 contractIndemnifyRate1( 00 ) = " & contractIndemnifyRate1("00"))
                Console.WriteLine("契約補償費 contractIndemnifyCostTargetAmount1( 00 ) " & contractIndemnifyCostTargetAmount1("00"))
                Console.WriteLine("一般管理費補正後金額 generalManagementCostCulcAfter1( 00 ) " & generalManagementCostCulcAfter1("00"))
                Console.WriteLine("工事価格 ConstructionPrice1( 00 ) = " & constructionPrice1("00"))
            End If

            ' Every area gets back the FirstOrChange that area areaCnt had on entry, not its own
            ' earlier value.
            For i1 As Integer = 1 To Me._workAreaCnt
                Dim wArea As String = CommonDocumentPrint.ChangeStrings(i1, 2)
                Me._workExpensesBasic(wArea).FirstOrChange = wFirstOrChange
            Next

            Me._workExpensesBasic("00").FirstOrChange = Me._workExpensesBasic("01").FirstOrChange
            Me._workExpensesBasic("00").FirstOrChange = 1
            '■経費詳細(現説あり)-----------------------------------------------------------------------------------------
            '内訳データに小計などを登録する
            '共通仮設費
            If Me._workAllChoku1(wAreaCnt) <> 0 Then
                ' The first 共通仮設費 row is added only when the printed area has a first-estimate
                ' direct cost. Its Nbr is the fixed value _directConstructionDataCnt + 2, for
                ' example 22 when the count is 20. That is lower than the copied rows' 24 onward,
                ' even though this row is added after them, and wNbr does not change.
                With constructionDetail
                    .Indent = 1
                    '通し番号
                    .Nbr = _directConstructionDataCnt + 2
                    '項目
                    .KousyuNbr = 9
                    ' KousyuNbr is 9 on every summary row, while the copied rows carry their own
                    ' item numbers raised by one.
                    .Himoku1 = "共通仮設費"
                    .Himoku2 = ""
                    '仕様
                    .Himoku3 = ""
                    .Volume1 = 1.0
                    '単位
                    .Tani = "式"
                    .Tanka1 = ""
                    ' Kingaku1 receives the Decimal total, while Kingaku2 goes through
                    ' SetChangeItem as text.
                    .Kingaku1 = commonTemporaryTotal1(wAreaCnt)
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = SetChangeItem(CStr(commonTemporaryTotal2(wAreaCnt)))
                    .KeihiKbn = ""
                    '摘要１
                    .Tekiyo1 = ""
                    '摘要２
                    .Tekiyo2 = ""
                    '摘要３
                    .Tekiyo3 = ""
                End With
                ' SetUchiwakeDetailData receives the shared entity, data and areaCnt. The entity
                ' is refilled for the next row only after this call returns.
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            End If
            '共通仮設費(率計上分を除く)
            Dim commonTemporaryKingaku1 As Decimal =
                commonTemporaryTotal1(wAreaCnt) - kikaikeihiCosts1(wAreaCnt)
            ' Only the machine-cost rate part is subtracted, so the image-up cost stays inside.
            ' For example, a total of 200,000 that includes 50,000 of kikaikeihiCosts1 shows
            ' 150,000. For an area with no calculation, both results are 0 and the test below
            ' skips the row.
            Dim commonTemporaryKingaku2 As Decimal =
                commonTemporaryTotal2(wAreaCnt) - kikaikeihiCosts2(wAreaCnt)
            '金額がある場合
            If commonTemporaryKingaku1 <> 0 Or commonTemporaryKingaku2 <> 0 Then
                ' Unlike the row above, this one is added when either estimate has an amount. It
                ' takes the fixed number _directConstructionDataCnt + 3, the slot held back before
                ' the copied rows.
                With constructionDetail
                    .Indent = 2
                    '通し番号
                    .Nbr = _directConstructionDataCnt + 3
                    '項目
                    .KousyuNbr = 9
                    .Himoku1 = "共通仮設費"
                    .Himoku2 = ""
                    '仕様
                    .Himoku3 = ""
                    .Volume1 = 1.0
                    '単位
                    .Tani = "式"
                    .Tanka1 = ""
                    .Kingaku1 = commonTemporaryKingaku1
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = SetChangeItem(CStr(commonTemporaryKingaku2))
                    .KeihiKbn = ""
                    '摘要１
                    .Tekiyo1 = ""
                    '摘要２
                    .Tekiyo2 = ""
                    '摘要３
                    .Tekiyo3 = ""
                End With
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            End If

            ' This row is shown when either estimate has an image-up cost, even if the other
            ' estimate has none.
            If kikaikeihi_Syobunhi1(wAreaCnt).Costs + kikaikeihi_Syobunhi2(wAreaCnt).Costs <> 0 Then
                ' From here on, each added row takes the next wNbr, so the numbering continues
                ' directly after the last copied detail row.
                wNbr = wNbr + 1
                With constructionDetail
                    ' The image-up row is indented one level deeper than the 共通仮設費 rows at indent
                    ' 2. Its amounts come from unchinCosts, which hold the same Costs that the
                    ' test above adds.
                    .Indent = 3
                    '通し番号
                    .Nbr = wNbr
                    '項目
                    .KousyuNbr = 9
                    .Himoku1 = "現場環境改善費（率計上）"
                    .Himoku2 = ""
                    '仕様
                    .Himoku3 = ""
                    .Volume1 = 1.0
                    '単位
                    .Tani = "式"
                    .Tanka1 = ""
                    .Kingaku1 = unchinCosts1(wAreaCnt)
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = SetChangeItem(CStr(unchinCosts2(wAreaCnt)))
                    .KeihiKbn = ""
                    '摘要１
                    .Tekiyo1 = ""
                    '摘要２
                    .Tekiyo2 = ""
                    '摘要３
                    .Tekiyo3 = ""
                End With
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            End If

            '共通仮設費（率計上）
            If Me._workAllChoku1(wAreaCnt) <> 0 Then
                ' The rate row depends only on the first-estimate direct cost. Its amounts are the
                ' kind "1" costs from the machine-cost step.
                wNbr = wNbr + 1
                With constructionDetail
                    .Indent = 2
                    '通し番号
                    .Nbr = wNbr
                    '項目
                    .KousyuNbr = 9
                    .Himoku1 = "共通仮設費（率計上）"
                    .Himoku2 = ""
                    '仕様
                    .Himoku3 = ""
                    .Volume1 = 1.0
                    '単位
                    .Tani = "式"
                    .Tanka1 = ""
                    .Kingaku1 = kikaikeihiCosts1(wAreaCnt)
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = SetChangeItem(CStr(kikaikeihiCosts2(wAreaCnt)))
                    .KeihiKbn = ""
                    '摘要１
                    .Tekiyo1 = ""
                    '摘要２
                    .Tekiyo2 = ""
                    '摘要３
                    .Tekiyo3 = ""
                End With
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            End If
            '純工事費
            If Me._workAllChoku1(wAreaCnt) <> 0 Then
                ' The net construction cost row is shown only when the first estimate has a direct
                ' cost.
                wNbr = wNbr + 1
                With constructionDetail
                    If _reportKbn = 3 Then
                        .Indent = 1
                    Else
                        .Indent = 1
                    End If
                    '通し番号
                    .Nbr = wNbr
                    '項目
                    .KousyuNbr = 9
                    .Himoku1 = "純工事費"
                    .Himoku2 = ""
                    '仕様
                    .Himoku3 = ""
                    .Volume1 = 1.0
                    '単位
                    .Tani = "式"
                    .Tanka1 = ""
                    ' Kingaku1 shows constructionCosts1 for the printed area, which is the direct
                    ' cost plus the common temporary total, for example 1,200,000.
                    .Kingaku1 = constructionCosts1(wAreaCnt)
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = SetChangeItem(CStr(constructionCosts2(wAreaCnt)))
                    .KeihiKbn = ""
                    '摘要１
                    .Tekiyo1 = ""
                    '摘要２
                    .Tekiyo2 = ""
                    '摘要３
                    .Tekiyo3 = ""
                End With
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            End If
            '現場管理費
            If Me._workAllChoku1(wAreaCnt) + Me._workAllChoku2(wAreaCnt) <> 0 Then
                ' The field management row and the 工事原価 row below test the sum of both direct
                ' costs, so an area that has only a change direct cost still shows them.
                wNbr = wNbr + 1
                With constructionDetail
                    .Indent = 2
                    '通し番号
                    .Nbr = wNbr
                    '項目
                    .KousyuNbr = 9
                    .Himoku1 = "現場管理費"
                    .Himoku2 = ""
                    '仕様
                    .Himoku3 = ""
                    .Volume1 = 1.0
                    '単位
                    .Tani = "式"
                    .Tanka1 = ""
                    .Kingaku1 = fieldOverheadCosts1(wAreaCnt)
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = SetChangeItem(CStr(fieldOverheadCosts2(wAreaCnt)))
                    .KeihiKbn = ""
                    '摘要１
                    .Tekiyo1 = ""
                    '摘要２
                    .Tekiyo2 = ""
                    '摘要３
                    .Tekiyo3 = ""
                End With
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            End If

            '工事原価
            Dim wKoujigenka1 As String = String.Empty
            ' wKoujigenka1 and wKoujigenka2 are Strings. The Decimal totals are converted to text
            ' under the current culture when assigned, and are handed to Kingaku1 and
            ' SetChangeItem as text.
            Dim wKoujigenka2 As String = String.Empty


            ' In the other mode, area 1 shows the whole-project "00" amount and other areas show
            ' their own.
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' Per-area mode always takes the printed area's own construction cost.
                wKoujigenka1 = KoujihiKei1(wAreaCnt)
                wKoujigenka2 = KoujihiKei2(wAreaCnt)
            Else
                ' With two areas, area 1 shows KoujihiKei1("00"), the sum of both areas, for
                ' example 1,500,000 + 800,000 = 2,300,000, while area 2 shows its own 800,000.
                If areaCnt = 1 Then
                    wKoujigenka1 = KoujihiKei1("00")
                    wKoujigenka2 = KoujihiKei2("00")
                Else
                    wKoujigenka1 = KoujihiKei1(wAreaCnt)
                    wKoujigenka2 = KoujihiKei2(wAreaCnt)
                End If
            End If

            If Me._workAllChoku1(wAreaCnt) + Me._workAllChoku2(wAreaCnt) <> 0 Then
                wNbr = wNbr + 1
                With constructionDetail
                    If _reportKbn = 3 Then
                        .Indent = 1
                    Else
                        .Indent = 1
                    End If
                    '通し番号
                    .Nbr = wNbr
                    '項目
                    .KousyuNbr = 9
                    .Himoku1 = "工事原価"
                    .Himoku2 = ""
                    '仕様
                    .Himoku3 = ""
                    .Volume1 = 1.0
                    '単位
                    .Tani = "式"

                    .Tanka1 = ""
                    .Kingaku1 = wKoujigenka1
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = SetChangeItem(wKoujigenka2)
                    .KeihiKbn = ""
                    '摘要１
                    .Tekiyo1 = ""
                    '摘要２
                    .Tekiyo2 = ""
                    '摘要３
                    .Tekiyo3 = ""
                End With
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            End If

            '一般管理費等
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' In per-area mode the row is general management plus the contract guarantee, for
                ' example 150,000 + 20,000 = 170,000. It is shown when either estimate of the area
                ' has a direct cost.
                If Me._workAllChoku1(wAreaCnt) <> 0 OrElse Me._workAllChoku2(wAreaCnt) <> 0 Then
                    wNbr = wNbr + 1
                    With constructionDetail
                        .Indent = 2
                        '通し番号
                        .Nbr = wNbr
                        '項目
                        .KousyuNbr = 9
                        .Himoku1 = "一般管理費等"
                        .Himoku2 = ""
                        '仕様
                        .Himoku3 = ""
                        .Volume1 = 1.0
                        '単位
                        .Tani = "式"
                        .Tanka1 = ""
                        .Kingaku1 = generalManagementCostCulcAfter1(wAreaCnt) _
                        + contractIndemnifyCostTargetAmount1(wAreaCnt)
                        .Volume2 = ""
                        .Tanka2 = ""
                        .Kingaku2 = SetChangeItem(CStr(generalManagementCostCulcAfter2(wAreaCnt) +
                                                                    contractIndemnifyCostTargetAmount2(wAreaCnt)))
                        .KeihiKbn = ""
                        '摘要１
                        .Tekiyo1 = ""
                        '摘要２
                        .Tekiyo2 = ""
                        '摘要３
                        .Tekiyo3 = ""
                    End With
                    SetUchiwakeDetailData(constructionDetail, data, areaCnt)
                End If
            Else
                ' Whole-project mode adds this row only under area 1, with the "00" totals, and
                ' does not check any direct cost.
                If areaCnt = 1 Then
                    wNbr = wNbr + 1
                    With constructionDetail
                        .Indent = 2
                        '通し番号
                        .Nbr = wNbr
                        '項目
                        .KousyuNbr = 9
                        .Himoku1 = "一般管理費等"
                        .Himoku2 = ""
                        '仕様
                        .Himoku3 = ""
                        .Volume1 = 1.0
                        '単位
                        .Tani = "式"
                        .Tanka1 = ""
                        .Kingaku1 = generalManagementCostCulcAfter1("00") _
                        + contractIndemnifyCostTargetAmount1("00")
                        .Volume2 = ""
                        .Tanka2 = ""
                        .Kingaku2 = SetChangeItem(CStr(generalManagementCostCulcAfter2("00") +
                                                                    contractIndemnifyCostTargetAmount2("00")))
                        .KeihiKbn = ""
                        '摘要１
                        .Tekiyo1 = ""
                        '摘要２
                        .Tekiyo2 = ""
                        '摘要３
                        .Tekiyo3 = ""
                    End With
                    SetUchiwakeDetailData(constructionDetail, data, areaCnt)
                End If
            End If

            '一括計上価格
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' In per-area mode only index areaCnt can be non-zero. The row is named 一括計上価格
                ' whichever of the two phrases matched in the copy loop.
                If ikkatuCost1(areaCnt) <> 0 OrElse ikkatuCost2(areaCnt) <> 0 Then
                    wNbr = wNbr + 1
                    With constructionDetail
                        .Indent = 2
                        '通し番号
                        .Nbr = wNbr
                        '項目
                        .KousyuNbr = 9
                        .Himoku1 = "一括計上価格"
                        .Himoku2 = ""
                        '仕様
                        .Himoku3 = ""
                        .Volume1 = 1.0
                        '単位
                        .Tani = "式"
                        .Tanka1 = ""
                        .Kingaku1 = ikkatuCost1(areaCnt)
                        .Volume2 = ""
                        .Tanka2 = ""
                        .Kingaku2 = SetChangeItem((CStr(ikkatuCost2(areaCnt))))
                        .KeihiKbn = ""
                        '摘要１
                        .Tekiyo1 = ""
                        '摘要２
                        .Tekiyo2 = ""
                        '摘要３
                        .Tekiyo3 = ""
                    End With
                    SetUchiwakeDetailData(constructionDetail, data, areaCnt)
                End If

            Else
                If areaCnt = 1 Then
                    ' In whole-project mode the held amount sits at index 0. It is printed only
                    ' under area 1, with the name 業務委託料, whichever phrase matched.
                    If ikkatuCost1(0) <> 0 OrElse ikkatuCost2(0) <> 0 Then
                        wNbr = wNbr + 1
                        With constructionDetail
                            .Indent = 2
                            '通し番号
                            .Nbr = wNbr
                            '項目
                            .KousyuNbr = 9
                            .Himoku1 = "業務委託料"
                            .Himoku2 = ""
                            '仕様
                            .Himoku3 = ""
                            .Volume1 = 1.0
                            '単位
                            .Tani = "式"
                            .Tanka1 = ""
                            .Kingaku1 = ikkatuCost1(0)
                            .Volume2 = ""
                            .Tanka2 = ""
                            .Kingaku2 = SetChangeItem((CStr(ikkatuCost2(0))))
                            .KeihiKbn = ""
                            '摘要１
                            .Tekiyo1 = ""
                            '摘要２
                            .Tekiyo2 = ""
                            '摘要３
                            .Tekiyo3 = ""
                        End With
                        SetUchiwakeDetailData(constructionDetail, data, areaCnt)
                    End If
                End If
            End If

            '工事価格
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' In per-area mode the price row is added for every printed area, whether or not
                ' the area has a direct cost.
                wNbr = wNbr + 1
                With constructionDetail
                    If _reportKbn = 3 Then
                        .Indent = 1
                    Else
                        .Indent = 1
                    End If
                    '通し番号
                    .Nbr = wNbr
                    '項目
                    .KousyuNbr = 9
                    .Himoku1 = "工事価格"
                    .Himoku2 = ""
                    '仕様
                    .Himoku3 = ""
                    .Volume1 = 1.0
                    '単位
                    .Tani = "式"
                    .Tanka1 = ""
                    .Kingaku1 = constructionPrice1(wAreaCnt)
                    .Volume2 = ""
                    .Tanka2 = ""
                    .Kingaku2 = CStr(constructionPrice2(wAreaCnt))
                    .KeihiKbn = ""
                    '摘要１
                    .Tekiyo1 = ""
                    '摘要２
                    .Tekiyo2 = ""
                    '摘要３
                    .Tekiyo3 = ""
                End With
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            Else
                If areaCnt = 1 Then
                    ' In whole-project mode only area 1 gets the price row, and it carries the
                    ' "00" totals.
                    wNbr = wNbr + 1
                    With constructionDetail
                        If _reportKbn = 3 Then
                            .Indent = 1
                        Else
                            ' In the other mode, the price row sits at indent 0 unless _reportKbn
                            ' is 3.
                            .Indent = 0
                        End If
                        '通し番号
                        .Nbr = wNbr
                        '項目
                        .KousyuNbr = 9
                        .Himoku1 = "工事価格"
                        .Himoku2 = ""
                        '仕様
                        .Himoku3 = ""
                        .Volume1 = 1.0
                        '単位
                        .Tani = "式"
                        .Tanka1 = ""
                        .Kingaku1 = constructionPrice1("00")
                        .Volume2 = ""
                        .Tanka2 = ""
                        .Kingaku2 = CStr(constructionPrice2("00"))
                        .KeihiKbn = ""
                        '摘要１
                        .Tekiyo1 = ""
                        '摘要２
                        .Tekiyo2 = ""
                        '摘要３
                        .Tekiyo3 = ""
                    End With
                    SetUchiwakeDetailData(constructionDetail, data, areaCnt)

                End If
            End If

            '消費税相当額
            Dim wShohizeisouto1 As Decimal = 0
            Dim wShohizeisouto2 As Decimal = 0
            ' Tax is price × ShohiZei / 100 before TC is applied, for example 1,000,000 × 10 / 100
            ' = 100,000. The rate always comes from the printed area's record, even when the price
            ' is the "00" total. CDec throws if ShohiZei is blank.
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' The product is divided by 100 before TC receives it, so a fraction can reach TC.
                ' For example, 1,234,567 × 8 / 100 = 98,765.36 is passed with a second argument of
                ' 1.
                wShohizeisouto1 = OriginalFunctions.TC((constructionPrice1(wAreaCnt) * CDec(Trim(_workExpensesBasic(wAreaCnt).ShohiZei))) / 100, 1)
                wShohizeisouto2 = OriginalFunctions.TC((constructionPrice2(wAreaCnt) * CDec(Trim(_workExpensesBasic(wAreaCnt).ShohiZei))) / 100, 1)
            Else
                wShohizeisouto1 = OriginalFunctions.TC((constructionPrice1("00") * CDec(Trim(_workExpensesBasic(wAreaCnt).ShohiZei))) / 100, 1)
                wShohizeisouto2 = OriginalFunctions.TC((constructionPrice2("00") * CDec(Trim(_workExpensesBasic(wAreaCnt).ShohiZei))) / 100, 1)
            End If

            ' The tax row takes the next wNbr whether or not it is added below. In whole-project
            ' mode, an area other than 1 still advances wNbr here.
            wNbr = wNbr + 1
            With constructionDetail
                .Indent = 1
                '通し番号
                .Nbr = wNbr
                '項目
                .KousyuNbr = 9
                .Himoku1 = "消費税相当額"
                .Himoku2 = ""
                '仕様
                .Himoku3 = ""
                .Volume1 = 1.0
                '単位
                .Tani = "式"
                .Tanka1 = ""
                .Kingaku1 = wShohizeisouto1
                .Volume2 = ""
                .Tanka2 = ""
                .Kingaku2 = SetChangeItem(CStr(wShohizeisouto2))
                .KeihiKbn = ""
                '摘要１
                .Tekiyo1 = ""
                '摘要２
                .Tekiyo2 = ""
                '摘要３
                .Tekiyo3 = ""
            End With
            ' The tax row is always built, but in the other mode it is added only under area 1.
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            Else
                If areaCnt = 1 Then
                    SetUchiwakeDetailData(constructionDetail, data, areaCnt)
                End If
            End If

            '工事費計
            Dim wKoujihikei1 As Decimal = 0
            Dim wKoujihikei2 As Decimal = 0
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                ' The total is price plus tax, for example 1,000,000 + 100,000 = 1,100,000.
                wKoujihikei1 = constructionPrice1(wAreaCnt) + wShohizeisouto1
                wKoujihikei2 = constructionPrice2(wAreaCnt) + wShohizeisouto2
            Else
                ' In whole-project mode the total uses the "00" price together with the tax worked
                ' out from that same price above.
                wKoujihikei1 = constructionPrice1("00") + wShohizeisouto1
                wKoujihikei2 = constructionPrice2("00") + wShohizeisouto2
            End If
            ' As with the tax row, this row is built and numbered for every area, and is added
            ' below only when the mode allows it.
            wNbr = wNbr + 1
            With constructionDetail
                .Indent = 1
                '通し番号
                .Nbr = wNbr
                '項目
                .KousyuNbr = 9
                .Himoku1 = "工事費計"
                .Himoku2 = ""
                '仕様
                .Himoku3 = ""
                .Volume1 = 1.0
                '単位
                .Tani = "式"
                .Tanka1 = ""
                .Kingaku1 = wKoujihikei1
                .Volume2 = ""
                .Tanka2 = ""
                .Kingaku2 = SetChangeItem((CStr(wKoujihikei2)))
                .KeihiKbn = ""
                '摘要１
                .Tekiyo1 = ""
                '摘要２
                .Tekiyo2 = ""
                '摘要３
                .Tekiyo3 = ""
            End With
            If CDbl(Me._workExpensesBasic("00").OrderOrgan.Substring(0, 1)) = 1 Then
                SetUchiwakeDetailData(constructionDetail, data, areaCnt)
            Else
                If areaCnt = 1 Then
                    SetUchiwakeDetailData(constructionDetail, data, areaCnt)
                End If
            End If

        Catch ex As DbException
            ' Only DbException is caught, logged through Logger.WriteError and thrown again. Other
            ' exceptions, such as the conversion failures from CDbl or CDec noted above, leave the
            ' method without being logged here.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region
End Class
End Namespace
