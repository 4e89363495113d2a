Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Dao
Imports Evdadex.DocumentPrint.Dao.MergerEstimate
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
    Partial Public Class C0260Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        ''' <summary>
        ''' 帳票出力処理
        ''' </summary>
        ''' <param name="reportCnt"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MakeStandardValueDetailDataMain(ByVal reportCnt As Integer) As DataTable

            ' Builds the rows for one page. When reportCnt is 1, slot 00 holds the overall total
            ' and slots 01 to 05 hold areas 01 to 05. Any other value leaves slot 00 blank and
            ' puts areas 06 to 10 in slots 01 to 05. The page number is part of the table name, so
            ' each page gets its own name, and RemoveTable is called with that name before the
            ' table is filled.
            Dim dsTable As DataTable = New DataTable(SetTableName(2) & Temp & reportCnt)
            RemoveTable(dsTable.TableName)
            ' One entity is reused for every row, so each row block below sets every Himoku,
            ' Hiritsu and Kingaku field before SetStandardValueDetailData is called. A field left
            ' unset would carry the previous row's value.
            Dim entData As MergerEstimateEntity = New MergerEstimateEntity

            Dim wColor As String = String.Empty                     ''//文字色を返す（赤黒）
            ' Holds the amount key for the breakdown line being built. Every case of both Select
            ' blocks assigns it, so no iteration reads a code left over from the previous one. The
            ' same variable serves the direct breakdown (codes 02 to 11) and the common breakdown
            ' (codes 20 to 54).
            Dim wKeihiCodeTemp1 As String = String.Empty            ''//経費codeを保持する
            ' Label printed in the Himoku2 column of a breakdown line. It is looked up inside each
            ' case, so the label and the amount key always change together.
            Dim wKeihiNameTemp1 As String = String.Empty            ''//経費コード名を保持する
            ' Text for the total-column rate cell of a breakdown line. It reaches the table only
            ' on page 1, because page 2 always writes an empty Hiritsu00.
            Dim wHiritsu As String = String.Empty                   ''//比率項目に値をセット

            ' Everything from the column definitions to the last row sits inside one Try. An error
            ' in any single row calculation therefore ends the whole table.
            Try

                ' Rate and amount columns are strings so a cell can hold an empty string, a text
                ' tag such as 積上分, or a number. Slot 00 is the total column, and slots 01 to 05
                ' are the five areas of the current page.
                dsTable.Columns.Add("Indent", GetType(Integer))
                ' Himoku1 carries the heading of a main row and Himoku2 the label of a breakdown
                ' line or a sub-label. Most rows fill one and leave the other empty. The 一般管理費 and
                ' 契約保証費 rows fill both.
                dsTable.Columns.Add("Himoku1", GetType(String))
                dsTable.Columns.Add("Himoku2", GetType(String))
                dsTable.Columns.Add("Hiritsu00", GetType(String))
                dsTable.Columns.Add("Kingaku00", GetType(String))
                dsTable.Columns.Add("Hiritsu01", GetType(String))
                dsTable.Columns.Add("Kingaku01", GetType(String))
                dsTable.Columns.Add("Hiritsu02", GetType(String))
                dsTable.Columns.Add("Kingaku02", GetType(String))
                dsTable.Columns.Add("Hiritsu03", GetType(String))
                dsTable.Columns.Add("Kingaku03", GetType(String))
                dsTable.Columns.Add("Hiritsu04", GetType(String))
                dsTable.Columns.Add("Kingaku04", GetType(String))
                dsTable.Columns.Add("Hiritsu05", GetType(String))
                dsTable.Columns.Add("Kingaku05", GetType(String))

                '(標準値）直接工事費
                If reportCnt = 1 Then
                    entData.Himoku1 = "直接工事費"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    ' _workAllChoku holds the direct cost per slot, with "00" as the total. Its
                    ' "00" value later decides whether the general management amounts are computed
                    ' at all. Each area value decides whether that area joins the rate
                    ' calculations.
                    entData.Kingaku00 = _workAllChoku("00")
                    entData.Hiritsu01 = ""
                    entData.Kingaku01 = _workAllChoku("01")
                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = _workAllChoku("02")
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = _workAllChoku("03")
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = _workAllChoku("04")
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = _workAllChoku("05")
                Else
                    ' On later pages the total cell stays empty; the overall figure is printed
                    ' only on page 1.
                    entData.Himoku1 = "直接工事費"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = ""
                    entData.Hiritsu01 = ""
                    ' Page 2 shifts the area slots by five: table column 01 shows area 06, and so
                    ' on up to column 05, which shows area 10. Every row of the method follows
                    ' this same mapping.
                    entData.Kingaku01 = _workAllChoku("06")
                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = _workAllChoku("07")
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = _workAllChoku("08")
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = _workAllChoku("09")
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = _workAllChoku("10")
                End If
                ' The 直接工事費 heading is added on both pages even when its amounts are zero. The
                ' breakdown lines that follow are filtered on their totals instead.
                SetStandardValueDetailData(entData, dsTable, 0)

                '内訳を表記する
                For i As Integer = 5 To 14
                    ' The case index fixes the printed order of the expense lines. The codes are
                    ' not taken in numeric order (07 comes before 05 and 06), so reordering the
                    ' cases reorders the report rows.
                    Select Case i
                        ' Debug.WriteLine is compiled only into builds that define DEBUG. These
                        ' calls write to the debug output at most and have no effect on the table.
                        Case 5
                            Debug.WriteLine(5)
                            ' The ten codes taken here are the keys SetDispExpensesTableDirect
                            ' writes, except 00 and 15, which this loop never prints. The loop
                            ' visits them in the same order that method writes them.
                            wKeihiCodeTemp1 = "02" '02に設定
                            ' The label key is the same code as the amount key, so each direct
                            ' line is named by its own expense code.
                            wKeihiNameTemp1 = _keihiList.Keihi("02")
                            wHiritsu = ""
                        Case 6
                            Debug.WriteLine(6)
                            wKeihiCodeTemp1 = "03" '03に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("03")
                            wHiritsu = ""
                        Case 7
                            Debug.WriteLine(7)
                            wKeihiCodeTemp1 = "04" '04に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("04")
                            wHiritsu = ""
                        Case 8
                            Debug.WriteLine(8)
                            wKeihiCodeTemp1 = "07" '07に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("07")
                            wHiritsu = ""
                        Case 9
                            Debug.WriteLine(9)
                            wKeihiCodeTemp1 = "05" '05に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("05")
                            wHiritsu = ""
                        Case 10
                            Debug.WriteLine(10)
                            wKeihiCodeTemp1 = "06" '06に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("06")
                            wHiritsu = ""
                        Case 11
                            Debug.WriteLine(11)
                            wKeihiCodeTemp1 = "08" '08に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("08")
                            wHiritsu = ""
                        Case 12
                            Debug.WriteLine(12)
                            wKeihiCodeTemp1 = "09" '09に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("09")
                            wHiritsu = ""
                        Case 13
                            Debug.WriteLine(13)
                            wKeihiCodeTemp1 = "10" '10に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("10")
                            wHiritsu = ""
                        Case 14
                            Debug.WriteLine(14)
                            wKeihiCodeTemp1 = "11" '11に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("11")
                            wHiritsu = ""
                    End Select

                    ' A line is printed only when its overall total (key "00") is nonzero, and the
                    ' same test is used on both pages. An expense that is zero overall is
                    ' therefore left out of page 2 as well. The value must convert with CDec, or
                    ' the whole table fails.
                    If CDec(_dispExpensesDirect("00", wKeihiCodeTemp1)) <> 0 Then
                        ' Page 1 fills the total column from key "00" and the area columns from
                        ' areas 01 to 05. The Else branch leaves the total blank and reads areas
                        ' 06 to 10, the split used by every row below.
                        If reportCnt = 1 Then
                            entData.Himoku1 = ""
                            entData.Himoku2 = wKeihiNameTemp1
                            ' wHiritsu is always empty in this loop; it goes into the same cell
                            ' the second breakdown loop uses for its text tags.
                            entData.Hiritsu00 = wHiritsu
                            entData.Kingaku00 = _dispExpensesDirect("00", wKeihiCodeTemp1)
                            entData.Hiritsu01 = ""
                            entData.Kingaku01 = _dispExpensesDirect("01", wKeihiCodeTemp1)
                            entData.Hiritsu02 = ""
                            entData.Kingaku02 = _dispExpensesDirect("02", wKeihiCodeTemp1)
                            entData.Hiritsu03 = ""
                            entData.Kingaku03 = _dispExpensesDirect("03", wKeihiCodeTemp1)
                            entData.Hiritsu04 = ""
                            entData.Kingaku04 = _dispExpensesDirect("04", wKeihiCodeTemp1)
                            entData.Hiritsu05 = ""
                            entData.Kingaku05 = _dispExpensesDirect("05", wKeihiCodeTemp1)
                        Else
                            entData.Himoku1 = ""
                            entData.Himoku2 = wKeihiNameTemp1
                            entData.Hiritsu00 = ""
                            entData.Kingaku00 = ""
                            entData.Hiritsu01 = ""
                            entData.Kingaku01 = _dispExpensesDirect("06", wKeihiCodeTemp1)
                            entData.Hiritsu02 = ""
                            entData.Kingaku02 = _dispExpensesDirect("07", wKeihiCodeTemp1)
                            entData.Hiritsu03 = ""
                            entData.Kingaku03 = _dispExpensesDirect("08", wKeihiCodeTemp1)
                            entData.Hiritsu04 = ""
                            entData.Kingaku04 = _dispExpensesDirect("09", wKeihiCodeTemp1)
                            entData.Hiritsu05 = ""
                            entData.Kingaku05 = _dispExpensesDirect("10", wKeihiCodeTemp1)
                        End If

                        ' Breakdown lines of both loops pass 99 as the last argument, while each
                        ' heading row passes its own number. The value goes to
                        ' SetStandardValueDetailData unchanged.
                        SetStandardValueDetailData(entData, dsTable, 99)
                    End If
                Next

                '(標)純工事費に使用する為、（標）G9「共通仮設費」の値算出
                Dim c1Temp As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)
                ' Every dictionary in this method gets the eleven keys "00" to "10": "00" for the
                ' total and "01" to "10" for the areas. The display rows read literal keys up to
                ' "10" whatever _workAreaCnt is. ChangeStrings(i, 2) must therefore produce
                ' exactly these strings, and _workAreaCnt must not exceed 10, or a
                ' KeyNotFoundException is raised.
                For jissi As Integer = 0 To 10
                    Dim code As String = CommonDocumentPrint.ChangeStrings(jissi, 2)
                    Dim entTemp1 As DocumentPrintEntity = New DocumentPrintEntity()
                    ' Dictionary.Add throws ArgumentException on a duplicate key, so the eleven
                    ' codes produced for 0 to 10 must all differ. Each slot gets its own new
                    ' entity, so one area's results are not shared with another's.
                    c1Temp.Add(code, entTemp1)
                Next
                '（標）G5「環境安全費」の対象金額計算
                Dim c2Temp As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)
                For jissi As Integer = 0 To 10
                    ' c2Temp receives the G5 target per slot. Only its "00" entry gathers a total
                    ' in the loop below, while c1Temp("00") is left as created.
                    Dim code As String = CommonDocumentPrint.ChangeStrings(jissi, 2)
                    Dim entTemp1 As DocumentPrintEntity = New DocumentPrintEntity()
                    c2Temp.Add(code, entTemp1)
                Next
                ' Areas with zero direct cost are skipped here and in the rate loops that follow.
                ' Their entries keep default values, and those are what the rows later print for
                ' them. With _workAreaCnt 0, no area is computed at all.
                For i As Integer = 1 To _workAreaCnt
                    ' Area numbers start at 1, so key "00" is never computed directly in this
                    ' loop. It only gathers the sums added inside it.
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    ' The Then branch is empty, so an area whose direct cost is zero is passed
                    ' over. Its c1Temp and c2Temp entries stay as the new entities left them.
                    If _workAllChoku(code) = 0 Then

                    Else

                        ' The shared cost arrays passed to ReplaceToWork are read right after it
                        ' for this area, so the call must stay ahead of those reads in every loop.
                        ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                        ' The G9 base is computed first because the G5 calculation below takes it
                        ' as its last argument.
                        c1Temp(code).TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCosts, _commonTemporaryConstruction)

                        '//「環境安全費」対象金額計算

                        c2Temp(code).OrderOrgan = _initData.OrderOrgan
                        c2Temp(code).WorkKubun = _initData.WorkKubun
                        ' OrderOrgan and WorkKubun are set on the entity before CalcDisposalCosts
                        ' receives it.
                        c2Temp(code).TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(c2Temp(code), _directConstructionCosts, _commonTemporaryConstruction, c1Temp(code).TargetAmountForMoney)

                        '全体の合計を加算する
                        c2Temp("00").TargetAmountForMoney += c2Temp(code).TargetAmountForMoney
                    End If
                Next

                '（標）共通仮設費率分
                Dim c4Temp As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)
                ' c4Temp holds the 共通仮設費率分 result per slot. TargetAmountForMoney and
                ' TargetAmountForRate hold the base, and Costs and RateAssignment hold the values
                ' the display rows read later.
                For jissi As Integer = 0 To 10
                    Dim code As String = CommonDocumentPrint.ChangeStrings(jissi, 2)
                    Dim entTemp1 As DocumentPrintEntity = New DocumentPrintEntity()
                    c4Temp.Add(code, entTemp1)
                Next
                ' This loop reads c1Temp and c2Temp, so it must follow the loop that fills them.
                ' It applies the same zero-cost test to decide which areas to use.
                For i As Integer = 1 To _workAreaCnt
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    If _workAllChoku(code) = 0 Then

                    Else
                        ' Console output only. It lists the two parts of the rate base for the
                        ' area and changes nothing.
                        Console.WriteLine("(標) G1:" & c1Temp(code).TargetAmountForMoney & "G2:" & c2Temp(code).TargetAmountForMoney)
                        ' The rate base for 共通仮設費率分 is the G9 base plus the G5 target. For
                        ' example, 2,000,000 + 300,000 gives 2,300,000 for that area.
                        c4Temp(code).TargetAmountForMoney = c1Temp(code).TargetAmountForMoney + c2Temp(code).TargetAmountForMoney
                        ' The rate base is the same amount as the money target. Only the rate base
                        ' is summed into "00".
                        c4Temp(code).TargetAmountForRate = c4Temp(code).TargetAmountForMoney
                        '全体の合計を加算する
                        c4Temp("00").TargetAmountForRate += c4Temp(code).TargetAmountForRate
                    End If
                Next

                ' CalcExpenseRatio receives the area's basic settings, the area's entity, the
                ' category "1" and the rate base. The Costs and RateAssignment on the entity after
                ' this call are what the 共通仮設費率分 row prints for that area.
                For i As Integer = 1 To _workAreaCnt
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    ' The same zero-cost test as before. c4Temp Costs and RateAssignment are
                    ' therefore set only for areas with direct cost, and the others keep the
                    ' values their entities were created with.
                    If _workAllChoku(code) = 0 Then

                    Else
                        ' The total Costs in "00" is the sum of the per-area results, not the rate
                        ' applied to the combined base. Column 00 of this row therefore equals the
                        ' sum of the area columns.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(code), c4Temp(code), "1", c4Temp(code).TargetAmountForRate, 0)
                        c4Temp("00").Costs += c4Temp(code).Costs
                    End If

                Next

                ' （標）G6「現場環境改善費」の値を保持する
                Dim Gizouhyou5kankyou As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)(10)
                ' The constructor argument 10 is only an initial capacity. The dictionary still
                ' grows to hold the eleven keys "00" to "10" added here.
                For i As Integer = 0 To 10
                    Dim Gcode As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Dim GWork As DocumentPrintEntity = New DocumentPrintEntity()
                    Gizouhyou5kankyou.Add(Gcode, GWork)
                Next

                '（標）G6「現場環境改善費」の対象金額計算
                For i As Integer = 1 To _workAreaCnt
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    If _workAllChoku(code) = 0 Then

                    Else

                        ' ReplaceToWork runs again here because CalcImageUpCostsTargetAmount below
                        ' reads _directConstructionCosts and _commonTemporaryConstruction. After
                        ' the earlier loops, those arrays may still hold another area's figures.
                        ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                        ' Unlike the previous rate, this one takes WorkKubun and OrderOrgan from
                        ' the area's own _workExpensesBasic entry, not from _initData.
                        Gizouhyou5kankyou(code).WorkKubun = _workExpensesBasic(code).WorkKubun
                        ' All four settings come from the area's own basic entry. They are copied
                        ' onto the entity before the target-amount calculation receives it.
                        Gizouhyou5kankyou(code).TypeNbr = _workExpensesBasic(code).TypeNbr
                        Gizouhyou5kankyou(code).OrderOrgan = _workExpensesBasic(code).OrderOrgan
                        Gizouhyou5kankyou(code).ImageUpForWaterAndSewage = _workExpensesBasic(code).ImageUpForWaterAndSewage
                        Gizouhyou5kankyou(code).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(Gizouhyou5kankyou(code), _directConstructionCosts, _commonTemporaryConstruction)
                        ' The rate base equals the target amount. The "00" entry gathers the rate
                        ' bases of the computed areas only.
                        Gizouhyou5kankyou(code).TargetAmountForRate = Gizouhyou5kankyou(code).TargetAmountForMoney

                        '全体の(標)G6「現場環境改善費」の合計を加算する
                        Gizouhyou5kankyou("00").TargetAmountForRate += Gizouhyou5kankyou(code).TargetAmountForRate
                    End If
                Next

                ' （標）G6.現場環境改善費
                For i As Integer = 1 To _workAreaCnt
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    ' And does not short-circuit, so ImageUp is read even for zero-cost areas;
                    ' every area key up to _workAreaCnt must exist in _workExpensesBasic. ImageUp
                    ' is compared as a string against "0". Areas that fail either test keep a zero
                    ' cost for 現場環境改善費率分.
                    If _workAllChoku(code) <> 0 And _workExpensesBasic(code).ImageUp > "0" Then
                        ' The category argument differs per expense: "1" for 共通仮設費率分, "4" for
                        ' 現場環境改善費率分 and "2" for 現場管理費, each with the same trailing 0. Costs and
                        ' RateAssignment after this call are what the 現場環境改善費率分 row prints for the
                        ' area.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(code), Gizouhyou5kankyou(code), "4", Gizouhyou5kankyou(code).TargetAmountForRate, 0)
                        ' Only areas that pass both tests add to this total. An area excluded by
                        ' its ImageUp value contributes nothing to column 00 of the 現場環境改善費率分 row.
                        Gizouhyou5kankyou("00").Costs += Gizouhyou5kankyou(code).Costs
                    End If
                Next

                '-------------------  ここから合併後追加  --------------------------
                Dim dsGKri As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                ' dsGKri holds the 共通仮設費 per slot, with "00" as the sum of the areas. Every key
                ' starts at zero, so the later rows can read any slot up to "10".
                For i As Integer = 0 To 10
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    dsGKri.Add(code, 0)
                Next
                '共通仮設費内訳 = E11共通仮設費 + F11重複カウント額 + 共通仮設費率分 + 現場環境改善費
                For i As Integer = 1 To _workAreaCnt
                    ' This loop has no zero-direct-cost test. A zero-cost area still receives its
                    ' E11 and F11 amounts, together with the two rate parts as its never-computed
                    ' entities hold them.
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)

                    ' Called for every area here, because E11 and F11 are read from the shared
                    ' array right after it.
                    ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                    ' For example, E11 of 400,000 + F11 of 50,000 + 共通仮設費率分 of 150,000 + 現場環境改善費
                    ' of 50,000 gives 650,000 for the area. That is the G9 amount used by 純工事費
                    ' below.
                    dsGKri(code) = _commonTemporaryConstruction("E", "11") _
                                + _commonTemporaryConstruction("F", "11") _
                                + c4Temp(code).Costs _
                                + Gizouhyou5kankyou(code).Costs
                    ' The total is the running sum of the area amounts. Column 00 of the 共通仮設費 row
                    ' therefore equals the sum of the areas visited here.
                    dsGKri("00") += dsGKri(code)

                    ' Console output only. It prints the G9 sum beside its four parts for the
                    ' area.
                    Console.WriteLine("(標) G9=E11+F11+G5+G8  " & dsGKri(code) _
                                      & " = " & _commonTemporaryConstruction("E", "11") & " + " _
                                      & _commonTemporaryConstruction("F", "11") & " + " _
                                      & c4Temp(code).Costs & " + " _
                                      & Gizouhyou5kankyou(code).Costs)

                Next
                '-------------------  ここまで合併後追加  --------------------------

                '（標）共通仮設費
                If reportCnt = 1 Then
                    ' The total cell is the sum of the area G9 amounts, not a figure computed on
                    ' the combined costs.
                    entData.Himoku1 = "共通仮設費"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = dsGKri("00")
                    entData.Hiritsu01 = ""
                    entData.Kingaku01 = dsGKri("01")

                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = dsGKri("02")
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = dsGKri("03")
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = dsGKri("04")
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = dsGKri("05")
                Else
                    entData.Himoku1 = "共通仮設費"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = ""
                    entData.Hiritsu01 = ""
                    entData.Kingaku01 = dsGKri("06")
                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = dsGKri("07")
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = dsGKri("08")
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = dsGKri("09")
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = dsGKri("10")
                End If

                ' The 共通仮設費 heading is added on both pages whatever its amounts. Only the
                ' breakdown lines under it are filtered on their totals.
                SetStandardValueDetailData(entData, dsTable, 1)
                '-------------------  ここから合併後追加  --------------------------
                '内訳を表記する
                For i As Integer = 15 To 24
                    Select Case i
                        Case 15
                            Debug.WriteLine(15)
                            ' Each case pairs an amount key of _dispExpensesCommon with a label
                            ' and a rate-column tag. Cases 15 and 19 take their labels from
                            ' _himokuList with the group letters "E" and "F", and the rest use
                            ' _keihiList.
                            wKeihiCodeTemp1 = "20"  '"20"に設定　E11共通仮設費
                            wKeihiNameTemp1 = _himokuList.n("E")
                            ' The tag 積上分 marks the two group totals, E11 and F11. It goes into
                            ' the page 1 total rate cell of the line.
                            wHiritsu = "積上分"
                        Case 16
                            Debug.WriteLine(16)
                            ' Codes 24, 25 and 29 take the labels of expense codes 04, 05 and 09,
                            ' twenty below them, and are tagged 事業損失.
                            wKeihiCodeTemp1 = "24"  '"24"に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("04")
                            wHiritsu = "事業損失"
                        Case 17
                            Debug.WriteLine(17)
                            wKeihiCodeTemp1 = "25"  '"25"に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("05")
                            wHiritsu = "事業損失"
                        Case 18
                            Debug.WriteLine(18)
                            wKeihiCodeTemp1 = "29"  '"29"に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("09")
                            wHiritsu = "事業損失"
                        Case 19
                            Debug.WriteLine(19)
                            wKeihiCodeTemp1 = AllFTotalCode  '"F11重複カウント額"
                            wKeihiNameTemp1 = _himokuList.n("F")
                            wHiritsu = "積上分"
                        Case 20
                            Debug.WriteLine(20)
                            ' Codes 42, 44, 45 and 49 reuse the labels of expense codes 02, 04, 05
                            ' and 09, forty below them. Of these, only 49 carries a tag, その他.
                            wKeihiCodeTemp1 = "42"  '"42"に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("02")
                            wHiritsu = ""
                        Case 21
                            Debug.WriteLine(21)
                            wKeihiCodeTemp1 = "44"  '"44"に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("04")
                            wHiritsu = ""
                        Case 22
                            Debug.WriteLine(22)
                            wKeihiCodeTemp1 = "45"  '"45"に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("05")
                            wHiritsu = ""
                        Case 23
                            Debug.WriteLine(23)
                            wKeihiCodeTemp1 = "49"  '"49"に設定
                            wKeihiNameTemp1 = _keihiList.Keihi("09")
                            wHiritsu = "その他"
                        Case 24
                            Debug.WriteLine(24)
                            ' Code 54 takes its label from expense key 14, which breaks the offset
                            ' of forty used by the other F-group codes.
                            wKeihiCodeTemp1 = "54" '"54"に設定　業務委託料
                            wKeihiNameTemp1 = _keihiList.Keihi("14")
                            wHiritsu = ""
                    End Select

                    ' Same rule as the direct breakdown: a line appears only when its overall
                    ' total is nonzero.
                    If CDec(_dispExpensesCommon("00", wKeihiCodeTemp1)) <> 0 Then

                        ' On page 1 the tag from the case goes into the total rate cell next to
                        ' the total amount. Page 2 leaves both total cells empty.
                        If reportCnt = 1 Then
                            entData.Himoku1 = ""
                            entData.Himoku2 = wKeihiNameTemp1
                            entData.Hiritsu00 = wHiritsu
                            entData.Kingaku00 = _dispExpensesCommon("00", wKeihiCodeTemp1)
                            entData.Hiritsu01 = ""
                            entData.Kingaku01 = _dispExpensesCommon("01", wKeihiCodeTemp1)
                            entData.Hiritsu02 = ""
                            entData.Kingaku02 = _dispExpensesCommon("02", wKeihiCodeTemp1)
                            entData.Hiritsu03 = ""
                            entData.Kingaku03 = _dispExpensesCommon("03", wKeihiCodeTemp1)
                            entData.Hiritsu04 = ""
                            entData.Kingaku04 = _dispExpensesCommon("04", wKeihiCodeTemp1)
                            entData.Hiritsu05 = ""
                            entData.Kingaku05 = _dispExpensesCommon("05", wKeihiCodeTemp1)
                        Else
                            entData.Himoku1 = ""
                            entData.Himoku2 = wKeihiNameTemp1
                            entData.Hiritsu00 = ""
                            entData.Kingaku00 = ""
                            entData.Hiritsu01 = ""
                            entData.Kingaku01 = _dispExpensesCommon("06", wKeihiCodeTemp1)
                            entData.Hiritsu02 = ""
                            entData.Kingaku02 = _dispExpensesCommon("07", wKeihiCodeTemp1)
                            entData.Hiritsu03 = ""
                            entData.Kingaku03 = _dispExpensesCommon("08", wKeihiCodeTemp1)
                            entData.Hiritsu04 = ""
                            entData.Kingaku04 = _dispExpensesCommon("09", wKeihiCodeTemp1)
                            entData.Hiritsu05 = ""
                            entData.Kingaku05 = _dispExpensesCommon("10", wKeihiCodeTemp1)
                        End If

                        ' Code "54" is filled into the entity but not added here; it gets its own
                        ' row later as 業務委託料 or 一括計上価格. The next row block overwrites every field,
                        ' so the leftover values are not printed.
                        If i <> 24 Then
                            SetStandardValueDetailData(entData, dsTable, 99)
                        End If
                    End If
                Next
                '-------------------  ここまで合併後追加  --------------------------
                ''//'現場環境改善費率分 の表示
                If reportCnt = 1 Then
                    ' This row is printed before 共通仮設費率分, although it is computed after it.
                    entData.Himoku1 = ""
                    ' The two rate rows get no Himoku1 heading, so they appear as sub-lines under
                    ' 共通仮設費.
                    entData.Himoku2 = "現場環境改善費率分"
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = Gizouhyou5kankyou("00").Costs
                    ' Or evaluates both sides, so RateAssignment is read for every slot, even past
                    ' _workAreaCnt. This is why all eleven entries must exist. The rate cell is
                    ' blank when the area is unused or its rate is zero.
                    entData.Hiritsu01 = If(_workAreaCnt < 1 Or Gizouhyou5kankyou("01").RateAssignment = 0, "", Gizouhyou5kankyou("01").RateAssignment)
                    ' An area up to _workAreaCnt that was skipped prints the Costs its entity had
                    ' when created. Its rate cell is blank when RateAssignment is zero.
                    entData.Kingaku01 = Gizouhyou5kankyou("01").Costs
                    entData.Hiritsu02 = If(_workAreaCnt < 2 Or Gizouhyou5kankyou("02").RateAssignment = 0, "", Gizouhyou5kankyou("02").RateAssignment)
                    entData.Kingaku02 = Gizouhyou5kankyou("02").Costs
                    entData.Hiritsu03 = If(_workAreaCnt < 3 Or Gizouhyou5kankyou("03").RateAssignment = 0, "", Gizouhyou5kankyou("03").RateAssignment)
                    entData.Kingaku03 = Gizouhyou5kankyou("03").Costs
                    entData.Hiritsu04 = If(_workAreaCnt < 4 Or Gizouhyou5kankyou("04").RateAssignment = 0, "", Gizouhyou5kankyou("04").RateAssignment)
                    entData.Kingaku04 = Gizouhyou5kankyou("04").Costs
                    entData.Hiritsu05 = If(_workAreaCnt < 5 Or Gizouhyou5kankyou("05").RateAssignment = 0, "", Gizouhyou5kankyou("05").RateAssignment)
                    entData.Kingaku05 = Gizouhyou5kankyou("05").Costs
                Else
                    entData.Himoku1 = ""
                    entData.Himoku2 = "現場環境改善費率分"
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = ""
                    ' Page 2 compares with 6 to 10. For example, with _workAreaCnt 7 the rate
                    ' cells for areas 06 and 07 can show a value, and those for 08, 09 and 10 are
                    ' blank.
                    entData.Hiritsu01 = If(_workAreaCnt < 6 Or Gizouhyou5kankyou("06").RateAssignment = 0, "", Gizouhyou5kankyou("06").RateAssignment)
                    entData.Kingaku01 = Gizouhyou5kankyou("06").Costs
                    entData.Hiritsu02 = If(_workAreaCnt < 7 Or Gizouhyou5kankyou("07").RateAssignment = 0, "", Gizouhyou5kankyou("07").RateAssignment)
                    entData.Kingaku02 = Gizouhyou5kankyou("07").Costs
                    entData.Hiritsu03 = If(_workAreaCnt < 8 Or Gizouhyou5kankyou("08").RateAssignment = 0, "", Gizouhyou5kankyou("08").RateAssignment)
                    entData.Kingaku03 = Gizouhyou5kankyou("08").Costs
                    entData.Hiritsu04 = If(_workAreaCnt < 9 Or Gizouhyou5kankyou("09").RateAssignment = 0, "", Gizouhyou5kankyou("09").RateAssignment)
                    entData.Kingaku04 = Gizouhyou5kankyou("09").Costs
                    entData.Hiritsu05 = If(_workAreaCnt < 10 Or Gizouhyou5kankyou("10").RateAssignment = 0, "", Gizouhyou5kankyou("10").RateAssignment)
                    entData.Kingaku05 = Gizouhyou5kankyou("10").Costs
                End If
                ' This row passes 8 as the row argument, unlike the 共通仮設費率分 row below, which
                ' passes 1.
                SetStandardValueDetailData(entData, dsTable, 8)

                ''///'共通仮設費率分 の表示
                If reportCnt = 1 Then
                    entData.Himoku1 = ""
                    entData.Himoku2 = "共通仮設費率分"
                    entData.Hiritsu00 = ""
                    ' This is the sum of the per-area 共通仮設費率分 costs from the CalcExpenseRatio
                    ' loop. Areas with zero direct cost add nothing.
                    entData.Kingaku00 = c4Temp("00").Costs
                    ' RateAssignment is the per-area rate set by CalcExpenseRatio. The total
                    ' column never shows a rate for this row.
                    entData.Hiritsu01 = If(_workAreaCnt < 1 Or c4Temp("01").RateAssignment = 0, "", c4Temp("01").RateAssignment)
                    entData.Kingaku01 = c4Temp("01").Costs
                    entData.Hiritsu02 = If(_workAreaCnt < 2 Or c4Temp("02").RateAssignment = 0, "", c4Temp("02").RateAssignment)
                    entData.Kingaku02 = c4Temp("02").Costs
                    entData.Hiritsu03 = If(_workAreaCnt < 3 Or c4Temp("03").RateAssignment = 0, "", c4Temp("03").RateAssignment)
                    entData.Kingaku03 = c4Temp("03").Costs
                    entData.Hiritsu04 = If(_workAreaCnt < 4 Or c4Temp("04").RateAssignment = 0, "", c4Temp("04").RateAssignment)
                    entData.Kingaku04 = c4Temp("04").Costs
                    entData.Hiritsu05 = If(_workAreaCnt < 5 Or c4Temp("05").RateAssignment = 0, "", c4Temp("05").RateAssignment)
                    entData.Kingaku05 = c4Temp("05").Costs
                Else
                    entData.Himoku1 = ""
                    entData.Himoku2 = "共通仮設費率分"
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = ""
                    entData.Hiritsu01 = If(_workAreaCnt < 6 Or c4Temp("06").RateAssignment = 0, "", c4Temp("06").RateAssignment)
                    entData.Kingaku01 = c4Temp("06").Costs
                    entData.Hiritsu02 = If(_workAreaCnt < 7 Or c4Temp("07").RateAssignment = 0, "", c4Temp("07").RateAssignment)
                    entData.Kingaku02 = c4Temp("07").Costs
                    entData.Hiritsu03 = If(_workAreaCnt < 8 Or c4Temp("08").RateAssignment = 0, "", c4Temp("08").RateAssignment)
                    entData.Kingaku03 = c4Temp("08").Costs
                    entData.Hiritsu04 = If(_workAreaCnt < 9 Or c4Temp("09").RateAssignment = 0, "", c4Temp("09").RateAssignment)
                    entData.Kingaku04 = c4Temp("09").Costs
                    entData.Hiritsu05 = If(_workAreaCnt < 10 Or c4Temp("10").RateAssignment = 0, "", c4Temp("10").RateAssignment)
                    entData.Kingaku05 = c4Temp("10").Costs
                End If

                ' This row passes the argument 1, the same as the 共通仮設費 heading.
                SetStandardValueDetailData(entData, dsTable, 1)
                '-------------------  ここから合併後追加  --------------------------
                ' （標）G10純工事費 = G1 + G9(共通仮設費内訳）
                Dim dsJKoji As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                ' dsJKoji holds 純工事費 per slot. Its area values feed the 現場管理費 bases and the 工事原価
                ' sums below.
                For i As Integer = 0 To 10
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    dsJKoji.Add(code, 0)
                Next
                ' 純工事費 per area = direct cost + G9. For example, 10,000,000 + 650,000 =
                ' 10,650,000. This loop has no zero-cost skip, so such an area shows only its G9
                ' amount.
                For i As Integer = 1 To _workAreaCnt
                    ' Slots "01" up to the area count are filled here. Slots above it keep zero
                    ' and print as zero on the rows.
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    ' The direct cost is turned into text and parsed back by Convert.ToDecimal,
                    ' which reads it using the current culture's number format.
                    dsJKoji(code) = Convert.ToDecimal(_workAllChoku(code).ToString) + dsGKri(code)
                    dsJKoji("00") += dsJKoji(code)
                    ' Console output only. It prints the sum and its two parts.
                    Console.WriteLine("純工事費 " & dsJKoji(code) &
                                      " = " & _workAllChoku(code).ToString &
                                      " + " & dsGKri(code))
                Next

                ''//  ' （標）G10 純工事費 の表示
                If reportCnt = 1 Then
                    ' Heading row 純工事費, passed 2. Like the other computed totals, its column 00 is
                    ' the running sum built in the loop above.
                    entData.Himoku1 = "純工事費"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = dsJKoji("00")
                    entData.Hiritsu01 = ""
                    entData.Kingaku01 = dsJKoji("01")
                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = dsJKoji("02")
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = dsJKoji("03")
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = dsJKoji("04")
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = dsJKoji("05")
                Else
                    entData.Himoku1 = "純工事費"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = ""
                    entData.Hiritsu01 = ""
                    entData.Kingaku01 = dsJKoji("06")
                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = dsJKoji("07")
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = dsJKoji("08")
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = dsJKoji("09")
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = dsJKoji("10")
                End If

                SetStandardValueDetailData(entData, dsTable, 2)
                '-------------------  ここまで合併後追加  --------------------------

                '（標）現場管理費
                Dim GizouhyouG8dirG1 As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)
                ' GizouhyouG8dirG1 holds 現場管理費 per slot. The base is in TargetAmountForMoney and
                ' TargetAmountForRate, and Costs and RateAssignment hold the results after
                ' CalcExpenseRatio.
                For i As Integer = 0 To 10
                    Dim Gcode As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Dim GWork As DocumentPrintEntity = New DocumentPrintEntity()
                    GizouhyouG8dirG1.Add(Gcode, GWork)
                Next

                '（標）「現場管理費」の対象金額計算
                For i As Integer = 1 To _workAreaCnt
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    ' Zero-cost areas are skipped again. Their 現場管理費 base and cost stay as created
                    ' and add nothing to "00".
                    If _workAllChoku(code) = 0 Then

                    Else
                        ' ReplaceToWork loads this area's figures before Genbakanritaisyogaku
                        ' reads the shared arrays.
                        ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                        ' The site management base needs both the G5 target and the 純工事費 of the
                        ' same area, so dsJKoji must be complete before this loop.
                        GizouhyouG8dirG1(code).TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun, c2Temp(code).TargetAmountForMoney _
                                        , dsJKoji(code), _directConstructionCosts, _commonTemporaryConstruction, Nothing)
                        ' The rate base equals the target amount, and the "00" entry gathers the
                        ' bases of the computed areas.
                        GizouhyouG8dirG1(code).TargetAmountForRate = GizouhyouG8dirG1(code).TargetAmountForMoney

                        '全体の「現場管理費」の合計を加算する
                        GizouhyouG8dirG1("00").TargetAmountForRate += GizouhyouG8dirG1(code).TargetAmountForRate
                    End If
                Next

                Dim Gizouhyou8GenbaKanrihiGakuNaiwake As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                For i As Integer = 0 To 10
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Gizouhyou8GenbaKanrihiGakuNaiwake.Add(code, 0)
                Next

                For i As Integer = 1 To _workAreaCnt
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    If _workAllChoku(code) = 0 Then

                    Else
                        ' The total Costs in "00" is again the sum of the area results.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(code), GizouhyouG8dirG1(code), "2", GizouhyouG8dirG1(code).TargetAmountForRate, 0)
                        GizouhyouG8dirG1("00").Costs += GizouhyouG8dirG1(code).Costs
                    End If
                Next

                ''//' （標）現場管理費 の表示
                If reportCnt = 1 Then
                    ' Heading row 現場管理費, passed 3. Its column 00 is the summed area Costs from the
                    ' loop above.
                    entData.Himoku1 = "現場管理費"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = GizouhyouG8dirG1("00").Costs
                    ' The rate cells show the RateAssignment left by the category "2" calculation.
                    ' They are blank for areas above _workAreaCnt or with a zero rate.
                    entData.Hiritsu01 = If(_workAreaCnt < 1 Or GizouhyouG8dirG1("01").RateAssignment = 0, "", GizouhyouG8dirG1("01").RateAssignment)
                    entData.Kingaku01 = GizouhyouG8dirG1("01").Costs
                    entData.Hiritsu02 = If(_workAreaCnt < 2 Or GizouhyouG8dirG1("02").RateAssignment = 0, "", GizouhyouG8dirG1("02").RateAssignment)
                    entData.Kingaku02 = GizouhyouG8dirG1("02").Costs
                    entData.Hiritsu03 = If(_workAreaCnt < 3 Or GizouhyouG8dirG1("03").RateAssignment = 0, "", GizouhyouG8dirG1("03").RateAssignment)
                    entData.Kingaku03 = GizouhyouG8dirG1("03").Costs
                    entData.Hiritsu04 = If(_workAreaCnt < 4 Or GizouhyouG8dirG1("04").RateAssignment = 0, "", GizouhyouG8dirG1("04").RateAssignment)
                    entData.Kingaku04 = GizouhyouG8dirG1("04").Costs
                    entData.Hiritsu05 = If(_workAreaCnt < 5 Or GizouhyouG8dirG1("05").RateAssignment = 0, "", GizouhyouG8dirG1("05").RateAssignment)
                    entData.Kingaku05 = GizouhyouG8dirG1("05").Costs
                Else
                    entData.Himoku1 = "現場管理費"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = ""
                    entData.Hiritsu01 = If(_workAreaCnt < 6 Or GizouhyouG8dirG1("06").RateAssignment = 0, "", GizouhyouG8dirG1("06").RateAssignment)
                    entData.Kingaku01 = GizouhyouG8dirG1("06").Costs
                    entData.Hiritsu02 = If(_workAreaCnt < 7 Or GizouhyouG8dirG1("07").RateAssignment = 0, "", GizouhyouG8dirG1("07").RateAssignment)
                    entData.Kingaku02 = GizouhyouG8dirG1("07").Costs
                    entData.Hiritsu03 = If(_workAreaCnt < 8 Or GizouhyouG8dirG1("08").RateAssignment = 0, "", GizouhyouG8dirG1("08").RateAssignment)
                    entData.Kingaku03 = GizouhyouG8dirG1("08").Costs
                    entData.Hiritsu04 = If(_workAreaCnt < 9 Or GizouhyouG8dirG1("09").RateAssignment = 0, "", GizouhyouG8dirG1("09").RateAssignment)
                    entData.Kingaku04 = GizouhyouG8dirG1("09").Costs
                    entData.Hiritsu05 = If(_workAreaCnt < 10 Or GizouhyouG8dirG1("10").RateAssignment = 0, "", GizouhyouG8dirG1("10").RateAssignment)
                    entData.Kingaku05 = GizouhyouG8dirG1("10").Costs
                End If
                SetStandardValueDetailData(entData, dsTable, 3)

                '（標）工事原価 = 純工事費 + 現場管理費
                Dim GizouhyouKoujiGenka As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                ' GizouhyouKoujiGenka holds 工事原価 per slot. The area values are the bases passed to
                ' CalcGeneralManagementCostAmount and IPankanrihikeisan below, and "00" is what
                ' GetTotalIpankanrihi receives on the combined paths.
                For i As Integer = 0 To 10
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    GizouhyouKoujiGenka.Add(code, 0)
                Next
                ' There is no zero-cost skip here. A zero-cost area gets its 純工事費 plus the Costs
                ' its never-computed 現場管理費 entity holds.
                For i As Integer = 1 To _workAreaCnt
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    ' 工事原価 = 純工事費 + 現場管理費. For example, 10,650,000 + 1,200,000 = 11,850,000.
                    GizouhyouKoujiGenka(code) = dsJKoji(code) + GizouhyouG8dirG1(code).Costs
                    ' The total is the running sum of the area 工事原価 values.
                    GizouhyouKoujiGenka("00") += GizouhyouKoujiGenka(code)
                    Console.WriteLine("工事原価 " & GizouhyouKoujiGenka(code) &
                                      " = " & dsJKoji(code) &
                                      " + " & GizouhyouG8dirG1(code).Costs)
                Next

                ''//  ' （標）工事原価 の表示
                If reportCnt = 1 Then
                    ' Heading row 工事原価, passed 4.
                    entData.Himoku1 = "工事原価"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = GizouhyouKoujiGenka("00")
                    entData.Hiritsu01 = ""
                    entData.Kingaku01 = GizouhyouKoujiGenka("01")
                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = GizouhyouKoujiGenka("02")
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = GizouhyouKoujiGenka("03")
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = GizouhyouKoujiGenka("04")
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = GizouhyouKoujiGenka("05")
                Else
                    entData.Himoku1 = "工事原価"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    entData.Kingaku00 = ""
                    entData.Hiritsu01 = ""
                    entData.Kingaku01 = GizouhyouKoujiGenka("06")
                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = GizouhyouKoujiGenka("07")
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = GizouhyouKoujiGenka("08")
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = GizouhyouKoujiGenka("09")
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = GizouhyouKoujiGenka("10")
                End If
                SetStandardValueDetailData(entData, dsTable, 4)

                '（標）一般管理費
                Dim GizouhyouIpanKanrihi As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)
                ' This total stays zero unless the first character of OrderOrgan is 1. It is read
                ' only on that same path, as the divisor of the shares below.
                Dim ipanKanrihiTaisyoGakuTotal As Decimal = 0
                ' GizouhyouIpanKanrihi holds the general management figures per slot.
                ' TargetAmountForMoney is the base, Costs is the amount, and CostRate or
                ' RateAssignment is the printed rate.
                For i As Integer = 0 To 10
                    Dim Gcode As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Dim GWork As DocumentPrintEntity = New DocumentPrintEntity()
                    GizouhyouIpanKanrihi.Add(Gcode, GWork)
                Next
                ' The first character of OrderOrgan picks the calculation. A 1 computes and prints
                ' each area; anything else computes the total only and prints "0" in the area
                ' columns. OrderOrgan must be at least one character long, or Substring throws.
                ' Comparing with the number 1 converts that character to a number, so a non-digit
                ' first character raises InvalidCastException. The per-area targets here include
                ' areas with zero direct cost.
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    ' Because zero-cost areas still add their base to the total, the shares handed
                    ' to the other areas below add up to less than the whole whenever such a base
                    ' is nonzero.
                    For i As Integer = 1 To _workAreaCnt
                        Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                        ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        ' The base uses the area's 工事原価 and its G5 target from c2Temp, together
                        ' with the shared arrays that ReplaceToWork has just loaded for this area.
                        GizouhyouIpanKanrihi(code).TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(GizouhyouKoujiGenka(code), _directConstructionCosts, _commonTemporaryConstruction, c2Temp(code).TargetAmountForMoney)
                        ' This total is the divisor of the proportional shares. It must be nonzero
                        ' whenever an area with nonzero direct cost reaches that path.
                        ipanKanrihiTaisyoGakuTotal += GizouhyouIpanKanrihi(code).TargetAmountForMoney
                    Next
                End If

                ' All five result dictionaries get all eleven keys, because the display rows read
                ' up to "10" on either path.
                Dim GizouhyouG8BeforPayRateNaiwake As Dictionary(Of String, String) = New Dictionary(Of String, String)
                Dim GizouhyouG8ipankanrihiRate As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                Dim GizouhyouKeiyakuHosyouGaku As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                Dim GizouhyouG8ipankanrihiGaku As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                Dim dsRateGaku As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                For i As Integer = 0 To 10
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    ' The text defaults to empty. The 契約保証費 row therefore prints a blank Himoku2
                    ' unless a GetTotalIpankanrihi call writes the "00" entry.
                    GizouhyouG8BeforPayRateNaiwake.Add(code, "")
                    GizouhyouG8ipankanrihiRate.Add(code, 0)
                    GizouhyouKeiyakuHosyouGaku.Add(code, 0)
                    GizouhyouG8ipankanrihiGaku.Add(code, 0)
                    dsRateGaku.Add(code, 0)
                Next
                '特定と出直しで計算が変わるため
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    ' Inside this branch the first test has already passed, so the choice rests on
                    ' WorkKubun alone. A value of 1 takes the per-area path, and any other value
                    ' takes the proportional path.
                    If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 And _workExpensesBasic("00").WorkKubun = 1 Then
                        ' With WorkKubun 1, the per-area values come from GetTotalIpankanrihi1,
                        ' which receives the whole dictionaries.
                        GetTotalIpankanrihi1(GizouhyouIpanKanrihi, GizouhyouKeiyakuHosyouGaku, GizouhyouG8ipankanrihiRate, GizouhyouG8BeforPayRateNaiwake)
                        '経費計
                        Dim keiyakuHosyouGakuTotal As Decimal = 0
                        ' These are running totals that replace the "00" entries once the area
                        ' loop ends.
                        Dim ipankanrihiGakuTotal As Decimal = 0
                        Dim koujiKakakuTotal As Decimal = 0

                        ' When the overall direct cost is zero, the loop is skipped and the three
                        ' totals below are reset to zero. This replaces whatever
                        ' GetTotalIpankanrihi1 left in "00".
                        If _workAllChoku("00") <> 0 Then
                            For i As Integer = 1 To _workAreaCnt
                                Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                                If _workAllChoku(code) <> 0 Then
                                    ' IPankanrihikeisan receives the area's basic settings, 工事原価,
                                    ' general management cost and guarantee, then the entries for
                                    ' the amount and the price, a 0, and the area's code "54"
                                    ' amount. Those entries are what the rows later print, so any
                                    ' value it returns through them becomes the area's figures.
                                    CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(code), GizouhyouKoujiGenka(code),
                                             GizouhyouIpanKanrihi(code).Costs, GizouhyouKeiyakuHosyouGaku(code),
                                             GizouhyouG8ipankanrihiGaku(code), dsRateGaku(code), 0, _dispExpensesCommon(code, "54"))
                                End If
                                ' The sums run over every area, so zero-cost areas add their
                                ' untouched zeros.
                                keiyakuHosyouGakuTotal = keiyakuHosyouGakuTotal + GizouhyouKeiyakuHosyouGaku(code)
                                ipankanrihiGakuTotal = ipankanrihiGakuTotal + GizouhyouG8ipankanrihiGaku(code)
                                koujiKakakuTotal = koujiKakakuTotal + dsRateGaku(code)
                            Next
                        End If
                        ' The overall values are replaced by the sums of the area values, so the
                        ' total column matches the area columns.
                        GizouhyouKeiyakuHosyouGaku("00") = keiyakuHosyouGakuTotal
                        GizouhyouG8ipankanrihiGaku("00") = ipankanrihiGakuTotal
                        dsRateGaku("00") = koujiKakakuTotal
                    Else
                        ' On this path the total is computed once on the combined figures (index
                        ' 0). It is then shared out to the areas in proportion to each area's
                        ' general management base.
                        ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        ' Only the "00" entries are passed to GetTotalIpankanrihi, together with
                        ' the combined 工事原価. The area loop below shares out
                        ' GizouhyouIpanKanrihi("00").Costs and GizouhyouKeiyakuHosyouGaku("00").
                        GetTotalIpankanrihi(GizouhyouIpanKanrihi("00"), GizouhyouKeiyakuHosyouGaku("00"), GizouhyouG8ipankanrihiRate("00"), GizouhyouG8BeforPayRateNaiwake("00"), GizouhyouKoujiGenka("00"))
                        '経費計
                        Dim keiyakuHosyouGakuTotal As Decimal = 0
                        Dim ipankanrihiGakuTotal As Decimal = 0
                        Dim koujiKakakuTotal As Decimal = 0

                        ' With an overall direct cost of zero, the area loop is skipped and the
                        ' three "00" entries are reset to zero after it, as on the WorkKubun 1
                        ' path.
                        If _workAllChoku("00") <> 0 Then
                            For i As Integer = 1 To _workAreaCnt
                                Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                                ' Areas with zero direct cost get no share and no
                                ' IPankanrihikeisan call. Their guarantee, amount and price
                                ' entries stay at zero, while their base remains in the divisor.
                                If _workAllChoku(code) <> 0 Then
                                    ' Share = Int(total × area base / sum of bases). For example,
                                    ' a total of 1,000,000 with an area base of 3,000,000 out of
                                    ' 7,000,000 gives Int(428,571.43) = 428,571. Int rounds down,
                                    ' so the area shares can add up to slightly less than the
                                    ' total.
                                    GizouhyouIpanKanrihi(code).Costs = Int(GizouhyouIpanKanrihi("00").Costs * GizouhyouIpanKanrihi(code).TargetAmountForMoney / ipanKanrihiTaisyoGakuTotal)
                                    ' This reads GizouhyouKeiyakuHosyouGaku("00") as the overall
                                    ' guarantee. "00" may therefore be overwritten only after the
                                    ' loop ends.
                                    GizouhyouKeiyakuHosyouGaku(code) = Int(GizouhyouKeiyakuHosyouGaku("00") * GizouhyouIpanKanrihi(code).TargetAmountForMoney / ipanKanrihiTaisyoGakuTotal)
                                    ' The area's shares of cost and guarantee, computed just
                                    ' above, are what IPankanrihikeisan receives here in place of
                                    ' an area-level calculation of those two amounts.
                                    CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(code), GizouhyouKoujiGenka(code),
                                             GizouhyouIpanKanrihi(code).Costs, GizouhyouKeiyakuHosyouGaku(code),
                                             GizouhyouG8ipankanrihiGaku(code), dsRateGaku(code), 0, _dispExpensesCommon(code, "54"))
                                End If
                                keiyakuHosyouGakuTotal = keiyakuHosyouGakuTotal + GizouhyouKeiyakuHosyouGaku(code)
                                ipankanrihiGakuTotal = ipankanrihiGakuTotal + GizouhyouG8ipankanrihiGaku(code)
                                koujiKakakuTotal = koujiKakakuTotal + dsRateGaku(code)
                            Next
                        End If
                        ' The overall guarantee is replaced by the sum of the rounded-down shares,
                        ' so column 00 equals the sum of the area columns.
                        GizouhyouKeiyakuHosyouGaku("00") = keiyakuHosyouGakuTotal
                        GizouhyouG8ipankanrihiGaku("00") = ipankanrihiGakuTotal
                        dsRateGaku("00") = koujiKakakuTotal
                    End If
                ElseIf _workAllChoku("00") > 0 Then
                    ' The total-only path works on the combined figures alone. Only the "00"
                    ' entries are passed to the calculations, and the rows print "0" for every
                    ' area.
                    ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    GetTotalIpankanrihi(GizouhyouIpanKanrihi("00"), GizouhyouKeiyakuHosyouGaku("00"), GizouhyouG8ipankanrihiRate("00"), GizouhyouG8BeforPayRateNaiwake("00"), GizouhyouKoujiGenka("00"))
                    ' This final call uses the "00" basic settings and the overall code "54"
                    ' amount, so dsRateGaku("00") is computed from the combined figures.
                    CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"), GizouhyouKoujiGenka("00"),
                             GizouhyouIpanKanrihi("00").Costs, GizouhyouKeiyakuHosyouGaku("00"),
                             GizouhyouG8ipankanrihiGaku("00"), dsRateGaku("00"), 0, _dispExpensesCommon("00", "54"))
                End If

                '一般管理費 の表示
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    If reportCnt = 1 Then
                        ' The heading row carries both the label and, in Himoku2, the advance
                        ' payment rate from the "00" settings. That text is the same for every
                        ' area.
                        entData.Himoku1 = "一般管理費"
                        ' The advance payment rate is printed next to the label on both pages.
                        entData.Himoku2 = "前払金率" & _workExpensesBasic("00").BeforPayRate & "%"
                        entData.Hiritsu00 = ""
                        ' On the per-area paths this is the sum of the area amounts, set after the
                        ' loops above.
                        entData.Kingaku00 = GizouhyouG8ipankanrihiGaku("00")
                        ' The per-area rate cells show CostRate and are blank for unused areas or
                        ' a zero rate.
                        entData.Hiritsu01 = If(_workAreaCnt < 1 Or GizouhyouIpanKanrihi("01").CostRate = 0, "", GizouhyouIpanKanrihi("01").CostRate)
                        entData.Kingaku01 = GizouhyouG8ipankanrihiGaku("01")
                        entData.Hiritsu02 = If(_workAreaCnt < 2 Or GizouhyouIpanKanrihi("02").CostRate = 0, "", GizouhyouIpanKanrihi("02").CostRate)
                        entData.Kingaku02 = GizouhyouG8ipankanrihiGaku("02")
                        entData.Hiritsu03 = If(_workAreaCnt < 3 Or GizouhyouIpanKanrihi("03").CostRate = 0, "", GizouhyouIpanKanrihi("03").CostRate)
                        entData.Kingaku03 = GizouhyouG8ipankanrihiGaku("03")
                        entData.Hiritsu04 = If(_workAreaCnt < 4 Or GizouhyouIpanKanrihi("04").CostRate = 0, "", GizouhyouIpanKanrihi("04").CostRate)
                        entData.Kingaku04 = GizouhyouG8ipankanrihiGaku("04")
                        entData.Hiritsu05 = If(_workAreaCnt < 5 Or GizouhyouIpanKanrihi("05").CostRate = 0, "", GizouhyouIpanKanrihi("05").CostRate)
                        entData.Kingaku05 = GizouhyouG8ipankanrihiGaku("05")
                    Else
                        entData.Himoku1 = "一般管理費"
                        entData.Himoku2 = "前払金率" & _workExpensesBasic("00").BeforPayRate & "%"
                        entData.Hiritsu00 = ""
                        entData.Kingaku00 = ""
                        entData.Hiritsu01 = If(_workAreaCnt < 6 Or GizouhyouIpanKanrihi("06").CostRate = 0, "", GizouhyouIpanKanrihi("06").CostRate)
                        entData.Kingaku01 = GizouhyouG8ipankanrihiGaku("06")
                        entData.Hiritsu02 = If(_workAreaCnt < 7 Or GizouhyouIpanKanrihi("07").CostRate = 0, "", GizouhyouIpanKanrihi("07").CostRate)
                        entData.Kingaku02 = GizouhyouG8ipankanrihiGaku("07")
                        entData.Hiritsu03 = If(_workAreaCnt < 8 Or GizouhyouIpanKanrihi("08").CostRate = 0, "", GizouhyouIpanKanrihi("08").CostRate)
                        entData.Kingaku03 = GizouhyouG8ipankanrihiGaku("08")
                        entData.Hiritsu04 = If(_workAreaCnt < 9 Or GizouhyouIpanKanrihi("09").CostRate = 0, "", GizouhyouIpanKanrihi("09").CostRate)
                        entData.Kingaku04 = GizouhyouG8ipankanrihiGaku("09")
                        entData.Hiritsu05 = If(_workAreaCnt < 10 Or GizouhyouIpanKanrihi("10").CostRate = 0, "", GizouhyouIpanKanrihi("10").CostRate)
                        entData.Kingaku05 = GizouhyouG8ipankanrihiGaku("10")
                    End If
                Else
                    If reportCnt = 1 Then
                        entData.Himoku1 = "一般管理費"
                        ' The advance payment label is built the same way in both layouts and on
                        ' both pages.
                        entData.Himoku2 = "前払金率" & _workExpensesBasic("00").BeforPayRate & "%"
                        ' The total rate is shown only when it lies strictly between 0 and 1000.
                        If (GizouhyouIpanKanrihi("00").RateAssignment > 0 AndAlso GizouhyouIpanKanrihi("00").RateAssignment < 1000) Then
                            ' The value goes into the total rate cell as it stands. The total-only
                            ' layout is the only one that shows RateAssignment for this row,
                            ' because the per-area layout shows CostRate.
                            entData.Hiritsu00 = GizouhyouIpanKanrihi("00").RateAssignment
                        Else
                            entData.Hiritsu00 = ""
                        End If

                        ' Column 00 here is the amount IPankanrihikeisan produced for the combined
                        ' figures, or zero when the overall direct cost was not positive.
                        entData.Kingaku00 = GizouhyouG8ipankanrihiGaku("00")
                        entData.Hiritsu01 = ""
                        ' Area cells get the string "0" here, not a blank, on both pages.
                        entData.Kingaku01 = "0"
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = "0"
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = "0"
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = "0"
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = "0"
                    Else
                        entData.Himoku1 = "一般管理費"
                        entData.Himoku2 = "前払金率" & _workExpensesBasic("00").BeforPayRate & "%"
                        entData.Hiritsu00 = ""
                        entData.Kingaku00 = ""
                        entData.Hiritsu01 = ""
                        entData.Kingaku01 = "0"
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = "0"
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = "0"
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = "0"
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = "0"
                    End If

                End If

                ' This row passes 5, the same argument used by the 業務委託料 and 工事価格 rows below.
                SetStandardValueDetailData(entData, dsTable, 5)

                '（標）契約保証費
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    If reportCnt = 1 Then
                        entData.Himoku1 = "契約保証費"
                        ' The label text comes from the "00" entry only, on both pages. It stays
                        ' empty if the general management calculations did not fill it.
                        entData.Himoku2 = GizouhyouG8BeforPayRateNaiwake("00")
                        entData.Hiritsu00 = ""
                        ' On both per-area paths this is the sum of the area guarantees, set after
                        ' their loops.
                        entData.Kingaku00 = GizouhyouKeiyakuHosyouGaku("00")
                        ' On the proportional path only the "00" entry of
                        ' GizouhyouG8ipankanrihiRate is filled, so the area rate cells stay blank.
                        ' Only the WorkKubun 1 path can fill them per area.
                        entData.Hiritsu01 = If(_workAreaCnt < 1 Or GizouhyouG8ipankanrihiRate("01") = 0, "", GizouhyouG8ipankanrihiRate("01"))
                        ' Each area column shows the guarantee computed for that area, or its
                        ' rounded-down share on the proportional path.
                        entData.Kingaku01 = GizouhyouKeiyakuHosyouGaku("01")
                        entData.Hiritsu02 = If(_workAreaCnt < 2 Or GizouhyouG8ipankanrihiRate("02") = 0, "", GizouhyouG8ipankanrihiRate("02"))
                        entData.Kingaku02 = GizouhyouKeiyakuHosyouGaku("02")
                        entData.Hiritsu03 = If(_workAreaCnt < 3 Or GizouhyouG8ipankanrihiRate("03") = 0, "", GizouhyouG8ipankanrihiRate("03"))
                        entData.Kingaku03 = GizouhyouKeiyakuHosyouGaku("03")
                        entData.Hiritsu04 = If(_workAreaCnt < 4 Or GizouhyouG8ipankanrihiRate("04") = 0, "", GizouhyouG8ipankanrihiRate("04"))
                        entData.Kingaku04 = GizouhyouKeiyakuHosyouGaku("04")
                        entData.Hiritsu05 = If(_workAreaCnt < 5 Or GizouhyouG8ipankanrihiRate("05") = 0, "", GizouhyouG8ipankanrihiRate("05"))
                        entData.Kingaku05 = GizouhyouKeiyakuHosyouGaku("05")
                    Else
                        entData.Himoku1 = "契約保証費"
                        entData.Himoku2 = GizouhyouG8BeforPayRateNaiwake("00")
                        entData.Hiritsu00 = ""
                        entData.Kingaku00 = ""
                        entData.Hiritsu01 = If(_workAreaCnt < 6 Or GizouhyouG8ipankanrihiRate("06") = 0, "", GizouhyouG8ipankanrihiRate("06"))
                        entData.Kingaku01 = GizouhyouKeiyakuHosyouGaku("06")
                        entData.Hiritsu02 = If(_workAreaCnt < 7 Or GizouhyouG8ipankanrihiRate("07") = 0, "", GizouhyouG8ipankanrihiRate("07"))
                        entData.Kingaku02 = GizouhyouKeiyakuHosyouGaku("07")
                        entData.Hiritsu03 = If(_workAreaCnt < 8 Or GizouhyouG8ipankanrihiRate("08") = 0, "", GizouhyouG8ipankanrihiRate("08"))
                        entData.Kingaku03 = GizouhyouKeiyakuHosyouGaku("08")
                        entData.Hiritsu04 = If(_workAreaCnt < 9 Or GizouhyouG8ipankanrihiRate("09") = 0, "", GizouhyouG8ipankanrihiRate("09"))
                        entData.Kingaku04 = GizouhyouKeiyakuHosyouGaku("09")
                        entData.Hiritsu05 = If(_workAreaCnt < 10 Or GizouhyouG8ipankanrihiRate("10") = 0, "", GizouhyouG8ipankanrihiRate("10"))
                        entData.Kingaku05 = GizouhyouKeiyakuHosyouGaku("10")

                    End If
                Else
                    If reportCnt = 1 Then
                        entData.Himoku1 = "契約保証費"
                        ' Page 1 of the total-only layout prints the overall guarantee and the
                        ' "00" rate, and the area columns show the text "0".
                        entData.Himoku2 = GizouhyouG8BeforPayRateNaiwake("00")
                        ' For total-only order organs, the overall rate appears in the total
                        ' column.
                        entData.Hiritsu00 = GizouhyouG8ipankanrihiRate("00")
                        entData.Kingaku00 = GizouhyouKeiyakuHosyouGaku("00")
                        entData.Hiritsu01 = ""
                        entData.Kingaku01 = "0"
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = "0"
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = "0"
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = "0"
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = "0"
                    Else
                        entData.Himoku1 = "契約保証費"
                        entData.Himoku2 = GizouhyouG8BeforPayRateNaiwake("00")
                        entData.Hiritsu00 = ""
                        entData.Kingaku00 = ""
                        entData.Hiritsu01 = ""
                        entData.Kingaku01 = "0"
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = "0"
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = "0"
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = "0"
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = "0"

                    End If

                End If

                ' This row passes 16, a value no other row of this method uses.
                SetStandardValueDetailData(entData, dsTable, 16)
                '（標）業務委託料　または （標）一括計上価格
                If _dispExpensesCommon("00", "54") <> 0 Then
                    '（表示名称柔軟対応）一括計上価格「0」以外は一括計上価格とする
                    If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                        ' This row is built only when the overall code "54" amount is nonzero.
                        ' That is the amount the common breakdown loop left out as a line of its
                        ' own.
                        If reportCnt = 1 Then
                            ' This branch is reached only when the first character compared equal
                            ' to 1, so this test fails and page 1 also takes 一括計上価格.
                            If _workExpensesBasic("00").OrderOrgan.ToString.Substring(0, 1) = 0 Then
                                entData.Himoku1 = "業務委託料"
                            Else
                                entData.Himoku1 = "一括計上価格"
                            End If

                            entData.Himoku2 = ""
                            entData.Hiritsu00 = ""
                            ' Column 00 shows the overall code "54" amount, and the area columns
                            ' show each area's own amount. No rate is printed.
                            entData.Kingaku00 = _dispExpensesCommon("00", "54")
                            entData.Hiritsu01 = ""
                            entData.Kingaku01 = _dispExpensesCommon("01", "54")
                            entData.Hiritsu02 = ""
                            entData.Kingaku02 = _dispExpensesCommon("02", "54")
                            entData.Hiritsu03 = ""
                            entData.Kingaku03 = _dispExpensesCommon("03", "54")
                            entData.Hiritsu04 = ""
                            entData.Kingaku04 = _dispExpensesCommon("04", "54")
                            entData.Hiritsu05 = ""
                            entData.Kingaku05 = _dispExpensesCommon("05", "54")
                        Else
                            ' Page 2 always uses the label 一括計上価格 on this path, the same label
                            ' page 1 ends up with.
                            entData.Himoku1 = "一括計上価格"
                            entData.Himoku2 = ""
                            entData.Hiritsu00 = ""
                            entData.Kingaku00 = ""
                            entData.Hiritsu01 = ""
                            entData.Kingaku01 = _dispExpensesCommon("06", "54")
                            entData.Hiritsu02 = ""
                            entData.Kingaku02 = _dispExpensesCommon("07", "54")
                            entData.Hiritsu03 = ""
                            entData.Kingaku03 = _dispExpensesCommon("08", "54")
                            entData.Hiritsu04 = ""
                            entData.Kingaku04 = _dispExpensesCommon("09", "54")
                            entData.Hiritsu05 = ""
                            entData.Kingaku05 = _dispExpensesCommon("10", "54")

                        End If
                        SetStandardValueDetailData(entData, dsTable, 5)
                    Else
                        ' For other order organs only page 1 gets this row, so page 2 has one row
                        ' fewer.
                        If reportCnt = 1 Then

                            ' Here the first character did not equal 1. A 0 labels the row 業務委託料,
                            ' and any other digit labels it 一括計上価格.
                            If _workExpensesBasic("00").OrderOrgan.ToString.Substring(0, 1) = 0 Then
                                entData.Himoku1 = "業務委託料"
                            Else
                                entData.Himoku1 = "一括計上価格"
                            End If

                            entData.Himoku2 = ""
                            entData.Hiritsu00 = ""
                            entData.Kingaku00 = _dispExpensesCommon("00", "54")
                            entData.Hiritsu01 = ""
                            entData.Kingaku01 = "0"
                            entData.Hiritsu02 = ""
                            entData.Kingaku02 = "0"
                            entData.Hiritsu03 = ""
                            entData.Kingaku03 = "0"
                            entData.Hiritsu04 = ""
                            entData.Kingaku04 = "0"
                            entData.Hiritsu05 = ""
                            entData.Kingaku05 = "0"
                            SetStandardValueDetailData(entData, dsTable, 5)
                        End If

                    End If
                End If
                '-------------------  ここから合併後追加  --------------------------
                '（標）工事価格(税抜き）
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then

                    ' dsRateGaku holds the price without tax for each slot. It is also the base
                    ' for the tax and the contract total below.
                    If reportCnt = 1 Then
                        ' Heading row 工事価格, passed 5. It shows the price without tax that
                        ' IPankanrihikeisan placed in dsRateGaku for each slot.
                        entData.Himoku1 = "工事価格"
                        entData.Himoku2 = ""
                        entData.Hiritsu00 = ""
                        ' On the per-area paths, column 00 is the sum of the area prices, set
                        ' after their loops.
                        entData.Kingaku00 = dsRateGaku("00")
                        entData.Hiritsu01 = ""
                        entData.Kingaku01 = dsRateGaku("01")
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = dsRateGaku("02")
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = dsRateGaku("03")
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = dsRateGaku("04")
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = dsRateGaku("05")
                    Else
                        entData.Himoku1 = "工事価格"
                        entData.Himoku2 = ""
                        entData.Hiritsu00 = ""
                        entData.Kingaku00 = ""
                        entData.Hiritsu01 = ""
                        entData.Kingaku01 = dsRateGaku("06")
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = dsRateGaku("07")
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = dsRateGaku("08")
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = dsRateGaku("09")
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = dsRateGaku("10")

                    End If
                    SetStandardValueDetailData(entData, dsTable, 5)

                Else
                    ' This row is built the same way on every page, so column 00 carries the total
                    ' on page 2 as well.
                    entData.Himoku1 = "工事価格"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    ' On the total-only path, dsRateGaku("00") is the price IPankanrihikeisan
                    ' produced for the combined figures, or zero when the overall direct cost was
                    ' not positive.
                    entData.Kingaku00 = dsRateGaku("00")
                    entData.Hiritsu01 = ""
                    entData.Kingaku01 = 0
                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = 0
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = 0
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = 0
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = 0
                    SetStandardValueDetailData(entData, dsTable, 5)
                End If

                ' Shouhizei holds the tax and GizouhyouG1G18no the price with tax for each slot.
                ' Both start at zero for all eleven keys, so unused slots print zero.
                Dim Shouhizei As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                Dim GizouhyouG1G18no As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
                For i As Integer = 0 To 10
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    Shouhizei.Add(code, 0)
                    GizouhyouG1G18no.Add(code, 0)
                Next

                ' The loop starts at 0, so the total is taxed on its own combined price rather
                ' than summed from the areas. Column 00 can therefore differ from the sum of the
                ' area tax cells.
                For i As Integer = 0 To _workAreaCnt
                    ' Slots above _workAreaCnt are not visited and keep their zero tax and total.
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    ' Tax = TC(price × ShohiZei / 100, 1), using the "00" rate for every slot. For
                    ' example, 12,000,000 × 10 / 100 = 1,200,000 before TC. The contract total is
                    ' the price plus that tax.
                    Shouhizei(code) = OriginalFunctions.TC(dsRateGaku(code) * _workExpensesBasic("00").ShohiZei / 100, 1)
                    GizouhyouG1G18no(code) = dsRateGaku(code) + Shouhizei(code)

                Next

                ' Uses the same OrderOrgan test as the general management rows, so the tax rows
                ' follow the same per-area or total-only layout.
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    '  （標）消費税　内訳計算
                    If reportCnt = 1 Then
                        entData.Himoku1 = "消費税"
                        entData.Himoku2 = ""
                        entData.Hiritsu00 = ""
                        entData.Kingaku00 = Shouhizei("00")
                        ' The rate cell shows the area's own ShohiZei. It is blank when the area's
                        ' tax is zero or the area is unused.
                        entData.Hiritsu01 = If(_workAreaCnt < 1 Or Shouhizei("01") = 0, "", _workExpensesBasic("01").ShohiZei)
                        entData.Kingaku01 = Shouhizei("01")
                        entData.Hiritsu02 = If(_workAreaCnt < 2 Or Shouhizei("02") = 0, "", _workExpensesBasic("02").ShohiZei)
                        entData.Kingaku02 = Shouhizei("02")
                        entData.Hiritsu03 = If(_workAreaCnt < 3 Or Shouhizei("03") = 0, "", _workExpensesBasic("03").ShohiZei)
                        entData.Kingaku03 = Shouhizei("03")
                        entData.Hiritsu04 = If(_workAreaCnt < 4 Or Shouhizei("04") = 0, "", _workExpensesBasic("04").ShohiZei)
                        entData.Kingaku04 = Shouhizei("04")
                        entData.Hiritsu05 = If(_workAreaCnt < 5 Or Shouhizei("05") = 0, "", _workExpensesBasic("05").ShohiZei)
                        entData.Kingaku05 = Shouhizei("05")
                    Else
                        entData.Himoku1 = "消費税"
                        entData.Himoku2 = ""
                        entData.Hiritsu00 = ""
                        entData.Kingaku00 = ""
                        entData.Hiritsu01 = If(_workAreaCnt < 6 Or Shouhizei("06") = 0, "", _workExpensesBasic("06").ShohiZei)
                        entData.Kingaku01 = Shouhizei("06")
                        entData.Hiritsu02 = If(_workAreaCnt < 7 Or Shouhizei("07") = 0, "", _workExpensesBasic("07").ShohiZei)
                        entData.Kingaku02 = Shouhizei("07")
                        entData.Hiritsu03 = If(_workAreaCnt < 8 Or Shouhizei("08") = 0, "", _workExpensesBasic("08").ShohiZei)
                        entData.Kingaku03 = Shouhizei("08")
                        entData.Hiritsu04 = If(_workAreaCnt < 9 Or Shouhizei("09") = 0, "", _workExpensesBasic("09").ShohiZei)
                        entData.Kingaku04 = Shouhizei("09")
                        entData.Hiritsu05 = If(_workAreaCnt < 10 Or Shouhizei("10") = 0, "", _workExpensesBasic("10").ShohiZei)
                        entData.Kingaku05 = Shouhizei("10")
                    End If
                Else
                    If reportCnt = 1 Then
                        entData.Himoku1 = "消費税"
                        entData.Himoku2 = ""
                        ' In the total-only layout, the "00" ShohiZei rate goes into the total
                        ' rate cell on page 1. Page 2 leaves that cell empty.
                        entData.Hiritsu00 = _workExpensesBasic("00").ShohiZei
                        entData.Kingaku00 = Shouhizei("00")
                        entData.Hiritsu01 = ""
                        entData.Kingaku01 = "0"
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = "0"
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = "0"
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = "0"
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = "0"
                    Else
                        entData.Himoku1 = "消費税"
                        entData.Himoku2 = ""
                        entData.Hiritsu00 = ""
                        entData.Kingaku00 = ""
                        entData.Hiritsu01 = ""
                        entData.Kingaku01 = "0"
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = "0"
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = "0"
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = "0"
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = "0"
                    End If
                End If
                ' This row passes 15 as the row argument.
                SetStandardValueDetailData(entData, dsTable, 15)

                ''' （標）請負工事費
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    '-------------------  ここから合併後追加  --------------------------
                    If reportCnt = 1 Then
                        entData.Himoku1 = "請負工事費"
                        entData.Himoku2 = ""
                        entData.Hiritsu00 = ""
                        ' 請負工事費 in each slot is the 工事価格 plus the 消費税 computed above for the same
                        ' slot.
                        entData.Kingaku00 = GizouhyouG1G18no("00")
                        entData.Hiritsu01 = ""
                        entData.Kingaku01 = GizouhyouG1G18no("01")
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = GizouhyouG1G18no("02")
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = GizouhyouG1G18no("03")
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = GizouhyouG1G18no("04")
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = GizouhyouG1G18no("05")
                    Else
                        entData.Himoku1 = "請負工事費"
                        entData.Himoku2 = ""
                        entData.Hiritsu00 = ""
                        entData.Kingaku00 = ""
                        entData.Hiritsu01 = ""
                        entData.Kingaku01 = GizouhyouG1G18no("06")
                        entData.Hiritsu02 = ""
                        entData.Kingaku02 = GizouhyouG1G18no("07")
                        entData.Hiritsu03 = ""
                        entData.Kingaku03 = GizouhyouG1G18no("08")
                        entData.Hiritsu04 = ""
                        entData.Kingaku04 = GizouhyouG1G18no("09")
                        entData.Hiritsu05 = ""
                        entData.Kingaku05 = GizouhyouG1G18no("10")

                    End If
                    '-------------------  ここまで合併後追加  --------------------------
                Else
                    ' Built the same on every page, like the 工事価格 row for total-only order organs.
                    entData.Himoku1 = "請負工事費"
                    entData.Himoku2 = ""
                    entData.Hiritsu00 = ""
                    ' Column 00 carries the overall price plus tax. The area columns get the
                    ' number 0, as in the total-only 工事価格 row.
                    entData.Kingaku00 = GizouhyouG1G18no("00")
                    entData.Hiritsu01 = ""
                    entData.Kingaku01 = 0
                    entData.Hiritsu02 = ""
                    entData.Kingaku02 = 0
                    entData.Hiritsu03 = ""
                    entData.Kingaku03 = 0
                    entData.Hiritsu04 = ""
                    entData.Kingaku04 = 0
                    entData.Hiritsu05 = ""
                    entData.Kingaku05 = 0

                End If
                ' This is the last row of the table and passes 14.
                SetStandardValueDetailData(entData, dsTable, 14)

            Catch ex As Exception
                ' Any failure is logged and rethrown, so the caller never receives a partly built
                ' table.
                Logger.WriteError(ex)
                ' Throw ex rethrows the same exception object, with its stack trace starting again
                ' at this statement.
                Throw ex
            End Try

            ' This line is reached only when every step succeeded, so the caller gets the finished
            ' table for the requested page.
            Return dsTable
        End Function

    End Class
End Namespace
