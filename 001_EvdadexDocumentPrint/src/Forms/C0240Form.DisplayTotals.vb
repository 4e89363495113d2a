' Computes the cost figures that C0240Form shows for each work area. Area keys are two-digit
' strings. Detail rows are turned into rate-adjusted direct construction cost totals. Amounts in a
' detail table are recalculated and rounded row by row. Precomputed cost tables are copied into
' the display dictionaries _dispExpensesDirect1/2 and _dispExpensesCommon. The methods share the
' form's fields: _workAllChoku1/2 receives per-area direct cost totals from both calculation
' methods, and the area key "00" of _dispExpensesCommon accumulates a running total across areas.
' That total needs SetDispExpensesTableCommon to be called once per area.
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Repositories
Imports Evdadex.DocumentPrint.Services
Imports Evdadex.Operation
Imports Evdadex.Operation.Repositories

Namespace Forms
    Partial Public Class C0240Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "内訳データ取得(明細データ)"
        ''' <summary>
        ''' 目次データ取得(明細データ作成)(初期表示用)
        ''' </summary>
        ''' <param name="areaCnt">工区数</param>
        ''' <remarks></remarks>
        Private Sub MakeUchiwakeDataDetailInitC2(ByVal areaCnt As Integer)

            Dim WK_DETAILS As DataTable = New DataTable("WK_DETAILS")

            ' Turns the area number into the two-digit key used by every dictionary below, e.g. 3
            ' becomes "03"; a number of 100 or more keeps all its digits.
            Dim Area_Cnt As String = areaCnt.ToString.PadLeft(2, "0")               'Area_Cntはワーク系実行集計用工区

            Try

                ' Everything from here on sits inside the Try, so a failed read or conversion is
                ' logged and then passed to the caller.
                Dim tbl As DataTable = GetDetailData()            '内訳情報取得                          '2021/03/23 アルゴリズム変更

                Dim SumKingaku As Decimal = 0
                Dim Sumtanka2 As Decimal = 0

                ' When the table is Nothing or empty, no field is touched, and the values from any
                ' earlier run stay in place.
                If tbl IsNot Nothing AndAlso tbl.Rows.Count > 0 Then
                    Dim CttyCode As String
                    Dim Tani_Code As String

                    Dim suryo1 As Decimal
                    Dim suryo2 As Decimal
                    Dim Tanka1 As Decimal
                    Dim Tanka2 As Decimal
                    For Each row As DataRow In tbl.Rows                                                 '2021/03/23 アルゴリズム変更
                        ' Only rows whose kousyu_nbr is 6 contribute. CInt raises an error if that
                        ' column does not hold a number.
                        If CInt(row("kousyu_nbr").ToString) = 6 Then
                            CttyCode = row("keihi_kbn").ToString
                            Dim Syubetsunbr = Parse.ToString(row("syubetsu_nbr"), False).Trim
                            suryo1 = 0 : suryo2 = 0

                            ' The unit prices are scaled by the rate typed into
                            ' TankaRateTextBoxEx, and Int then drops the fraction. For example,
                            ' tanka 1234 at rate 0.95 gives 1172.3, which becomes 1172. Text that
                            ' is not numeric makes CDec raise an error.
                            Tanka1 = Int(Parse.ToDecimal(row("tanka"), False) * CDec(TankaRateTextBoxEx.Text))
                            Tanka2 = Int(Parse.ToDecimal(row("tanka2"), False) * CDec(TankaRateTextBoxEx.Text))

                            Tani_Code = row("tani_code").ToString
                            ' Quantities for unit code C1 are stored a hundred times larger, so
                            ' they are divided back. For example, a stored 250 becomes 2.5.
                            If Tani_Code = "C1" Then
                                suryo1 = Parse.ToDecimal(row("suryo1") / 100, False)
                                suryo2 = Parse.ToDecimal(row("suryo2") / 100, False)
                            Else
                                suryo1 = Parse.ToDecimal(row("suryo1"), False)
                                suryo2 = Parse.ToDecimal(row("suryo2"), False)
                            End If

                            ' This is a string comparison on the first character, so codes
                            ' beginning "0" to "4" count. A code beginning "7" counts only when
                            ' its eighth character is "0", and such a code must be at least eight
                            ' characters long or Substring fails. Codes beginning with any other
                            ' character are left out of both totals.
                            If CttyCode.Substring(0, 1) < "5" OrElse (CttyCode.Substring(0, 1) = "7" AndAlso CttyCode.Substring(7, 1) = "0") Then    '2021/01/28 収集埋立補正時2021/01/22 '仮設物税抜き 2022/01/26・ 機械器具回収税抜き2023/12/05・建物取壊し税抜き 2024/01/09
                                ' Each row's amount is truncated before it is added. For example,
                                ' 2.5 × 1172 = 2930 is added to SumKingaku and 2.5 × 1000.4 stays
                                ' whole after rounding only if the product is whole.
                                SumKingaku += Int(suryo1 * Tanka1)
                                Sumtanka2 += Int(suryo2 * Tanka2)
                            End If

                        End If
                    Next
                    '以下の文言は、苗代直接工事費計を表示する                                                 2021/03/23
                    Dim HedCode As String = String.Empty
                    ' Slots 1 to 15 are rebuilt from the _saveExpensesDirect values rather than
                    ' from the displayed ones. Running this again with a new rate therefore
                    ' applies the rate once, instead of compounding it.
                    For i As Integer = 1 To 15
                        HedCode = CommonDocumentPrint.ChangeStrings(i, 2)
                        _dispExpensesDirect1(Area_Cnt, HedCode) = Int(_saveExpensesDirect1(Area_Cnt, HedCode) * CDec(TankaRateTextBoxEx.Text)) '内訳の苗代に調整率を乗じる 
                        _dispExpensesDirect2(Area_Cnt, HedCode) = Int(_saveExpensesDirect2(Area_Cnt, HedCode) * CDec(TankaRateTextBoxEx.Text)) '内訳の苗代に調整率を乗じる 
                    Next
                    ' Slot "00" holds the sum of the qualifying detail rows, not the sum of slots
                    ' 1 to 15 set just above.
                    _dispExpensesDirect1(Area_Cnt, "00") = SumKingaku              '直接工事費計　 2021/03/22
                    _dispExpensesDirect2(Area_Cnt, "00") = Sumtanka2

                    'WORKへも苗代直接工事費計をセット 2021/03/22

                    _workAllChoku1(Area_Cnt) = SumKingaku
                    ' The same totals are kept per area in _workAllChoku1/2.
                    ' RecalculationUchiwakeDetailDataRound overwrites them for this area when
                    ' ChangeTableOfCommon is 1.
                    _workAllChoku2(Area_Cnt) = Sumtanka2

                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                ' A bare Throw re-raises the exception with its stack trace intact after it has
                ' been logged.
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' 内訳データを再計算
        ''' </summary>
        ''' <param name="inputTbl"></param>
        ''' <param name="areaCnt"></param>
        ''' <remarks></remarks>
        Private Sub RecalculationUchiwakeDetailDataRound(ByRef inputTbl As DataTable, ByVal areaCnt As Integer)

            Dim Area_Cnt As String = areaCnt.ToString.PadLeft(2, "0")

            ' KbnBTble is the highest KousyuNbr processed before the switch point found in the
            ' loop. KbnBWrok replaces it after that point. Both start at 1.
            Dim KbnBTble As Integer = 1
            Dim KbnBWrok As Integer = 1                                                 '約物デフォルト
            Dim kbndaka As Integer = 0                                                  '歩掛
            Dim NbrStart As Integer = 0

            Dim Workkbn As String = CommonDocumentPrint.ChangeStrings(CInt(_workExpensesBasic(Area_Cnt).WorkKubun), 2)         '工事区分　2023/12/05


            Try

                '***約物区分の決定 2020.04.16
                If _workExpensesBasic(Area_Cnt).HasuAdjustment AndAlso _workExpensesBasic(Area_Cnt).TankaHiritsu = 1 Then			  '端数調整フラグレート1.00のとき
                    If _initData.ChangeTableOfCommon = 1 Then                                                                                                           'ChangeTableOfCommon=0  苗代表示 1 約物表示

                        If _workExpensesBasic(Area_Cnt).WorkKubun = EstimateDivisions.Yakubutu Then
                            KbnBTble = 3                                                                'ワーク区分が舗装時
                        ElseIf _workExpensesBasic(Area_Cnt).WorkKubun = EstimateDivisions.Kyouryo Then								        'ワーク工事区分 2:構造物撤去工事
                            KbnBTble = 2                                                    '修正後　ワーク区分分=2時KbnB=2
                        End If
                    End If
                Else
                    If _workExpensesBasic(Area_Cnt).WorkKubun = EstimateDivisions.Yakubutu Then
                        KbnBWrok = 3                                                                'ワーク区分が舗装時
                    ElseIf _workExpensesBasic(Area_Cnt).WorkKubun = EstimateDivisions.Kyouryo Then								        'ワーク工事区分 2:構造物撤去工事
                        ' Kyouryo sets the same value as the default, so only Yakubutu raises
                        ' KbnBWrok.
                        KbnBWrok = 1                                                    '修正後　ワーク区分分=2時KbnB=2
                    End If
                End If
                '*************

                Dim ChokuKingaku1 As Decimal = 0
                Dim ChokuKingaku2 As Decimal = 0
                Dim syubetsunbr As String = String.Empty
                Dim ctyData As ConstructionDetailEntity = New ConstructionDetailEntity

                ' Rows are processed in table order, and NbrStart, kbndaka and KbnBTble carry over
                ' from one row to the next, so reordering the rows changes which of them are
                ' recalculated.
                For Each row As DataRow In inputTbl.Rows

                    Dim KeihiNumber As Integer = Parse.ToInteger(row("Nbr"), False)
                    Dim n1 As Decimal = 0
                    Dim n2 As Decimal = 0

                    ' A row with KousyuNbr 9 and Nbr above 1 marks the boundary. A later row of
                    ' that kind moves the boundary to its own Nbr.
                    If Parse.ToInteger(row("KousyuNbr"), False) = 9 AndAlso KeihiNumber > 1 Then
                        NbrStart = Parse.ToInteger(row("Nbr"), False)                                                                                                 '仮設合計2行目以降の時
                    End If

                    ' Only rows after the boundary row with a larger Nbr trigger the switch. Once
                    ' set, kbndaka stays 1 for the rest of the loop.
                    If NbrStart > 1 AndAlso Parse.ToInteger(row("Nbr"), False) > NbrStart Then
                        kbndaka = 1
                        KbnBTble = KbnBWrok
                    End If

                    ' Here is a trace. Before the switch with KbnBTble 3, KousyuNbr 1 to 3 pass.
                    ' After the switch with KbnBWrok 1 and kbndaka 1, KousyuNbr 2 gives 2 - 1 = 1,
                    ' so it passes, while 3 is skipped.
                    If (Parse.ToInteger(row("KousyuNbr"), False) - kbndaka) <= KbnBTble Then	                                    ' 期間(KbnB)区分を外して計算

                        ' n1 and n2 are reset to zero for each row. The amounts read from them
                        ' afterwards are whatever MarumeKingaku leaves in them.
                        MarumeKingaku(inputTbl, Parse.ToInteger(row("KousyuNbr"), False), KeihiNumber, Area_Cnt, n1, n2, kbndaka)           '丸め計算 2024/06/01

                        ctyData.CulcKingaku1 = n1
                        ctyData.CulcKingaku2 = n2

                        ' When FirstOrChange is 1, only the second amount columns are written, and
                        ' they take the first calculated amount. Otherwise both pairs of columns
                        ' take their own amounts. Writes go into the rows of the caller's table.
                        If _initData.FirstOrChange = 1 Then
                            row("Kingaku2") = ctyData.CulcKingaku1
                            row("SumKingaku2") = ctyData.CulcKingaku1
                        Else
                            row("Kingaku1") = ctyData.CulcKingaku1
                            row("SumKingaku1") = ctyData.CulcKingaku1
                            row("Kingaku2") = ctyData.CulcKingaku2
                            row("SumKingaku2") = ctyData.CulcKingaku2
                        End If

                        '↓↓↓ 2014/10/01 再作成 常No83 ChlorSum3 条件追加 tblcttyWK2の工事区分が1の集計に苗代を含めない
                        '2014/11/21 条件追加 誤表示になるため
                        If (CInt(row("KousyuNbr")) = 1) AndAlso kbndaka = 0 Then
                            ' Only KousyuNbr 1 rows before the switch point add to the direct cost
                            ' totals.
                            ChokuKingaku1 += n1
                            ChokuKingaku2 += n2
                        End If

                    End If

                Next

                If _initData.ChangeTableOfCommon = 1 Then                            '苗代の表示/非表示 0:表示、1:非表示
                    ' The report totals are stored under the single key "00", not per area, so
                    ' each call replaces the previous area's value.
                    _reportDirectConstructionCosts1("00") = ChokuKingaku1
                    _reportDirectConstructionCosts2("00") = ChokuKingaku2

                    _workAllChoku1(Area_Cnt) = ChokuKingaku1                         '工区毎の直接工事費
                    _workAllChoku2(Area_Cnt) = ChokuKingaku2                         '工区毎の直接工事費
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

#End Region

#Region "目次データ用再計算データの設定"

        ''' <summary>
        ''' 目次データ用再計算データの作成 - 直接工事費
        ''' </summary>
        ''' <param name="workAreaCnt"></param>
        ''' <param name="directConstructionCosts"></param>
        ''' <remarks></remarks>
        Private Sub SetDispExpensesTableDirect(ByVal workAreaCnt As String, ByVal directConstructionCosts As Hashtable, ByRef dispExpensesDirect As Dic3(Of String, String, Decimal))
            Try
                ' The Hashtable returns Nothing for a missing key, and CDec turns Nothing into 0.
                ' Slots whose keys are not listed here, such as "01", keep their previous values.
                dispExpensesDirect(workAreaCnt, "00") = CDec(directConstructionCosts("00"))   '直接工事費計
                dispExpensesDirect(workAreaCnt, "02") = CDec(directConstructionCosts("02"))   '基礎工事費
                dispExpensesDirect(workAreaCnt, "03") = CDec(directConstructionCosts("03"))   '仮設工事費
                dispExpensesDirect(workAreaCnt, "04") = CDec(directConstructionCosts("04"))   '土工事費
                dispExpensesDirect(workAreaCnt, "07") = CDec(directConstructionCosts("07"))   '水替工事費
                dispExpensesDirect(workAreaCnt, "05") = CDec(directConstructionCosts("05"))   '舗装工事費
                dispExpensesDirect(workAreaCnt, "06") = CDec(directConstructionCosts("06"))   '路盤工事費
                dispExpensesDirect(workAreaCnt, "08") = CDec(directConstructionCosts("08"))   '構造物撤去工事費
                dispExpensesDirect(workAreaCnt, "09") = CDec(directConstructionCosts("09"))   '軌道撤去工事費
                dispExpensesDirect(workAreaCnt, "10") = CDec(directConstructionCosts("10"))   '撤去物片付け費
                dispExpensesDirect(workAreaCnt, "11") = CDec(directConstructionCosts("11"))   '機械器具回収
                dispExpensesDirect(workAreaCnt, "15") = CDec(directConstructionCosts("15"))   '建物解体
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 目次データ用再計算データの作成 - 共通仮設費
        ''' </summary>
        ''' <param name="workArea"></param>
        ''' <param name="ReportCommonTemporaryConstruction"></param>
        ''' <remarks></remarks>
        Private Sub SetReportDispExpensesTableCommon(ByVal workArea As String, ByVal ReportCommonTemporaryConstruction As Dic3(Of String, String, Decimal), ByRef dispExpensesCommon As Dic3(Of String, String, Decimal))

            Try
                ' The items with codes 20 to 29 are read from group "E" of the source.
                dispExpensesCommon(workArea, "20") = ReportCommonTemporaryConstruction("E", "20")
                dispExpensesCommon(workArea, "23") = ReportCommonTemporaryConstruction("E", "23")
                dispExpensesCommon(workArea, "24") = ReportCommonTemporaryConstruction("E", "24")
                dispExpensesCommon(workArea, "27") = ReportCommonTemporaryConstruction("E", "27")
                dispExpensesCommon(workArea, "25") = ReportCommonTemporaryConstruction("E", "25")
                dispExpensesCommon(workArea, "28") = ReportCommonTemporaryConstruction("E", "28")
                dispExpensesCommon(workArea, "29") = ReportCommonTemporaryConstruction("E", "29")
                ' The codes from here on are read from group "F".
                dispExpensesCommon(workArea, AllFTotalCode) = ReportCommonTemporaryConstruction("F", AllFTotalCode)
                dispExpensesCommon(workArea, "42") = ReportCommonTemporaryConstruction("F", "42")
                dispExpensesCommon(workArea, "53") = ReportCommonTemporaryConstruction("F", "53")
                dispExpensesCommon(workArea, "45") = ReportCommonTemporaryConstruction("F", "45")
                dispExpensesCommon(workArea, "48") = ReportCommonTemporaryConstruction("F", "48")
                dispExpensesCommon(workArea, "49") = ReportCommonTemporaryConstruction("F", "49")
                dispExpensesCommon(workArea, "54") = ReportCommonTemporaryConstruction("F", "54")
                '機械諸費は積上げ
                For i As Integer = 0 To 6
                    ' Each code produced for i from 0 to 6 is both the source group and the target
                    ' item, so each group's "00" total lands in its own slot.
                    Dim code As String = CommonDocumentPrint.ChangeStrings(i, 1)
                    dispExpensesCommon(workArea, code) = ReportCommonTemporaryConstruction(code, "00")
                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 目次データ用再計算データの作成 - その他原価(一般管理費は除く）
        ''' </summary>
        ''' <param name="workArea"></param>
        ''' <param name="CommonTemporaryConstruction"></param>
        ''' <remarks></remarks>
        Private Sub SetDispExpensesTableCommon(ByVal workArea As String, ByVal CommonTemporaryConstruction As Dic3(Of String, String, Decimal))
            Try
                ' This method writes to the field _dispExpensesCommon directly, not to a
                ' parameter. Group "6" item "01" feeds this slot and is also part of the sum for
                ' slot 19.
                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(15, 2)) = CommonTemporaryConstruction("6", "01")   '火薬取扱
                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(16, 2)) = CommonTemporaryConstruction("6", "07")   '地方口銭
                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(17, 2)) = CommonTemporaryConstruction("6", "05")   '作業用品損料
                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(18, 2)) = CommonTemporaryConstruction("6", "09")   '借損料：掘削・積込作業
                ' Each of these slots is the sum of one item code over groups "0" to "7". For
                ' example, slot 19 adds item "01" from all eight groups.
                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(19, 2)) = CommonTemporaryConstruction("0", "01") +
                                                                                 CommonTemporaryConstruction("1", "01") +
                                                                                 CommonTemporaryConstruction("2", "01") +
                                                                                 CommonTemporaryConstruction("3", "01") +
                                                                                 CommonTemporaryConstruction("4", "01") +
                                                                                 CommonTemporaryConstruction("5", "01") +
                                                                                 CommonTemporaryConstruction("6", "01") +
                                                                                 CommonTemporaryConstruction("7", "01")                                                            '掘削積込/運搬
                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(20, 2)) = CommonTemporaryConstruction("0", "02") +
                                                                                 CommonTemporaryConstruction("1", "02") +
                                                                                 CommonTemporaryConstruction("2", "02") +
                                                                                 CommonTemporaryConstruction("3", "02") +
                                                                                 CommonTemporaryConstruction("4", "02") +
                                                                                 CommonTemporaryConstruction("5", "02") +
                                                                                 CommonTemporaryConstruction("6", "02") +
                                                                                 CommonTemporaryConstruction("7", "02")                                                            '敷均し
                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(21, 2)) = CommonTemporaryConstruction("0", "04") +
                                                                                 CommonTemporaryConstruction("1", "04") +
                                                                                 CommonTemporaryConstruction("2", "04") +
                                                                                 CommonTemporaryConstruction("3", "04") +
                                                                                 CommonTemporaryConstruction("4", "04") +
                                                                                 CommonTemporaryConstruction("5", "04") +
                                                                                 CommonTemporaryConstruction("6", "04") +
                                                                                 CommonTemporaryConstruction("7", "04")                                                            '残土処理
                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(22, 2)) = CommonTemporaryConstruction("0", "05") +
                                                                                 CommonTemporaryConstruction("1", "05") +
                                                                                 CommonTemporaryConstruction("2", "05") +
                                                                                 CommonTemporaryConstruction("3", "05") +
                                                                                 CommonTemporaryConstruction("4", "05") +
                                                                                 CommonTemporaryConstruction("5", "05") +
                                                                                 CommonTemporaryConstruction("6", "05") +
                                                                                 CommonTemporaryConstruction("7", "05")         '現場落し

                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(23, 2)) = CommonTemporaryConstruction("0", "09") +
                                                                                 CommonTemporaryConstruction("1", "09") +
                                                                                 CommonTemporaryConstruction("2", "09") +
                                                                                 CommonTemporaryConstruction("3", "09") +
                                                                                 CommonTemporaryConstruction("4", "09") +
                                                                                 CommonTemporaryConstruction("5", "09") +
                                                                                 CommonTemporaryConstruction("6", "09") +
                                                                                 CommonTemporaryConstruction("7", "09")                                            '借損料：その他
                ' Slot 24 is taken from group "8" only.
                _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(24, 2)) = CommonTemporaryConstruction("8", "01")   '不足額

                '  ここまではそのまま
                '以下の項目は　現場内処理の合計を工区別に加算
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(15, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(15, 2))
                ' Together with the line above, these lines add this area's slots 15 to 24 into
                ' area "00". Area "00" therefore must start from zero, and calling this twice for
                ' the same area counts that area twice.
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(16, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(16, 2))
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(17, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(17, 2))
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(18, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(18, 2))
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(19, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(19, 2))
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(20, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(20, 2))
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(21, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(21, 2))
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(22, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(22, 2))
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(23, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(23, 2))
                _dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(24, 2)) += _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(24, 2))

                'DEBUG用 START ------------------------------------------------------------------------------------------------------
                For i As Integer = 0 To 24
                    ' The area's keys "00" to "24" are written to the console, followed by the
                    ' running totals for area "00".
                    Console.WriteLine("工区 = " & workArea & " : " & i.ToString.PadLeft(2, "0") & " " & _dispExpensesCommon(workArea, i.ToString.PadLeft(2, "0")))
                Next
                For i As Integer = 0 To 24
                    Console.WriteLine("工区 = 00 : " & i.ToString.PadLeft(2, "0") & " " & _dispExpensesCommon("00", i.ToString.PadLeft(2, "0")))
                Next
                'DEBUG用 END   ------------------------------------------------------------------------------------------------------

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

#End Region

    End Class

End Namespace
