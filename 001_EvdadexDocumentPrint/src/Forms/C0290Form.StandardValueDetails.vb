Option Strict Off
Option Explicit On

Imports Tortalix.Standard.Controls.DataGridView
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation

Namespace Forms
    Partial Public Class C0290Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        ''' <summary>'標準値内訳データ作成
        ''' 
        ''' </summary>
        ''' <param name="reportCnt">ページ番号</param>
        Private Function MakeStandardValueDetailDataMain(ByVal reportCnt As Integer) As DataTable
            ' Builds one page of the standard-value breakdown. Rows run from direct costs per area
            ' down to the contract amount, and the table name ends in reportCnt so each page gets
            ' its own table. The name is passed to RemoveTable before any rows are added.
            Dim retDatatable As DataTable = New DataTable(SetTableName(2) & Temp & reportCnt)
            ' The name built above follows SetTableName(2) & Temp & reportCnt, the same pattern
            ' SetReportTable uses to look up its table-2 work table when its areaCnt equals
            ' reportCnt. RemoveTable gets that name before any column or row exists. The new table
            ' is not added to any DataSet in this method, so the caller decides where the returned
            ' table ends up.
            RemoveTable(retDatatable.TableName)
            ' This one entity is reused for every row. Each block must set Himoku1, Himoku2 and
            ' all six Hiritsu/Kingaku pairs before calling SetStandardValueDetailData, or the
            ' previous row's values are printed again.
            Dim returnData As New Entities.MergerEstimateEntity
            ' The three Print_Data locals are set together in each Select Case below.
            ' Print_DataName becomes Himoku2 of an item row. Print_DataKingaku becomes Hiritsu00
            ' on page one only; on page two the item rows leave Hiritsu00 blank.
            Dim Print_DataNo As String = String.Empty
            Dim Print_DataName As String = String.Empty
            Dim Print_DataKingaku As String = String.Empty
            ' Syouhizei and Genkakanrihi are filled only near the end, from KoujiKakaku2, for the
            ' 消費税 and 請負工事費 rows.
            Dim Syouhizei As Decimal
            Dim Genkakanrihi As Decimal

            ' expenseCode is the second index into _dispExpensesDirectT2 and
            ' _dispExpensesCommonT2. These are the same item keys SetWork1ToDisplay writes: "02"
            ' to "11" for direct items, and "20", "27", "25", "29", AllFTotalCode, "42", "53",
            ' "45", "49" and "14" for common ones.
            Dim expenseCode As String

            ' The Try covers the column setup, every dictionary lookup and every calculation. Any
            ' failure therefore ends the whole page, not just one row.
            Try
                ' Every value column is a string. Numbers and labels both go into the Hiritsu and
                ' Kingaku cells, and column pair 00 holds the total on page one.
                retDatatable.Columns.Add("Indent", GetType(Integer))
                ' Heading rows such as 直接工事費, 共通仮設費 and 純工事費 put their label in Himoku1 and leave
                ' Himoku2 blank. Item rows do the reverse and put the item name in Himoku2. 一般管理費
                ' and 契約保証費 fill both, using Himoku2 for the advance-payment rate text and the
                ' guarantee name.
                retDatatable.Columns.Add("Himoku1", GetType(String))
                retDatatable.Columns.Add("Himoku2", GetType(String))



                ' Column pair 00 is the all-area total. Page one fills it for most rows. On page
                ' two most rows leave it blank, except 工事価格 and 請負工事費, which ignore reportCnt and
                ' print their total on every page.
                retDatatable.Columns.Add("Hiritsu00", GetType(String))
                retDatatable.Columns.Add("Kingaku00", GetType(String))

                ' Pairs 01 to 05 are area columns. Page one maps them to areas "01" to "05" and
                ' page two to areas "06" to "10", so on page two an area lands in the column
                ' numbered five less. For example, area "08" goes to Hiritsu03/Kingaku03. An area
                ' above "10" has no column on either page.
                retDatatable.Columns.Add("Hiritsu01", GetType(String))
                retDatatable.Columns.Add("Kingaku01", GetType(String))
                retDatatable.Columns.Add("Hiritsu02", GetType(String))
                retDatatable.Columns.Add("Kingaku02", GetType(String))
                retDatatable.Columns.Add("Hiritsu03", GetType(String))
                retDatatable.Columns.Add("Kingaku03", GetType(String))
                retDatatable.Columns.Add("Hiritsu04", GetType(String))
                retDatatable.Columns.Add("Kingaku04", GetType(String))
                retDatatable.Columns.Add("Hiritsu05", GetType(String))
                retDatatable.Columns.Add("Kingaku05", GetType(String))


                'NEW直工計
                If reportCnt = 1 Then
                    ' Page one fills the direct-cost heading from _workAllChokuT2, using key "00"
                    ' for the total and "01" to "05" for the areas. SetWork1ToDisplay formats the
                    ' same per-area values into _dispExpensesDirectT2(kbn, "00"), which the row
                    ' tests below read.
                    returnData.Himoku1 = "直接工事費"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = _workAllChokuT2("00")
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = _workAllChokuT2("01")
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = _workAllChokuT2("02")
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = _workAllChokuT2("03")
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = _workAllChokuT2("04")
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = _workAllChokuT2("05")
                Else
                    ' Every reportCnt other than 1 takes this branch. A call with reportCnt 3
                    ' would print areas "06" to "10" again, in a table named with a 3.
                    returnData.Himoku1 = "直接工事費"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = _workAllChokuT2("06")
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = _workAllChokuT2("07")
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = _workAllChokuT2("08")
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = _workAllChokuT2("09")
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = _workAllChokuT2("10")
                End If
                ' The last argument of SetStandardValueDetailData changes from row to row. It is 0
                ' for this heading, 99 for every item row, and 1, 8, 2, 3, 4, 5, 16, 15 and 14 for
                ' the later headings and totals. That method decides what each number does, so
                ' keep each number with its row when moving or adding rows.
                SetStandardValueDetailData(returnData, retDatatable, 0)

                ' The row order follows the Case order, not the Keihi key order. For example, key
                ' "07" is printed before "05".
                For i As Integer = 5 To 14

                    ' Every Case below overwrites this value, so the "01" default is replaced on
                    ' each pass.
                    expenseCode = "01"
                    ' In this loop each Case passes the same key to _keihiList.Keihi and to
                    ' expenseCode. The printed name therefore always belongs to the amounts beside
                    ' it. For example, i = 8 prints the name and the amounts of key "07".
                    Select Case i
                        Case 5
                            Print_DataNo = "5"
                            Print_DataName = _keihiList.Keihi("02")
                            expenseCode = "02"
                            Print_DataKingaku = ""
                        Case 6
                            Print_DataNo = "6"
                            Print_DataName = _keihiList.Keihi("03")
                            expenseCode = "03"
                            Print_DataKingaku = ""
                        Case 7
                            Print_DataNo = "7"
                            Print_DataName = _keihiList.Keihi("04")
                            expenseCode = "04"
                            Print_DataKingaku = ""
                        Case 8
                            Print_DataNo = "8"
                            Print_DataName = _keihiList.Keihi("07")
                            expenseCode = "07"
                            Print_DataKingaku = ""
                        Case 9
                            Print_DataNo = "9"
                            Print_DataName = _keihiList.Keihi("05")
                            expenseCode = "05"
                            Print_DataKingaku = ""
                        Case 10
                            Print_DataNo = "10"
                            Print_DataName = _keihiList.Keihi("06")
                            expenseCode = "06"
                            Print_DataKingaku = ""
                        Case 11
                            Print_DataNo = "11"
                            Print_DataName = _keihiList.Keihi("08")
                            expenseCode = "08"
                            Print_DataKingaku = ""
                        Case 12
                            Print_DataNo = "12"
                            Print_DataName = _keihiList.Keihi("09")
                            expenseCode = "09"
                            Print_DataKingaku = ""
                        Case 13
                            Print_DataNo = "13"
                            Print_DataName = _keihiList.Keihi("10")
                            expenseCode = "10"
                            Print_DataKingaku = ""
                        Case 14
                            Print_DataNo = "14"
                            Print_DataName = _keihiList.Keihi("11")
                            expenseCode = "11"
                            Print_DataKingaku = ""
                        Case Else

                    End Select
                    ' The test uses the total column "00", not the column being printed, so both
                    ' pages show the same set of rows.
                    If _dispExpensesDirectT2("00", expenseCode) <> 0 Then
                        ' A row is shown when the total column is nonzero. An area's own cell can
                        ' still be zero or blank-looking, because each area value is printed as
                        ' stored in _dispExpensesDirectT2.
                        If reportCnt = 1 Then
                            returnData.Himoku1 = ""
                            returnData.Himoku2 = Print_DataName
                            returnData.Hiritsu00 = Print_DataKingaku
                            ' The total cell reads key "00", which SetWork1ToDisplay builds by
                            ' adding each area's figures into it. That method must have run for
                            ' each area before this page is built, or this cell will not match the
                            ' area cells beside it.
                            returnData.Kingaku00 = _dispExpensesDirectT2("00", expenseCode)
                            returnData.Hiritsu01 = ""
                            returnData.Kingaku01 = _dispExpensesDirectT2("01", expenseCode)
                            returnData.Hiritsu02 = ""
                            returnData.Kingaku02 = _dispExpensesDirectT2("02", expenseCode)
                            returnData.Hiritsu03 = ""
                            returnData.Kingaku03 = _dispExpensesDirectT2("03", expenseCode)
                            returnData.Hiritsu04 = ""
                            returnData.Kingaku04 = _dispExpensesDirectT2("04", expenseCode)
                            returnData.Hiritsu05 = ""
                            returnData.Kingaku05 = _dispExpensesDirectT2("05", expenseCode)
                        Else
                            returnData.Himoku1 = ""
                            returnData.Himoku2 = Print_DataName
                            returnData.Hiritsu00 = ""
                            returnData.Kingaku00 = ""
                            returnData.Hiritsu01 = ""
                            returnData.Kingaku01 = _dispExpensesDirectT2("06", expenseCode)
                            returnData.Hiritsu02 = ""
                            returnData.Kingaku02 = _dispExpensesDirectT2("07", expenseCode)
                            returnData.Hiritsu03 = ""
                            returnData.Kingaku03 = _dispExpensesDirectT2("08", expenseCode)
                            returnData.Hiritsu04 = ""
                            returnData.Kingaku04 = _dispExpensesDirectT2("09", expenseCode)
                            returnData.Hiritsu05 = ""
                            returnData.Kingaku05 = _dispExpensesDirectT2("10", expenseCode)
                        End If
                        ' 99 marks an item row. The common-item rows 15 to 23 further down use the
                        ' same value.
                        SetStandardValueDetailData(returnData, retDatatable, 99)
                    End If
                Next

                ' Each dictionary gets eleven keys, "00" to "10", so key "00" can hold a total
                ' beside up to ten areas. These hold the image-up target amounts from
                ' CulcCommonTempExDisposal. That target is half of the base for the common
                ' temporary cost, and each set's target is also passed to CalcDisposalCosts.
                Dim dicIPanCostTaisyougaku1 = New Dictionary(Of String, Entities.DocumentPrintEntity)         ''　施工エリア毎のイメージアップ費対象金額１
                Dim dicIPanCostTaisyougaku2 = New Dictionary(Of String, Entities.DocumentPrintEntity)         ''　施工エリア毎のイメージアップ費対象金額２
                Dim dicIPanCostTaisyougaku3 = New Dictionary(Of String, Entities.DocumentPrintEntity)         ''　施工エリア毎のイメージアップ費対象金額３

                'イメージアップ費項目の対象金額を算出
                For i As Integer = 0 To 10
                    ' Later code looks up literal keys such as "00", "05" and "10". Those lookups
                    ' work only because ChangeStrings(i, 2) gives the same two-digit text here.
                    ' The same call turns area numbers into keys in every area loop below.
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Dim dEntityT2 = New Entities.DocumentPrintEntity
                    Dim dEntityT1 = New Entities.DocumentPrintEntity
                    Dim dEntityS = New Entities.DocumentPrintEntity
                    ' Each dictionary gets its own new entity per key, so no entity is shared
                    ' between the T2, T1 and S1 sets.
                    dicIPanCostTaisyougaku2.Add(strIndex, dEntityT2)
                    dicIPanCostTaisyougaku1.Add(strIndex, dEntityT1)
                    dicIPanCostTaisyougaku3.Add(strIndex, dEntityS)
                Next

                ' These are the disposal-cost entities. The site-cost loop fills their
                ' TargetAmountForMoney per area. The 現場管理費 loop reads it again through
                ' Genbakanritaisyogaku, so that loop depends on this one having run first for the
                ' same areas.
                Dim dicGenPanKanriCost1 = New Dictionary(Of String, Entities.DocumentPrintEntity)         ''　施工エリア毎の現場管理費１
                Dim dicGenPanKanriCost2 = New Dictionary(Of String, Entities.DocumentPrintEntity)         ''　施工エリア毎の現場管理費２
                Dim dicGenPanKanriCost3 = New Dictionary(Of String, Entities.DocumentPrintEntity)         ''　施工エリア毎の現場管理費３

                For i As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Dim dEntityT2 = New Entities.DocumentPrintEntity
                    Dim dEntityT1 = New Entities.DocumentPrintEntity
                    Dim dEntityS = New Entities.DocumentPrintEntity
                    ' Dictionary suffixes do not follow the T1/T2 names. Sets 1/2/3 of
                    ' dicGenPanKanriCost and dicGenPanCost pair with T2/T1/S1.
                    ' dicIPanCostTaisyougaku, dicImageUpCosts, dicGenka, dicJyun and dicKouji pair
                    ' 2/1/3 with T2/T1/S1.
                    dicGenPanKanriCost1.Add(strIndex, dEntityT2)
                    dicGenPanKanriCost2.Add(strIndex, dEntityT1)
                    dicGenPanKanriCost3.Add(strIndex, dEntityS)
                Next

                ' These entities hold each area's common temporary cost. Their Costs feed the
                ' 共通仮設費率分 row and the dicPreHighRates sums, and their CostRate is shown as the
                ' rate of that row.
                Dim dicGenPanCost1 = New Dictionary(Of String, Entities.DocumentPrintEntity)         ''　施工エリア毎の現場管理費１
                Dim dicGenPanCost2 = New Dictionary(Of String, Entities.DocumentPrintEntity)         ''　施工エリア毎の現場管理費２
                Dim dicGenPanCost3 = New Dictionary(Of String, Entities.DocumentPrintEntity)         ''　施工エリア毎の現場管理費３

                For i As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Dim dEntityT2 = New Entities.DocumentPrintEntity
                    Dim dEntityT1 = New Entities.DocumentPrintEntity
                    Dim dEntityS = New Entities.DocumentPrintEntity
                    dicGenPanCost1.Add(strIndex, dEntityT2)
                    dicGenPanCost2.Add(strIndex, dEntityT1)
                    dicGenPanCost3.Add(strIndex, dEntityS)
                Next

                ' One pass per work area, keyed "01" up to _workAreaCnt. Every per-area dictionary
                ' holds only keys "00" to "10", so _workAreaCnt above 10 makes the lookups throw
                ' KeyNotFoundException.
                For iii As Integer = 1 To _workAreaCnt
                    ' Inside the area loops, i is the two-digit String key for iii. ReplaceToWork
                    ' takes the number iii, while every dictionary and display array here is
                    ' indexed by the key i.
                    Dim i As String = CommonDocumentPrint.ChangeStrings(iii, 2)
                    ' For an area, key "00" of _dispExpensesDirectT2 is the value
                    ' SetWork1ToDisplay takes from _workAllChokuT2(kbn). This test therefore asks
                    ' whether the area has any T2 direct cost. An area without one keeps the
                    ' untouched entities created above for this set.
                    If _dispExpensesDirectT2(i, "00") <> 0 Then
                        '間接工事費T2・T1
                        ' 施工エリアの仮設内訳を算出
                        _workExpensesBasic(i).FirstOrChange = "2"

                        ' ReplaceToWork for area iii has to run before any calculation below that
                        ' reads the arrays passed to it. Reordering these steps mixes one area's
                        ' or one set's figures into another.
                        ReplaceToWork(iii, _directConstructionCostsT2, _commonTemporaryConstructionT2, _workAllChokuT2, _dispExpensesDirectT2, _dispExpensesCommonT2)
                        'イメージアップ費対象金額（Ｔ）
                        dicIPanCostTaisyougaku2(i).TargetAmountForMoney =
                            CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCostsT2, _commonTemporaryConstructionT2)
                        '大目標の共通仮設処分費を求める

                        'シンプルなタイプなので　目的物引渡し時価をそのまま処分費の基礎にする。
                        dicGenPanKanriCost1(i).OrderOrgan = _initData.OrderOrgan
                        ' OrderOrgan and WorkKubun are copied from _initData onto the entity
                        ' before CalcDisposalCosts receives it. The call takes the entity itself,
                        ' not these two values.
                        dicGenPanKanriCost1(i).WorkKubun = _initData.WorkKubun
                        ' CalcDisposalCosts gets the image-up target computed just above, so that
                        ' statement must stay first. The T2 arrays passed to it hold area iii only
                        ' because ReplaceToWork ran at the top of this block.
                        dicGenPanKanriCost1(i).TargetAmountForMoney =
                            CommonDocumentPrint.CalcDisposalCosts(dicGenPanKanriCost1(i), _directConstructionCostsT2, _commonTemporaryConstructionT2, dicIPanCostTaisyougaku2(i).TargetAmountForMoney)

                        ' Console output only. Nothing in the table depends on it.
                        Console.WriteLine("(標) G1:" & dicIPanCostTaisyougaku2(i).TargetAmountForMoney & "G2:" & dicGenPanKanriCost1(i).TargetAmountForMoney)

                        ' The rate base is the image-up target plus the disposal-cost target.
                        ' Example: 1,000,000 + 200,000 = 1,200,000.
                        dicGenPanCost1(i).TargetAmountForMoney = dicIPanCostTaisyougaku2(i).TargetAmountForMoney + dicGenPanKanriCost1(i).TargetAmountForMoney

                        '計の場合のみ仮設内訳の場合のみ 見出し項目を算出

                        dicGenPanCost1(i).TargetAmountForRate = dicGenPanCost1(i).TargetAmountForMoney
                        ' After this call, the entity's Costs and RateAssignment are read by the
                        ' proportional step below and by the 共通仮設費率分 row.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(i), dicGenPanCost1(i), "1", dicGenPanCost1(i).TargetAmountForRate, 0)


                    End If
                    If _dispExpensesDirectT1(i, "00") <> 0 Then
                        'イメージアップ費対象金額（他）
                        '工事原価
                        _workExpensesBasic(i).FirstOrChange = "1"
                        ' The S1 pass must come before the T1 pass in this block, because the T1
                        ' cost is derived from the S1 cost at the end of the block.
                        ReplaceToWork(iii, _directConstructionCostsS1, _commonTemporaryConstructionS1, _workAllChokuS1, _dispExpensesDirectS1, _dispExpensesCommonS1)
                        'イメージアップ費対象金額（Ｔ）                        
                        dicIPanCostTaisyougaku3(i).TargetAmountForMoney =
                            CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCostsS1, _commonTemporaryConstructionS1)

                        '大目標の共通仮設処分費を求める
                        'シンプルなタイプなので　目的物引渡し時価をそのまま処分費の基礎にする。
                        dicGenPanKanriCost3(i).OrderOrgan = _initData.OrderOrgan
                        dicGenPanKanriCost3(i).WorkKubun = _initData.WorkKubun
                        dicGenPanKanriCost3(i).TargetAmountForMoney =
                            CommonDocumentPrint.CalcDisposalCosts(dicGenPanKanriCost3(i), _directConstructionCostsS1, _commonTemporaryConstructionS1, dicIPanCostTaisyougaku3(i).TargetAmountForMoney)

                        ' Only the S1 disposal entity gets its TargetAmountForMoney copied into
                        ' TargetAmountForRate. The T2 and T1 disposal entities get no
                        ' TargetAmountForRate in this method.
                        dicGenPanKanriCost3(i).TargetAmountForRate = dicGenPanKanriCost3(i).TargetAmountForMoney
                        Console.WriteLine("(標) G1:" & dicIPanCostTaisyougaku3(i).TargetAmountForMoney & "G2:" & dicGenPanKanriCost3(i).TargetAmountForMoney)

                        ' The S1 rate base is built the same way as the T2 one: image-up target
                        ' plus disposal target.
                        dicGenPanCost3(i).TargetAmountForMoney = dicIPanCostTaisyougaku3(i).TargetAmountForMoney + dicGenPanKanriCost3(i).TargetAmountForMoney

                        dicGenPanCost3(i).TargetAmountForRate = dicGenPanCost3(i).TargetAmountForMoney
                        ' This call sets the S1 Costs that the T1 pass, at the end of this block,
                        ' scales by _rakusatuRate.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(i), dicGenPanCost3(i), "1", dicGenPanCost3(i).TargetAmountForRate, 0)

                        ' FirstOrChange is already "1" from the start of the block. Setting it
                        ' again right before the T1 pass means the T1 calls start from "1",
                        ' whatever the S1 calls did to the entry.
                        _workExpensesBasic(i).FirstOrChange = "1"
                        ' This loads area iii into the T1 arrays. Until this call they still hold
                        ' whichever area's T1 figures were loaded last.
                        ReplaceToWork(iii, _directConstructionCostsT1, _commonTemporaryConstructionT1, _workAllChokuT1, _dispExpensesDirectT1, _dispExpensesCommonT1)
                        'イメージアップ費対象金額（Ｔ）                        
                        dicIPanCostTaisyougaku1(i).TargetAmountForMoney =
                            CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCostsT1, _commonTemporaryConstructionT1)

                        '大目標の共通仮設処分費を求める
                        'シンプルなタイプなので　目的物引渡し時価をそのまま処分費の基礎にする。
                        dicGenPanKanriCost2(i).OrderOrgan = _initData.OrderOrgan
                        dicGenPanKanriCost2(i).WorkKubun = _initData.WorkKubun
                        ' The T1 disposal target is given the T1 image-up target computed just
                        ' above, the same pairing used for T2 and S1.
                        dicGenPanKanriCost2(i).TargetAmountForMoney =
                            CommonDocumentPrint.CalcDisposalCosts(dicGenPanKanriCost2(i), _directConstructionCostsT1, _commonTemporaryConstructionT1, dicIPanCostTaisyougaku1(i).TargetAmountForMoney)

                        Console.WriteLine("(標) G1:" & dicIPanCostTaisyougaku1(i).TargetAmountForMoney & "G2:" & dicGenPanKanriCost2(i).TargetAmountForMoney)

                        ' The proportional step after this block reads this T1 base as denom.
                        dicGenPanCost2(i).TargetAmountForMoney = dicIPanCostTaisyougaku1(i).TargetAmountForMoney + dicGenPanKanriCost2(i).TargetAmountForMoney

                        dicGenPanCost2(i).TargetAmountForRate = dicGenPanCost2(i).TargetAmountForMoney
                        ' This call sets the T1 RateAssignment that the proportional step reads as
                        ' under.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(i), dicGenPanCost2(i), "1", dicGenPanCost2(i).TargetAmountForRate, 0)

                        ' Replaces the T1 cost that CalcExpenseRatio just set with the S1 cost ×
                        ' _rakusatuRate. This needs the S1 pass above to have run first. Int
                        ' floors, so 1,234,567 × 0.92 = 1,135,801.64 gives 1,135,801.
                        dicGenPanCost2(i).Costs = Int(dicGenPanCost3(i).Costs * _rakusatuRate)

                    End If
                    ' Runs only when the area has both T1 and T2 amounts. With T2 alone, the T2
                    ' cost stays as CalcExpenseRatio set it. With T1 alone, the T2 cost keeps the
                    ' value it was created with.
                    If _dispExpensesDirectT1(i, "00") <> 0 AndAlso _dispExpensesDirectT2(i, "00") <> 0 Then

                        ' big and top come from the T2 entity; small, denom and under come from
                        ' the T1 entity. small is already the S1 cost × _rakusatuRate from the T1
                        ' block, so the rescaled T2 area cost ultimately rests on the S1
                        ' calculation.
                        Dim big As Decimal = dicGenPanCost1(i).TargetAmountForMoney
                        Dim small As Decimal = dicGenPanCost2(i).Costs
                        Dim denom As Decimal = dicGenPanCost2(i).TargetAmountForMoney
                        Dim top As Decimal = dicGenPanCost1(i).RateAssignment
                        Dim under As Decimal = dicGenPanCost2(i).RateAssignment

                        ' Scales the T1 amount to T2: T2 target × (T1 cost ÷ T1 target) × (T2 rate
                        ' ÷ T1 rate), evaluated left to right in Decimal. Example: 2,000,000 ×
                        ' 90,000 ÷ 1,800,000 = 100,000; × 5.0 = 500,000; ÷ 4.5 = 111,111.11…, then
                        ' passed to TC with 1. A zero T1 target or T1 rate makes the Decimal
                        ' division throw, and the Catch below logs and rethrows it.
                        dicGenPanCost1(i).Costs = OriginalFunctions.TC(big * small / denom * top / under, 1)
                    End If
                    ' Key "00" is never calculated itself. It only collects the area costs added
                    ' here, and it is printed as the total column.
                    dicGenPanCost1("00").Costs += dicGenPanCost1(i).Costs
                Next


                'イメージアップ費項目の対象金額を算出
                Dim dicImageUpCosts2 = New Dictionary(Of String, Entities.DocumentPrintEntity)(10)
                Dim dicImageUpCosts1 = New Dictionary(Of String, Entities.DocumentPrintEntity)(10)
                Dim dicImageUpCosts3 = New Dictionary(Of String, Entities.DocumentPrintEntity)(10)

                For i As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Dim dEntityT2 = New Entities.DocumentPrintEntity
                    Dim dEntityT1 = New Entities.DocumentPrintEntity
                    Dim dEntityS = New Entities.DocumentPrintEntity
                    dicImageUpCosts2.Add(strIndex, dEntityT2)
                    dicImageUpCosts1.Add(strIndex, dEntityT1)
                    dicImageUpCosts3.Add(strIndex, dEntityS)
                Next

                ' ReplaceToWork runs again for every set, because the shared working arrays still
                ' hold whatever area and set the site-cost loop loaded last. Skipping it would let
                ' this loop read another area's figures.
                For iii As Integer = 1 To _workAreaCnt
                    Dim i As String = CommonDocumentPrint.ChangeStrings(iii, 2)

                    If _dispExpensesDirectT2(i, "00") <> 0 Then
                        ''間接工事費T2・T1
                        '' 施工エリアの仮設内訳を算出

                        _workExpensesBasic(i).FirstOrChange = "2"
                        ' This reloads area iii's T2 figures. The image-up target for the T2
                        ' entity is then taken from CalcImageUpCostsTargetAmount, which also gets
                        ' the entity, rather than from CulcCommonTempExDisposal as in the
                        ' site-cost loop.
                        ReplaceToWork(iii, _directConstructionCostsT2, _commonTemporaryConstructionT2, _workAllChokuT2, _dispExpensesDirectT2, _dispExpensesCommonT2)

                        ''工事原価
                        ''イメージアップ費対象金額（Ｔ）
                        dicImageUpCosts2(i).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(dicImageUpCosts2(i), _directConstructionCostsT2, _commonTemporaryConstructionT2)

                        '現場環境改善費
                        '計の場合のみ仮設内訳の場合のみ 見出し項目を算出
                        dicImageUpCosts2(i).TargetAmountForRate = dicImageUpCosts2(i).TargetAmountForMoney
                        ' The same CalcExpenseRatio is called with "1" for the site cost, "4" for
                        ' the image-up cost and "2" for 現場管理費. The mode string must match the
                        ' entity passed in.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(i), dicImageUpCosts2(i), "4", dicImageUpCosts2(i).TargetAmountForRate, 0)

                        '仮設内訳(総括を除く)の仮設の分類　No.10_イメージアップ(i, "00")費
                        '標準入力(Common)_仮設の分類[Basic_TypeNo=5]
                    End If
                    ' The order is the same S1-then-T1 order as in the site-cost loop.
                    ' dicImageUpCosts1(i).Costs at the end of the block needs the S1 Costs to be
                    ' set already.
                    If _dispExpensesDirectT1(i, "00") <> 0 Then


                        ''工事原価
                        ''間接工事費T2・T1
                        '' 施工エリアの仮設内訳を算出
                        _workExpensesBasic(i).FirstOrChange = "1"
                        ' This loads area iii's S1 figures. S1 and T1 are both calculated with
                        ' FirstOrChange "1".
                        ReplaceToWork(iii, _directConstructionCostsS1, _commonTemporaryConstructionS1, _workAllChokuS1, _dispExpensesDirectS1, _dispExpensesCommonS1)


                        ''イメージアップ費対象金額（Ｔ）
                        dicImageUpCosts3(i).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(dicImageUpCosts3(i), _directConstructionCostsS1, _commonTemporaryConstructionS1)

                        ''現場環境改善費
                        ''計の場合のみ仮設内訳の場合のみ 見出し項目を算出
                        dicImageUpCosts3(i).TargetAmountForRate = dicImageUpCosts3(i).TargetAmountForMoney
                        ' Mode "4" is the image-up calculation. Here it sets the S1 Costs that the
                        ' T1 cost is derived from.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(i), dicImageUpCosts3(i), "4", dicImageUpCosts3(i).TargetAmountForRate, 0)

                        '仮設内訳(総括を除く)の仮設の分類　No.10_イメージアップ(i, "00")費
                        '標準入力(Common)_仮設の分類[Basic_TypeNo=5]


                        _workExpensesBasic(i).FirstOrChange = "1"
                        ' This loads area iii's T1 figures for the T1 image-up target and rate
                        ' below.
                        ReplaceToWork(iii, _directConstructionCostsT1, _commonTemporaryConstructionT1, _workAllChokuT1, _dispExpensesDirectT1, _dispExpensesCommonT1)


                        '工事原価
                        'イメージアップ費対象金額（Ｔ）
                        dicImageUpCosts1(i).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(dicImageUpCosts1(i), _directConstructionCostsT1, _commonTemporaryConstructionT1)

                        '現場環境改善費
                        '計の場合のみ仮設内訳の場合のみ 見出し項目を算出
                        dicImageUpCosts1(i).TargetAmountForRate = dicImageUpCosts1(i).TargetAmountForMoney
                        ' This sets the T1 RateAssignment and relies on the T1 target set just
                        ' above. Both are read as under and denom by the proportional step. The
                        ' next statement then replaces the T1 Costs with the S1 Costs ×
                        ' _rakusatuRate, floored by Int.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(i), dicImageUpCosts1(i), "4", dicImageUpCosts1(i).TargetAmountForRate, 0)

                        '仮設内訳(総括を除く)の仮設の分類　No.10_イメージアップ(i, "00")費
                        '標準入力(Common)_仮設の分類[Basic_TypeNo=5]

                        dicImageUpCosts1(i).Costs = Int(dicImageUpCosts3(i).Costs * _rakusatuRate)


                    End If

                    ' Both T1 and T2 must be present for the T2 image-up cost to be rescaled. An
                    ' area with only T2 keeps the cost CalcExpenseRatio gave it, and that cost
                    ' goes straight into the total.
                    If _dispExpensesDirectT1(i, "00") <> 0 AndAlso _dispExpensesDirectT2(i, "00") <> 0 Then

                        ' The pairing is the same as before: big and top come from the T2 entity,
                        ' and small, denom and under from the T1 entity.
                        Dim big As Decimal = dicImageUpCosts2(i).TargetAmountForMoney
                        Dim small As Decimal = dicImageUpCosts1(i).Costs
                        Dim denom As Decimal = dicImageUpCosts1(i).TargetAmountForMoney
                        Dim top As Decimal = dicImageUpCosts2(i).RateAssignment
                        Dim under As Decimal = dicImageUpCosts1(i).RateAssignment

                        ' Same proportional formula as for dicGenPanCost1, applied to the image-up
                        ' cost. A zero T1 target or T1 rate throws in the same way.
                        dicImageUpCosts2(i).Costs = OriginalFunctions.TC(big * small / denom * top / under, 1)
                    End If

                    ' This "00" image-up total is printed as Kingaku00 of the image-up rate row.
                    ' dicPreHighRates2("00") does not read it; that total adds up its own per-area
                    ' sums.
                    dicImageUpCosts2("00").Costs += dicImageUpCosts2(i).Costs

                Next


                '共通仮設費前の高率分 積み上げ分の計算
                Dim dicPreHighRates2 = New Dictionary(Of String, Decimal)
                Dim dicPreHighRates1 = New Dictionary(Of String, Decimal)
                Dim dicPreHighRates3 = New Dictionary(Of String, Decimal)
                For i As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    dicPreHighRates2.Add(strIndex, 0)
                    dicPreHighRates1.Add(strIndex, 0)
                    dicPreHighRates3.Add(strIndex, 0)
                Next
                ' Areas above _workAreaCnt stay at zero in these dictionaries, so their area cells
                ' on the 共通仮設費 heading print 0 even though their keys exist.
                For ii As Integer = 1 To _workAreaCnt
                    Dim i As String = CommonDocumentPrint.ChangeStrings(ii, 2)
                    ' Example: 300,000 + 50,000 + 111,111 + 80,000 = 541,111. The "00" entry then
                    ' collects the sum of all areas.
                    dicPreHighRates2(i) _
                        = _dispExpensesCommonT2(i, "20") + _dispExpensesCommonT2(i, AllFTotalCode) + dicGenPanCost1(i).Costs + dicImageUpCosts2(i).Costs
                    ' The T1 sum uses dicGenPanCost2 and dicImageUpCosts1, the entities paired
                    ' with T1 in the loops above. Swapping one numeric suffix here would add
                    ' another set's cost into the T1 figure.
                    dicPreHighRates1(i) _
                       = _dispExpensesCommonT1(i, "20") + _dispExpensesCommonT1(i, AllFTotalCode) + dicGenPanCost2(i).Costs + dicImageUpCosts1(i).Costs
                    ' The S1 sum uses the third entity of each pairing, dicGenPanCost3 and
                    ' dicImageUpCosts3.
                    dicPreHighRates3(i) _
                      = _dispExpensesCommonS1(i, "20") + _dispExpensesCommonS1(i, AllFTotalCode) + dicGenPanCost3(i).Costs + dicImageUpCosts3(i).Costs
                    dicPreHighRates2("00") += dicPreHighRates2(i)
                    dicPreHighRates1("00") += dicPreHighRates1(i)
                    dicPreHighRates3("00") += dicPreHighRates3(i)
                Next

                ' Only the T2 set is printed. The T1 and S1 sums feed 純工事費 and the later totals.
                If reportCnt = 1 Then
                    ' The 共通仮設費 heading shows the sum from the loop above: items "20" and
                    ' AllFTotalCode plus the two rate-based costs. It is not the sum of the item
                    ' rows printed under it.
                    returnData.Himoku1 = "共通仮設費"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = dicPreHighRates2("00")
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = dicPreHighRates2("01")
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = dicPreHighRates2("02")
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = dicPreHighRates2("03")
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = dicPreHighRates2("04")
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = dicPreHighRates2("05")
                Else
                    returnData.Himoku1 = "共通仮設費"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = dicPreHighRates2("06")
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = dicPreHighRates2("07")
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = dicPreHighRates2("08")
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = dicPreHighRates2("09")
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = dicPreHighRates2("10")
                End If
                ' The same value 1 is used again for the 共通仮設費率分 row.
                SetStandardValueDetailData(returnData, retDatatable, 1)





                Dim i102 As Integer
                ' Row 24 uses the same item code "49" as row 23.
                For i102 = 15 To 24

                    expenseCode = "01"
                    ' Rows 15 to 19 each carry a label for page one's rate cell, 積上分 or 事業損失. Rows
                    ' 20 to 22 and 24 leave it blank, and row 23 carries その他.
                    Select Case i102
                        Case 15
                            Print_DataNo = "15"
                            ' Rows 15 and 19 take their names from _himokuList.n, and the others
                            ' from _keihiList.Keihi. Their keys "20" and AllFTotalCode are the two
                            ' amounts already summed into the 共通仮設費 heading, so they appear both
                            ' inside that total and as their own rows.
                            Print_DataName = _himokuList.n("6")
                            expenseCode = "20"
                            Print_DataKingaku = "積上分"
                        Case 16
                            Print_DataNo = "16"
                            Print_DataName = _keihiList.Keihi("07")
                            expenseCode = "27"
                            Print_DataKingaku = "事業損失"
                        Case 17
                            Print_DataNo = "17"
                            Print_DataName = _keihiList.Keihi("05")
                            expenseCode = "25"
                            Print_DataKingaku = "事業損失"
                        Case 18
                            Print_DataNo = "18"
                            Print_DataName = _keihiList.Keihi("09")
                            expenseCode = "29"
                            Print_DataKingaku = "事業損失"
                        Case 19
                            Print_DataNo = "19"
                            Print_DataName = _himokuList.n("F")
                            expenseCode = AllFTotalCode
                            Print_DataKingaku = "積上分"
                        Case 20
                            Print_DataNo = "20"
                            ' Substring(0, 3) throws ArgumentOutOfRangeException if this name is
                            ' shorter than three characters.
                            Print_DataName = _keihiList.Keihi("02").ToString().Substring(0, 3)
                            expenseCode = "42"
                            Print_DataKingaku = ""
                        Case 21
                            Print_DataNo = "21"
                            Print_DataName = _keihiList.Keihi("13")
                            expenseCode = "53"
                            Print_DataKingaku = ""
                        Case 22
                            Print_DataNo = "22"
                            Print_DataName = _keihiList.Keihi("05")
                            expenseCode = "45"
                            Print_DataKingaku = ""
                        Case 23
                            Print_DataNo = "23"
                            Print_DataName = _keihiList.Keihi("09")
                            expenseCode = "49"
                            Print_DataKingaku = "その他"
                        Case 24
                            Print_DataNo = "24"
                            Print_DataName = _keihiList.Keihi("14")
                            expenseCode = "49"
                            Print_DataKingaku = ""
                    End Select
                    ' Only items whose all-area total is nonzero get a row. An area column still
                    ' prints whatever _dispExpensesCommonT2 holds for that area, even zero.
                    If _dispExpensesCommonT2("00", expenseCode) <> 0 OrElse _dispExpensesCommonT2("00", expenseCode) <> 0 Then
                        If reportCnt = 1 Then
                            returnData.Himoku1 = ""
                            returnData.Himoku2 = Print_DataName
                            ' On page one, column 00's rate cell carries the label text (積上分,
                            ' 事業損失, その他), not a rate.
                            returnData.Hiritsu00 = Print_DataKingaku
                            ' On page two this cell is blank, so totals for the common items
                            ' appear only on page one.
                            returnData.Kingaku00 = _dispExpensesCommonT2("00", expenseCode)
                            returnData.Hiritsu01 = ""
                            returnData.Kingaku01 = _dispExpensesCommonT2("01", expenseCode)
                            returnData.Hiritsu02 = ""
                            returnData.Kingaku02 = _dispExpensesCommonT2("02", expenseCode)
                            returnData.Hiritsu03 = ""
                            returnData.Kingaku03 = _dispExpensesCommonT2("03", expenseCode)
                            returnData.Hiritsu04 = ""
                            returnData.Kingaku04 = _dispExpensesCommonT2("04", expenseCode)
                            returnData.Hiritsu05 = ""
                            returnData.Kingaku05 = _dispExpensesCommonT2("05", expenseCode)
                        Else
                            returnData.Himoku1 = ""
                            returnData.Himoku2 = Print_DataName
                            returnData.Hiritsu00 = ""
                            returnData.Kingaku00 = ""
                            returnData.Hiritsu01 = ""
                            returnData.Kingaku01 = _dispExpensesCommonT2("06", expenseCode)
                            returnData.Hiritsu02 = ""
                            returnData.Kingaku02 = _dispExpensesCommonT2("07", expenseCode)
                            returnData.Hiritsu03 = ""
                            returnData.Kingaku03 = _dispExpensesCommonT2("08", expenseCode)
                            returnData.Hiritsu04 = ""
                            returnData.Kingaku04 = _dispExpensesCommonT2("09", expenseCode)
                            returnData.Hiritsu05 = ""
                            returnData.Kingaku05 = _dispExpensesCommonT2("10", expenseCode)
                        End If
                        ' Row 24 fills returnData but is not added. The next block overwrites
                        ' every field, so nothing carries over.
                        If i102 <> 24 Then
                            SetStandardValueDetailData(returnData, retDatatable, 99)
                        End If

                    End If
                Next




                If reportCnt = 1 Then
                    returnData.Himoku1 = ""
                    ' On page one the label depends on WorkKubun and TypeNbr of the total entry.
                    ' Page two always prints 現場環境改善費率分.
                    If _workExpensesBasic("00").WorkKubun = 1 And _workExpensesBasic("00").TypeNbr = 5 Then
                        returnData.Himoku2 = "ｲﾒｰｼﾞｱｯﾌﾟ率分"
                    Else
                        returnData.Himoku2 = "現場環境改善費率分"
                    End If
                    returnData.Hiritsu00 = ""
                    ' dicImageUpCosts2("00").Costs is the sum built at the end of each pass of the
                    ' image-up loop, covering areas 1 to _workAreaCnt.
                    returnData.Kingaku00 = dicImageUpCosts2("00").Costs
                    ' A rate is shown only for an area within _workAreaCnt whose CostRate is
                    ' non-zero. Otherwise the cell is blank.
                    returnData.Hiritsu01 = If(_workAreaCnt >= 1 AndAlso Not dicImageUpCosts2("01").CostRate = 0, dicImageUpCosts2("01").CostRate, "")
                    ' The amount cell is filled whether or not the area exists. An area beyond
                    ' _workAreaCnt shows the Costs of an entity that no loop has touched.
                    returnData.Kingaku01 = dicImageUpCosts2("01").Costs
                    returnData.Hiritsu02 = If(_workAreaCnt >= 2 AndAlso Not dicImageUpCosts2("02").CostRate = 0, dicImageUpCosts2("02").CostRate, "")
                    returnData.Kingaku02 = dicImageUpCosts2("02").Costs
                    returnData.Hiritsu03 = If(_workAreaCnt >= 3 AndAlso Not dicImageUpCosts2("03").CostRate = 0, dicImageUpCosts2("03").CostRate, "")
                    returnData.Kingaku03 = dicImageUpCosts2("03").Costs
                    returnData.Hiritsu04 = If(_workAreaCnt >= 4 AndAlso Not dicImageUpCosts2("04").CostRate = 0, dicImageUpCosts2("04").CostRate, "")
                    returnData.Kingaku04 = dicImageUpCosts2("04").Costs
                    returnData.Hiritsu05 = If(_workAreaCnt >= 5 AndAlso Not dicImageUpCosts2("05").CostRate = 0, dicImageUpCosts2("05").CostRate, "")
                    returnData.Kingaku05 = dicImageUpCosts2("05").Costs
                Else
                    returnData.Himoku1 = ""
                    returnData.Himoku2 = "現場環境改善費率分"
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    ' Page two compares _workAreaCnt with the real area numbers 6 to 10, not the
                    ' column numbers 1 to 5. For example, _workAreaCnt = 7 shows rates only in
                    ' Hiritsu01 and Hiritsu02.
                    returnData.Hiritsu01 = If(_workAreaCnt >= 6 AndAlso Not dicImageUpCosts2("06").CostRate = 0, dicImageUpCosts2("06").CostRate, "")
                    returnData.Kingaku01 = dicImageUpCosts2("06").Costs
                    returnData.Hiritsu02 = If(_workAreaCnt >= 7 AndAlso Not dicImageUpCosts2("07").CostRate = 0, dicImageUpCosts2("07").CostRate, "")
                    returnData.Kingaku02 = dicImageUpCosts2("07").Costs
                    returnData.Hiritsu03 = If(_workAreaCnt >= 8 AndAlso Not dicImageUpCosts2("08").CostRate = 0, dicImageUpCosts2("08").CostRate, "")
                    returnData.Kingaku03 = dicImageUpCosts2("08").Costs
                    returnData.Hiritsu04 = If(_workAreaCnt >= 9 AndAlso Not dicImageUpCosts2("09").CostRate = 0, dicImageUpCosts2("09").CostRate, "")
                    returnData.Kingaku04 = dicImageUpCosts2("09").Costs
                    returnData.Hiritsu05 = If(_workAreaCnt >= 10 AndAlso Not dicImageUpCosts2("10").CostRate = 0, dicImageUpCosts2("10").CostRate, "")
                    returnData.Kingaku05 = dicImageUpCosts2("10").Costs
                End If
                ' 8 is used only for the image-up rate row.
                SetStandardValueDetailData(returnData, retDatatable, 8)


                If reportCnt = 1 Then
                    returnData.Himoku1 = ""
                    returnData.Himoku2 = "共通仮設費率分"
                    returnData.Hiritsu00 = ""

                    ' The total is the dicGenPanCost1("00") sum from the site-cost loop, which
                    ' holds only the added area Costs.
                    returnData.Kingaku00 = dicGenPanCost1("00").Costs
                    ' Same display rule as the image-up row: blank unless the area exists and its
                    ' CostRate is non-zero.
                    returnData.Hiritsu01 = If(_workAreaCnt >= 1 AndAlso Not dicGenPanCost1("01").CostRate = 0, dicGenPanCost1("01").CostRate, "")

                    returnData.Kingaku01 = dicGenPanCost1("01").Costs
                    returnData.Hiritsu02 = If(_workAreaCnt >= 2 AndAlso Not dicGenPanCost1("02").CostRate = 0, dicGenPanCost1("02").CostRate, "")
                    returnData.Kingaku02 = dicGenPanCost1("02").Costs
                    returnData.Hiritsu03 = If(_workAreaCnt >= 3 AndAlso Not dicGenPanCost1("03").CostRate = 0, dicGenPanCost1("03").CostRate, "")
                    returnData.Kingaku03 = dicGenPanCost1("03").Costs
                    returnData.Hiritsu04 = If(_workAreaCnt >= 4 AndAlso Not dicGenPanCost1("04").CostRate = 0, dicGenPanCost1("04").CostRate, "")
                    returnData.Kingaku04 = dicGenPanCost1("04").Costs
                    returnData.Hiritsu05 = If(_workAreaCnt >= 5 AndAlso Not dicGenPanCost1("05").CostRate = 0, dicGenPanCost1("05").CostRate, "")
                    returnData.Kingaku05 = dicGenPanCost1("05").Costs
                Else
                    returnData.Himoku1 = ""
                    returnData.Himoku2 = "共通仮設費率分"
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    returnData.Hiritsu01 = If(_workAreaCnt >= 6 AndAlso Not dicGenPanCost1("06").CostRate = 0, dicGenPanCost1("06").CostRate, "")
                    returnData.Kingaku01 = dicGenPanCost1("06").Costs
                    returnData.Hiritsu02 = If(_workAreaCnt >= 7 AndAlso Not dicGenPanCost1("07").CostRate = 0, dicGenPanCost1("07").CostRate, "")
                    returnData.Kingaku02 = dicGenPanCost1("07").Costs
                    returnData.Hiritsu03 = If(_workAreaCnt >= 8 AndAlso Not dicGenPanCost1("08").CostRate = 0, dicGenPanCost1("08").CostRate, "")
                    returnData.Kingaku03 = dicGenPanCost1("08").Costs
                    returnData.Hiritsu04 = If(_workAreaCnt >= 9 AndAlso Not dicGenPanCost1("09").CostRate = 0, dicGenPanCost1("09").CostRate, "")
                    returnData.Kingaku04 = dicGenPanCost1("09").Costs
                    returnData.Hiritsu05 = If(_workAreaCnt >= 10 AndAlso Not dicGenPanCost1("10").CostRate = 0, dicGenPanCost1("10").CostRate, "")
                    returnData.Kingaku05 = dicGenPanCost1("10").Costs
                End If
                SetStandardValueDetailData(returnData, retDatatable, 1)


                '純工事費
                Dim dicJyun2 = New Dictionary(Of String, Decimal)
                ' There is one 純工事費 dictionary per set. dicJyun2, dicJyun1 and dicJyun3 are later
                ' passed to Genbakanritaisyogaku for T2, T1 and S1, and added into the matching
                ' 工事原価 sums.
                Dim dicJyun1 = New Dictionary(Of String, Decimal)
                Dim dicJyun3 = New Dictionary(Of String, Decimal)

                For i As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)

                    dicJyun2.Add(strIndex, 0)
                    dicJyun1.Add(strIndex, 0)
                    dicJyun3.Add(strIndex, 0)

                Next
                ' Every area up to _workAreaCnt is summed, including areas with no direct cost,
                ' which add only their zero values.
                For iii As Integer = 1 To _workAreaCnt
                    Dim i As String = CommonDocumentPrint.ChangeStrings(iii, 2)

                    ' 純工事費 = direct cost of the area + the 共通仮設費 amount from dicPreHighRates.
                    ' Example: 10,000,000 + 541,111 = 10,541,111. The direct cost goes through its
                    ' string form, so it must format as a number that Convert.ToDecimal parses.
                    dicJyun2(i) = Convert.ToDecimal(_workAllChokuT2(i).ToString()) + dicPreHighRates2(i)
                    ' T1 and S1 use their own _workAllChoku values and their own dicPreHighRates,
                    ' keeping the three sets separate up to 工事原価.
                    dicJyun1(i) = Convert.ToDecimal(_workAllChokuT1(i).ToString()) + dicPreHighRates1(i)
                    dicJyun3(i) = Convert.ToDecimal(_workAllChokuS1(i).ToString()) + dicPreHighRates3(i)

                    ' Each set's "00" collects its own sum. Only the T2 total is printed, as
                    ' Kingaku00 of the 純工事費 row.
                    dicJyun2("00") += dicJyun2(i)
                    dicJyun1("00") += dicJyun1(i)
                    dicJyun3("00") += dicJyun3(i)
                    Console.WriteLine("純工事費 " & dicJyun2(i) & " = " & _workAllChokuT2(i).ToString() & " + " & dicPreHighRates2(i))

                Next


                If reportCnt = 1 Then
                    ' The 純工事費 heading prints the T2 set only, with the same page split as the
                    ' other area rows.
                    returnData.Himoku1 = "純工事費"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = dicJyun2("00")
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = dicJyun2("01")
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = dicJyun2("02")
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = dicJyun2("03")
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = dicJyun2("04")
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = dicJyun2("05")
                Else
                    returnData.Himoku1 = "純工事費"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = dicJyun2("06")
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = dicJyun2("07")
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = dicJyun2("08")
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = dicJyun2("09")
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = dicJyun2("10")
                End If
                ' 2 is used only for the 純工事費 row.
                SetStandardValueDetailData(returnData, retDatatable, 2)

                ' These are the 現場管理費 entities. Only the T2 Costs are summed into "00" and
                ' printed; T1 and S1 Costs go into their own 工事原価 sums.
                Dim dicGenka2 = New Dictionary(Of String, Entities.DocumentPrintEntity)
                Dim dicGenka1 = New Dictionary(Of String, Entities.DocumentPrintEntity)
                Dim dicGenka3 = New Dictionary(Of String, Entities.DocumentPrintEntity)

                For i As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Dim dEntityT2 = New Entities.DocumentPrintEntity
                    Dim dEntityT1 = New Entities.DocumentPrintEntity
                    Dim dEntityS = New Entities.DocumentPrintEntity
                    dicGenka2.Add(strIndex, dEntityT2)
                    dicGenka1.Add(strIndex, dEntityT1)
                    dicGenka3.Add(strIndex, dEntityS)
                Next
                '工事原価　現場管理計算
                For iii As Integer = 1 To _workAreaCnt

                    ' The tests in this loop read _workAllChokuT2, _workAllChokuS1 and
                    ' _workAllChokuT1 directly, so an area is included here based on those totals,
                    ' not on _dispExpensesDirect*(i, "00").
                    Dim i As String = CommonDocumentPrint.ChangeStrings(iii, 2)
                    ' This loop checks _workAllChoku* for each area, while the earlier loops check
                    ' _dispExpensesDirect*(i, "00"). An area passes or fails each test on its own
                    ' values.
                    If _workAllChokuT2(i) <> 0 Then
                        ''工事原価
                        ' '間接工事費T2・T1
                        '' 施工エリアの仮設内訳を算出
                        _workExpensesBasic(i).FirstOrChange = "2"

                        ' Genbakanritaisyogaku below takes the disposal target from the site-cost
                        ' loop and 純工事費 from dicJyun2, so this loop must stay after both.
                        ' ReplaceToWork still has to come first, because the arrays hold whatever
                        ' the image-up loop loaded last.
                        ReplaceToWork(iii, _directConstructionCostsT2, _commonTemporaryConstructionT2, _workAllChokuT2, _dispExpensesDirectT2, _dispExpensesCommonT2)
                        ''現場管理費対象金額（Ｔ）
                        dicGenka2(i).TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(i, dicGenPanKanriCost1(i).TargetAmountForMoney, dicJyun2(i),
                                                                                                     _directConstructionCostsT2, _commonTemporaryConstructionT2, Nothing)

                        '現場管理費率の代入（入力されていない可能性があるので、計算して入れる）
                        dicGenka2(i).TargetAmountForRate = dicGenka2(i).TargetAmountForMoney
                        ' Mode "2" sets the 現場管理費 RateAssignment. That value is shown in this
                        ' row's rate cells and read as top in the proportional step.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(i), dicGenka2(i), "2", dicGenka2(i).TargetAmountForRate, 0)


                    End If
                    ' The S1 and T1 passes run together when the area's S1 direct total is
                    ' nonzero. S1 comes first because the T1 cost is taken from the S1 cost at the
                    ' end of the block.
                    If _workAllChokuS1(i) <> 0 Then
                        '工事原価
                        ReplaceToWork(iii, _directConstructionCostsS1, _commonTemporaryConstructionS1, _workAllChokuS1, _dispExpensesDirectS1, _dispExpensesCommonS1)

                        ''現場管理費対象金額（Ｔ）
                        dicGenka3(i).TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(i, dicGenPanKanriCost3(i).TargetAmountForMoney, dicJyun3(i),
                                                                                                     _directConstructionCostsS1, _commonTemporaryConstructionS1, Nothing)

                        ''現場管理費率の代入（入力されていない可能性があるので、計算して入れる）
                        dicGenka3(i).TargetAmountForRate = dicGenka3(i).TargetAmountForMoney
                        ' FirstOrChange is set to 1 only here for the S1 pass, so ReplaceToWork
                        ' and Genbakanritaisyogaku above run with the value left by the T2 pass.
                        _workExpensesBasic(i).FirstOrChange = "1"
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(i), dicGenka3(i), "2", dicGenka3(i).TargetAmountForRate, 0)
                        ' This second assignment sets the flag before the T1 pass, as in the
                        ' earlier loops.
                        _workExpensesBasic(i).FirstOrChange = "1"
                        ' This loads area iii's T1 figures for Genbakanritaisyogaku and
                        ' CalcExpenseRatio below.
                        ReplaceToWork(iii, _directConstructionCostsT1, _commonTemporaryConstructionT1, _workAllChokuT1, _dispExpensesDirectT1, _dispExpensesCommonT1)

                        ''現場管理費対象金額（Ｔ）
                        dicGenka1(i).TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(i, dicGenPanKanriCost2(i).TargetAmountForMoney, dicJyun1(i),
                                                                                                     _directConstructionCostsT1, _commonTemporaryConstructionT1, Nothing)

                        ''現場管理費率の代入（入力されていない可能性があるので、計算して入れる）
                        dicGenka1(i).TargetAmountForRate = dicGenka1(i).TargetAmountForMoney
                        ' The T1 RateAssignment set here is read as under, and the T1
                        ' TargetAmountForMoney as denom, in the proportional step.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(i), dicGenka1(i), "2", dicGenka1(i).TargetAmountForRate, 0)

                        ' The T1 現場管理費 comes from the S1 cost × _rakusatuRate, floored by Int, as
                        ' for the other cost items.
                        dicGenka1(i).Costs = Int(dicGenka3(i).Costs * _rakusatuRate)

                    End If

                    ' Both the T1 and T2 direct totals of the area must be nonzero for the T2
                    ' 現場管理費 to be rescaled. Otherwise the T2 cost from CalcExpenseRatio stands as
                    ' computed.
                    If _workAllChokuT1(i) <> 0 AndAlso _workAllChokuT2(i) <> 0 Then
                        ''現場管理費(G3)

                        Dim big As Decimal = dicGenka2(i).TargetAmountForMoney
                        ' big and top come from the T2 entity; small, denom and under come from
                        ' the T1 entity, whose Costs were just set from S1 × _rakusatuRate.
                        Dim small As Decimal = dicGenka1(i).Costs
                        Dim denom As Decimal = dicGenka1(i).TargetAmountForMoney
                        Dim top As Decimal = dicGenka2(i).RateAssignment
                        Dim under As Decimal = dicGenka1(i).RateAssignment

                        ' Same proportional formula as above. A zero T1 target or T1 rate throws.
                        dicGenka2(i).Costs = OriginalFunctions.TC(big * small / denom * top / under, 1)
                    End If

                    ' Every area up to _workAreaCnt is added, so an area skipped by both tests
                    ' adds the Costs its new entity started with.
                    dicGenka2("00").Costs += dicGenka2(i).Costs
                Next
                '工事原価
                If reportCnt = 1 Then
                    ' The 現場管理費 heading shows the T2 Costs, with page one covering areas "01" to
                    ' "05" and page two covering "06" to "10".
                    returnData.Himoku1 = "現場管理費"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = dicGenka2("00").Costs
                    ' This row shows RateAssignment, while the image-up and common rows show
                    ' CostRate.
                    returnData.Hiritsu01 = If(_workAreaCnt >= 1 AndAlso dicGenka2("01").RateAssignment <> 0, dicGenka2("01").RateAssignment, "")
                    returnData.Kingaku01 = dicGenka2("01").Costs
                    returnData.Hiritsu02 = If(_workAreaCnt >= 2 AndAlso dicGenka2("02").RateAssignment <> 0, dicGenka2("02").RateAssignment, "")
                    returnData.Kingaku02 = dicGenka2("02").Costs
                    returnData.Hiritsu03 = If(_workAreaCnt >= 3 AndAlso dicGenka2("03").RateAssignment <> 0, dicGenka2("03").RateAssignment, "")
                    returnData.Kingaku03 = dicGenka2("03").Costs
                    returnData.Hiritsu04 = If(_workAreaCnt >= 4 AndAlso dicGenka2("04").RateAssignment <> 0, dicGenka2("04").RateAssignment, "")
                    returnData.Kingaku04 = dicGenka2("04").Costs
                    returnData.Hiritsu05 = If(_workAreaCnt >= 5 AndAlso dicGenka2("05").RateAssignment <> 0, dicGenka2("05").RateAssignment, "")
                    returnData.Kingaku05 = dicGenka2("05").Costs
                Else
                    returnData.Himoku1 = "現場管理費"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    returnData.Hiritsu01 = If(_workAreaCnt >= 6 AndAlso dicGenka2("06").RateAssignment <> 0, dicGenka2("06").RateAssignment, "")
                    returnData.Kingaku01 = dicGenka2("06").Costs
                    returnData.Hiritsu02 = If(_workAreaCnt >= 7 AndAlso dicGenka2("07").RateAssignment <> 0, dicGenka2("07").RateAssignment, "")
                    returnData.Kingaku02 = dicGenka2("07").Costs
                    returnData.Hiritsu03 = If(_workAreaCnt >= 8 AndAlso dicGenka2("08").RateAssignment <> 0, dicGenka2("08").RateAssignment, "")
                    returnData.Kingaku03 = dicGenka2("08").Costs
                    returnData.Hiritsu04 = If(_workAreaCnt >= 9 AndAlso dicGenka2("09").RateAssignment <> 0, dicGenka2("09").RateAssignment, "")
                    returnData.Kingaku04 = dicGenka2("09").Costs
                    returnData.Hiritsu05 = If(_workAreaCnt >= 10 AndAlso dicGenka2("10").RateAssignment <> 0, dicGenka2("10").RateAssignment, "")
                    returnData.Kingaku05 = dicGenka2("10").Costs
                End If
                ' 3 is used only for the 現場管理費 row.
                SetStandardValueDetailData(returnData, retDatatable, 3)


                '工事原価
                Dim dicKouji2 = New Dictionary(Of String, Decimal)
                ' 工事原価 per set, built from that set's 純工事費 and 現場管理費 Costs.
                Dim dicKouji1 = New Dictionary(Of String, Decimal)
                Dim dicKouji3 = New Dictionary(Of String, Decimal)
                For i As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)

                    dicKouji2.Add(strIndex, 0)
                    dicKouji1.Add(strIndex, 0)
                    dicKouji3.Add(strIndex, 0)
                Next
                For iii As Integer = 1 To _workAreaCnt
                    Dim i As String = CommonDocumentPrint.ChangeStrings(iii, 2)

                    ' 工事原価 = 純工事費 + 現場管理費. Example: 10,541,111 + 1,200,000 = 11,741,111.
                    dicKouji2(i) = dicJyun2(i) + dicGenka2(i).Costs
                    ' The T1 工事原価 uses dicGenka1(i).Costs, which for areas with an S1 total is the
                    ' S1 cost × _rakusatuRate, floored.
                    dicKouji1(i) = dicJyun1(i) + dicGenka1(i).Costs
                    ' The S1 工事原価 uses the S1 entity's Costs as CalcExpenseRatio left them.
                    dicKouji3(i) = dicJyun3(i) + dicGenka3(i).Costs

                    ' The T2 and T1 sets are summed into "00" here.
                    dicKouji2("00") += dicKouji2(i)
                    dicKouji1("00") += dicKouji1(i)
                    ' This is console output of the T2 sum only; the table does not depend on it.
                    Console.WriteLine("工事原価 " & dicKouji2(i) & " = " & dicJyun2(i) & " + " & dicGenka2(i).Costs)
                Next
                If reportCnt = 1 Then
                    ' Only the T2 工事原価 is printed. dicKouji2("00") is also what the T2
                    ' IPankanrihikeisan call receives.
                    returnData.Himoku1 = "工事原価"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = dicKouji2("00")
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = dicKouji2("01")
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = dicKouji2("02")
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = dicKouji2("03")
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = dicKouji2("04")
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = dicKouji2("05")
                Else
                    returnData.Himoku1 = "工事原価"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = dicKouji2("06")
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = dicKouji2("07")
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = dicKouji2("08")
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = dicKouji2("09")
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = dicKouji2("10")
                End If
                ' 4 is used only for the 工事原価 row.
                SetStandardValueDetailData(returnData, retDatatable, 4)

                '一般管理費
                Dim dicIppan2 = New Dictionary(Of String, Entities.DocumentPrintEntity)
                Dim dicIppan1 = New Dictionary(Of String, Entities.DocumentPrintEntity)
                Dim dicIppan3 = New Dictionary(Of String, Entities.DocumentPrintEntity)
                ' Only key "00" of these entities is used below. Its Costs come from
                ' GetTotalIpankanrihi and are handed to IPankanrihikeisan, and
                ' dicIppan2("00").RateAssignment is printed as the rate.
                For i As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Dim dEntityT2 = New Entities.DocumentPrintEntity
                    Dim dEntityT1 = New Entities.DocumentPrintEntity
                    Dim dEntityS = New Entities.DocumentPrintEntity

                    dicIppan2.Add(strIndex, dEntityT2)
                    dicIppan1.Add(strIndex, dEntityT1)
                    dicIppan3.Add(strIndex, dEntityS)

                Next

                ' Below, only the "00" entries of these dictionaries are read or written; the area
                ' keys keep their starting values.
                Dim dicHosyohi = New Dictionary(Of String, String)
                Dim dicKosu = New Dictionary(Of String, Decimal)
                Dim dicKosuT1 = New Dictionary(Of String, Decimal)
                Dim dicIppanHihoken = New Dictionary(Of String, Decimal)
                Dim dicIppanKeihi = New Dictionary(Of String, Decimal)
                Dim dicIppanKihonsekkei = New Dictionary(Of String, Decimal)
                Dim dicJigyouSonshitsu = New Dictionary(Of String, Decimal)
                Dim dicItem27 = New Dictionary(Of String, Decimal)
                Dim dicItem48 = New Dictionary(Of String, Decimal)
                Dim dicUriageKinT1 = New Dictionary(Of String, Decimal)
                Dim dicUriageKinT2 = New Dictionary(Of String, Decimal)

                '補償費の処理
                Dim HosyoText As String = ""
                Dim HosyoTextT1 As String = ""
                ' Nothing for a Decimal is 0. KosuRate and HosyoText go to the first GetHosyohi
                ' call, and KosuRateT1 and HosyoTextT1 to the second. Only the second pair is
                ' copied into dicHosyohi and dicKosu and printed.
                Dim KosuRate As Decimal = Nothing
                Dim KosuRateT1 As Decimal = Nothing

                For i As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    dicHosyohi.Add(strIndex, "")
                    dicKosu.Add(strIndex, 0)
                    dicKosuT1.Add(strIndex, 0)
                    dicIppanHihoken.Add(strIndex, 0)
                    dicIppanKeihi.Add(strIndex, 0)
                    dicIppanKihonsekkei.Add(strIndex, 0)
                    dicJigyouSonshitsu.Add(strIndex, 0)
                    dicItem27.Add(strIndex, 0)
                    dicItem48.Add(strIndex, 0)
                    dicUriageKinT1.Add(strIndex, 0)
                    dicUriageKinT2.Add(strIndex, 0)
                Next

                ' Ipan1 and the guarantee from GenPanKanriCost feed the T1 IPankanrihikeisan call.
                ' Ipan2 and the guarantee from GenPanKanriCostT1 feed the T2 call, and the T2
                ' guarantee is the one printed.
                Dim Ipan1 As Decimal
                Dim Ipan2 As Decimal
                Dim GenPanKanriCost As Decimal
                Dim GenPanKanriCostT1 As Decimal
                ' Both KoujiKakaku values are passed to the two IPankanrihikeisan calls.
                ' Afterwards only KoujiKakaku2 is read, as the 工事価格 amount and the tax base.
                Dim KoujiKakaku1 As Decimal
                Dim KoujiKakaku2 As Decimal

                Ipan1 = 0
                Ipan2 = 0
                GenPanKanriCost = 0
                GenPanKanriCostT1 = 0
                KoujiKakaku1 = 0
                KoujiKakaku2 = 0

                ' The four locals are zeroed just before this call. Their values after the call
                ' feed the general administration and guarantee figures below.
                GetTotalIpankanrihi(Ipan1, Ipan2, GenPanKanriCost, GenPanKanriCostT1)

                '一般管理費
                dicIppan1("00").Costs = Ipan1
                dicIppan2("00").Costs = Ipan2

                ' The guarantee amount is taken twice: once from GenPanKanriCost into
                ' dicIppanHihoken("00"), and once from GenPanKanriCostT1 into dicKosuT1("00").
                dicIppanHihoken("00") = CommonDocumentPrint.GetHosyohi(_workExpensesBasic("00"), GenPanKanriCost, KosuRate, HosyoText, DatabaseConnectionName)
                ' dicKosuT1("00") is passed to the T2 IPankanrihikeisan call and printed as
                ' Kingaku00 of 契約保証費. The guarantee shown is therefore the same value that goes
                ' into the T2 price.
                dicKosuT1("00") = CommonDocumentPrint.GetHosyohi(_workExpensesBasic("00"), GenPanKanriCostT1, KosuRateT1, HosyoTextT1, DatabaseConnectionName)
                ' 契約保証費の名称・率（印刷する dicHosyohi/dicKosu に入れる）
                dicHosyohi("00") = HosyoTextT1 : dicKosu("00") = KosuRateT1

                '一般管理費等計算
                _workExpensesBasic("00").FirstOrChange = "1"
                ' The T1 calculation runs first with _rakusatuKingaku1, then the T2 one with 0.
                ' Both work on the same _workExpensesBasic("00"), so the T2 call leaves the final
                ' state on that entry.
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"), dicKouji1("00"), dicIppan1("00").Costs, dicIppanHihoken("00"), dicJigyouSonshitsu("00"), KoujiKakaku1, _rakusatuKingaku1, _dispExpensesCommonT1("00", "14"))

                ' The T2 pass runs last on the "00" entry. The BeforPayRate and ShohiZei read from
                ' that entry afterwards are whatever it holds after this call.
                _workExpensesBasic("00").FirstOrChange = "2"
                ' KoujiKakaku2, filled by this call, is the 工事価格 row, the base for consumption tax
                ' and part of 請負工事費.
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"), dicKouji2("00"), dicIppan2("00").Costs, dicKosuT1("00"), dicIppanKihonsekkei("00"), KoujiKakaku2, 0, _dispExpensesCommonT2("00", "14"))


                If reportCnt = 1 Then
                    returnData.Himoku1 = "一般管理費"
                    ' The text is built on both pages from BeforPayRate. For example, 40 prints as
                    ' "前払金率40%".
                    returnData.Himoku2 = "前払金率" & _workExpensesBasic("00").BeforPayRate & "%"
                    ' The rate is printed only when it lies strictly between 0 and 1000. Otherwise
                    ' the cell is blank.
                    If dicIppan2("00").RateAssignment > 0 AndAlso dicIppan2("00").RateAssignment < 1000 Then
                        ' For example, a RateAssignment of 12.5 is printed, while 0, a negative
                        ' value or 1000 and above leave the cell blank.
                        returnData.Hiritsu00 = dicIppan2("00").RateAssignment
                    Else
                        returnData.Hiritsu00 = ""
                    End If

                    ' The amount printed is dicIppanKihonsekkei("00"), the variable handed to the
                    ' T2 IPankanrihikeisan call in that position. The rate beside it comes from
                    ' dicIppan2("00").RateAssignment.
                    returnData.Kingaku00 = dicIppanKihonsekkei("00")
                    returnData.Hiritsu01 = ""
                    ' General administration is a total-only figure. The area columns print "0" on
                    ' both pages.
                    returnData.Kingaku01 = "0"
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = "0"
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = "0"
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = "0"
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = "0"
                Else
                    returnData.Himoku1 = "一般管理費"
                    ' Page two keeps the heading and rate text but blanks the total and prints "0"
                    ' in the area cells.
                    returnData.Himoku2 = "前払金率" & _workExpensesBasic("00").BeforPayRate & "%"
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = "0"
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = "0"
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = "0"
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = "0"
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = "0"
                End If


                ' 5 is shared by this row, the 業務委託料/一括計上価格 row and the 工事価格 row.
                SetStandardValueDetailData(returnData, retDatatable, 5)
                If reportCnt = 1 Then
                    returnData.Himoku1 = "契約保証費"
                    ' The name and rate come from HosyoTextT1 and KosuRateT1, as copied into
                    ' dicHosyohi("00") and dicKosu("00") after the second GetHosyohi call.
                    returnData.Himoku2 = dicHosyohi("00")
                    returnData.Hiritsu00 = dicKosu("00")
                    returnData.Kingaku00 = dicKosuT1("00")
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = "0"
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = "0"
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = "0"
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = "0"
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = "0"
                Else
                    returnData.Himoku1 = "契約保証費"
                    ' Page two keeps the guarantee name but blanks the rate and the total.
                    returnData.Himoku2 = dicHosyohi("00")
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = "0"
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = "0"
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = "0"
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = "0"
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = "0"
                End If
                ' 16 is used only for the 契約保証費 row.
                SetStandardValueDetailData(returnData, retDatatable, 16)

                '事業損失と、補償費等＝業務委託　が同時に設定されていることは無いものとする
                If _dispExpensesCommonT2("00", "14") <> 0 Then
                    ' Substring(0, 1) throws on an empty OrderOrgan. With Option Strict Off, the
                    ' one-character string is compared with the number 1.
                    If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                        ' On page one the Himoku1 label depends on the first character of
                        ' OrderOrgan. Page two always prints 一括計上価格 in this branch.
                        If reportCnt = 1 Then
                            If _workExpensesBasic("00").OrderOrgan.ToString().Substring(0, 1) = 0 Then
                                returnData.Himoku1 = "業務委託料"
                            Else
                                returnData.Himoku1 = "一括計上価格"
                            End If
                            returnData.Himoku2 = ""
                            returnData.Hiritsu00 = ""
                            ' The amounts use item key "14". The two IPankanrihikeisan calls got
                            ' this same key's "00" totals as their last argument.
                            returnData.Kingaku00 = _dispExpensesCommonT2("00", "14")
                            returnData.Hiritsu01 = ""
                            returnData.Kingaku01 = _dispExpensesCommonT2("01", "14")
                            returnData.Hiritsu02 = ""
                            returnData.Kingaku02 = _dispExpensesCommonT2("02", "14")
                            returnData.Hiritsu03 = ""
                            returnData.Kingaku03 = _dispExpensesCommonT2("03", "14")
                            returnData.Hiritsu04 = ""
                            returnData.Kingaku04 = _dispExpensesCommonT2("04", "14")
                            returnData.Hiritsu05 = ""
                            returnData.Kingaku05 = _dispExpensesCommonT2("05", "14")

                        Else
                            returnData.Himoku1 = "一括計上価格"
                            returnData.Himoku2 = ""
                            returnData.Hiritsu00 = ""
                            returnData.Kingaku00 = ""
                            returnData.Hiritsu01 = ""
                            returnData.Kingaku01 = _dispExpensesCommonT2("06", "14")
                            returnData.Hiritsu02 = ""
                            returnData.Kingaku02 = _dispExpensesCommonT2("07", "14")
                            returnData.Hiritsu03 = ""
                            returnData.Kingaku03 = _dispExpensesCommonT2("08", "14")
                            returnData.Hiritsu04 = ""
                            returnData.Kingaku04 = _dispExpensesCommonT2("09", "14")
                            returnData.Hiritsu05 = ""
                            returnData.Kingaku05 = _dispExpensesCommonT2("10", "14")

                        End If

                    Else
                        ' This branch prints the total in column 00 on both pages, with "0" for
                        ' every area.
                        returnData.Himoku1 = "業務委託料"
                        returnData.Himoku2 = ""
                        returnData.Hiritsu00 = ""
                        returnData.Kingaku00 = _dispExpensesCommonT2("00", "14")
                        returnData.Hiritsu01 = ""
                        returnData.Kingaku01 = 0
                        returnData.Hiritsu02 = ""
                        returnData.Kingaku02 = 0
                        returnData.Hiritsu03 = ""
                        returnData.Kingaku03 = 0
                        returnData.Hiritsu04 = ""
                        returnData.Kingaku04 = 0
                        returnData.Hiritsu05 = ""
                        returnData.Kingaku05 = 0

                    End If
                    ' The row is added only when the key "14" total is nonzero; otherwise it is
                    ' missing from the table.
                    SetStandardValueDetailData(returnData, retDatatable, 5)

                End If


                '工事価格（純工事費等＋一般管理費等＋_rakusatu補償費）

                returnData.Himoku1 = "工事価格"
                ' 工事価格 has no page split. Both pages print KoujiKakaku2 in column 00 and 0 in
                ' every area cell.
                returnData.Himoku2 = ""
                returnData.Hiritsu00 = ""
                returnData.Kingaku00 = KoujiKakaku2
                returnData.Hiritsu01 = ""
                returnData.Kingaku01 = 0
                returnData.Hiritsu02 = ""
                returnData.Kingaku02 = 0
                returnData.Hiritsu03 = ""
                returnData.Kingaku03 = 0
                returnData.Hiritsu04 = ""
                returnData.Kingaku04 = 0
                returnData.Hiritsu05 = ""
                returnData.Kingaku05 = 0

                ' This is the same value 5 used by the 一般管理費 row.
                SetStandardValueDetailData(returnData, retDatatable, 5)

                '消費税
                Syouhizei = 0
                ' Both are reset just before the tax calculation, so nothing earlier in the method
                ' affects them.
                Genkakanrihi = 0

                ' The tax is KoujiKakaku2 × ShohiZei ÷ 100, where ShohiZei is a percentage.
                ' Example: 12,345,678 × 10 ÷ 100 = 1,234,567.8, then passed to TC with 1.
                Syouhizei = OriginalFunctions.TC(KoujiKakaku2 * _workExpensesBasic("00").ShohiZei / 100, 1)
                ' The contract amount is the construction price plus the tax just computed. For
                ' example, 12,345,678 plus the TC result of 1,234,567.8.
                Genkakanrihi = KoujiKakaku2 + Syouhizei

                ' Page one shows the tax rate and amount in column 00. Page two blanks both and
                ' prints "0" for the areas.
                If reportCnt = 1 Then
                    returnData.Himoku1 = "消費税"
                    returnData.Himoku2 = ""
                    ' Page one shows the tax percentage as entered, next to the amount.
                    returnData.Hiritsu00 = _workExpensesBasic("00").ShohiZei
                    returnData.Kingaku00 = Syouhizei
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = "0"
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = "0"
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = "0"
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = "0"
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = "0"
                Else
                    returnData.Himoku1 = "消費税"
                    returnData.Himoku2 = ""
                    returnData.Hiritsu00 = ""
                    returnData.Kingaku00 = ""
                    returnData.Hiritsu01 = ""
                    returnData.Kingaku01 = "0"
                    returnData.Hiritsu02 = ""
                    returnData.Kingaku02 = "0"
                    returnData.Hiritsu03 = ""
                    returnData.Kingaku03 = "0"
                    returnData.Hiritsu04 = ""
                    returnData.Kingaku04 = "0"
                    returnData.Hiritsu05 = ""
                    returnData.Kingaku05 = "0"
                End If
                ' 15 is used only for the 消費税 row.
                SetStandardValueDetailData(returnData, retDatatable, 15)


                ' 請負工事費 has no page split either. Every page prints Genkakanrihi in column 00.
                returnData.Himoku1 = "請負工事費"
                returnData.Himoku2 = ""
                returnData.Hiritsu00 = ""
                returnData.Kingaku00 = Genkakanrihi
                returnData.Hiritsu01 = ""
                returnData.Kingaku01 = 0
                returnData.Hiritsu02 = ""
                returnData.Kingaku02 = 0
                returnData.Hiritsu03 = ""
                returnData.Kingaku03 = 0
                returnData.Hiritsu04 = ""
                returnData.Kingaku04 = 0
                returnData.Hiritsu05 = ""
                returnData.Kingaku05 = 0


                ' 14 marks the last row added to the page.
                SetStandardValueDetailData(returnData, retDatatable, 14)


            Catch ex As Exception
                ' Errors are logged and passed on to the caller, and no partial table is returned.
                Tortalix.Standard.Logging.Logger.WriteError(ex)
                Throw ex
            End Try
            ' The table is returned only when no exception occurred. Because the Catch rethrows,
            ' the caller never receives a half-built table.
            Return retDatatable

        End Function

    End Class
End Namespace
