' Accumulates construction cost amounts into in-memory totals for the cumulative construction
' payment report. SumConstructionBreakdownCommon reads a breakdown title row and its detail rows
' from two DataTables and turns each detail into an amount scaled by the caller's quantities. It
' passes amounts outside construction cost to CalcReportKasetsuExpensesCosts or
' CalcReportBussinessLossKasetsuExpensesCosts, and recurses into nested breakdowns whose common
' code starts with U or T. CalcReportDirectExpensesCosts and the two
' CalcKasetsuBussinessLossExpensesCosts overloads add one amount into caller-owned accumulators
' chosen by the expense division code. Every method logs an exception and rethrows it.
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls.PrintControls
Imports Tortalix.Standard.Common
Imports Tortalix.Standard.Configuration
Imports Tortalix.Standard.Constant
Imports Tortalix.Standard.Converter
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Tortalix.Standard.BaseClass.BaseTable
Imports System.Drawing.Printing
Imports Evdadex.Operation.Common
Imports Evdadex.Common.DocumentPrint

Partial Public Class CommonDocumentPrint

#Region "報告書.工事代金累計表"
    ''' <summary>
    ''' 仮設内訳書集計処理(仮設費区分を戻り値とする)
    ''' </summary>
    ''' <param name="kbn">1:総額  2:部分</param>
    ''' <param name="commonTemporaryConstruction">仮設費区分集計項目</param>
    ''' <param name="commonCode">共通コード</param>
    ''' <param name="combinationText">組合せテキスト</param>
    ''' <param name="quantity2">data2</param>
    ''' <param name="quantity1">data1</param>
    ''' <param name="breakdownTitleData">総内訳書タイトルデータ</param>
    ''' <param name="breakdownDetailData">総内訳書明細データ</param>
    ''' <param name="himokuNbr">費目番号(事業損失は「6」)</param>
    Public Shared Sub SumConstructionBreakdownCommon(ByVal kbn As Integer, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), _
                                         ByVal commonCode As String, ByVal combinationText As String, ByVal quantity1 As Double, ByVal quantity2 As Double, _
                                         ByVal breakdownTitleData As DataTable, ByVal breakdownDetailData As DataTable, ByVal himokuNbr As String)
        ' The caller owns the accumulator, and this method only adds to it. kbn 1 selects amounts
        ' based on quantity1, and any other kbn value selects quantity2. Nested breakdowns are
        ' reached by recursion, and each level multiplies the quantities passed down.
        Try
            '変数設定
            Dim searchCondition As String
            ' Holds the keihi_kbn of the current detail row and is overwritten on every loop pass.
            Dim expensesDivision As String = String.Empty

            ' Both values are placed between single quotes exactly as given. A quote character
            ' inside commonCode or combinationText would therefore break the DataTable.Select
            ' filter and raise an exception.
            searchCondition = String.Format("{0} = '{1}' And {2} = '{3}'", _
                    "common_code", commonCode, "taiwa_kumiawase", combinationText)

            ' Several title rows may match, but only the first is used below.
            Dim uchiwakeTitleRows() As DataRow = breakdownTitleData.Select(searchCondition)

            If Not CommonFunctions.IsNull(uchiwakeTitleRows) AndAlso uchiwakeTitleRows.Count > 0 Then
                ' uchiwake_id is parsed as an integer and compared without quotes, so the detail
                ' lookup is a numeric match on the title's id.
                Dim searchKey As String = String.Format("{0} = {1}", "uchiwake_id", Parse.ToInteger(uchiwakeTitleRows(0)("uchiwake_id"), False))
                Dim uchiwakeDetailRows() As DataRow
                Dim uchiwakeSuryo As Double
                uchiwakeDetailRows = breakdownDetailData.Select(searchKey)
                ' The title's suryo is the divisor that turns each detail quantity into a per-unit
                ' quantity.
                uchiwakeSuryo = Parse.ToDouble(uchiwakeTitleRows(0)("suryo"), False)
                ' A title quantity of 0 skips the whole breakdown, so no row is ever divided by
                ' zero. Nothing is added when the title or detail rows are missing.
                If Not CommonFunctions.IsNull(uchiwakeDetailRows) AndAlso uchiwakeDetailRows.Count > 0 AndAlso uchiwakeSuryo <> 0 Then
                    For Each row As DataRow In uchiwakeDetailRows
                        Dim suryo As Double = 0
                        ' tanka and suryo are parsed per row, and the exact result of Parse for
                        ' empty cells isn't shown here.
                        Dim tanka As Double = Parse.ToDouble(row("tanka"), False)
                        Dim commonCodePart As String = Parse.ToString(row("meisai_common_code"), False).Trim
                        ' Rows whose unit name is C1 have their quantity divided by 100 before the
                        ' per-unit division. For example, with row suryo 250 and title suryo 5, a
                        ' C1 row gives 250 / 100 / 5 = 0.5, and any other unit gives 250 / 5 = 50.
                        If row("tani_name").ToString() = "C1" Then
                            suryo = Parse.ToDouble(row("suryo"), False) / 100 / uchiwakeSuryo
                        Else
                            suryo = Parse.ToDouble(row("suryo"), False) / uchiwakeSuryo
                        End If
                        ' The first character of this code decides the branch. Any character other
                        ' than "1" is accumulated here, while "1" may lead into a nested
                        ' breakdown.
                        expensesDivision = Parse.ToString(row("keihi_kbn"), False)
                        If Not CommonFunctions.Substring(expensesDivision, 0, 1) = "1" Then
                            '施工費以外
                            Dim value1 As New Decimal(suryo * quantity1 * tanka)
                            Dim value2 As New Decimal(suryo * quantity2 * tanka)
                            '仮設費集計処理
                            If himokuNbr = "6" Then
                                '事業損失値を仮設工費value100%に集計
                                If kbn = 1 Then
                                    ' himokuNbr "6" sends the amount to the business loss routine,
                                    ' and every other value goes to
                                    ' CalcReportKasetsuExpensesCosts. In both cases kbn picks
                                    ' value1 or value2.
                                    Call CalcReportBussinessLossKasetsuExpensesCosts(commonTemporaryConstruction, expensesDivision, value1, himokuNbr)
                                Else
                                    Call CalcReportBussinessLossKasetsuExpensesCosts(commonTemporaryConstruction, expensesDivision, value2, himokuNbr)
                                End If
                            Else
                                If kbn = 1 Then
                                    Call CalcReportKasetsuExpensesCosts(commonTemporaryConstruction, expensesDivision, value1, himokuNbr)
                                Else
                                    Call CalcReportKasetsuExpensesCosts(commonTemporaryConstruction, expensesDivision, value2, himokuNbr)
                                End If
                            End If
                        Else
                            ' Only rows whose meisai_common_code starts with U or T are expanded,
                            ' and other rows in this branch add nothing. An empty code makes
                            ' Substring(0, 1) throw, and the Catch below logs and rethrows that
                            ' exception.
                            If CommonFunctions.MatchingValues(commonCodePart.Substring(0, 1), New String() {"U", "T"}) Then
                                '共通仮設費(51)・現場管理費(60)
                                Dim uchiDetailCommonCode As String = commonCodePart
                                ' The nested breakdown is looked up by this detail row's own
                                ' common code and combination text.
                                Dim uchiDetailCombinationText As String = Parse.ToString(row("taiwa_kumiawase"), False).Trim

                                ' Multiplying by this row's per-unit quantity carries scaling
                                ' through every level. For example, quantity1 10 and suryo 0.5
                                ' pass 5 to the nested call.
                                Dim detailQuantity1 As Double = quantity1 * suryo
                                Dim detailQuantity2 As Double = quantity2 * suryo
                                Call SumConstructionBreakdownCommon(kbn, commonTemporaryConstruction, uchiDetailCommonCode, uchiDetailCombinationText, detailQuantity1, detailQuantity2, breakdownTitleData, breakdownDetailData, himokuNbr)
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' An exception raised inside a recursive call is logged by that level, rethrown, and
            ' logged again by each enclosing level.
            Call Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 直接費金額の集計を行う
    ''' </summary>
    ''' <param name="directConstructionCosts">[In,Out]直接工事費項目</param>
    ''' <param name="keihiKbn">費用区分</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="breakdownDetailDataFlag">明細内訳書追加範囲内フラグ 0：範囲内(有効), 1:範囲外(無効)</param>
    Public Shared Sub CalcReportDirectExpensesCosts(ByRef directConstructionCosts As Hashtable, ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal breakdownDetailDataFlag As Integer)
        ' This flag records whether the code matched a category below, and it is local to this
        ' method.
        Dim isExpensesDivision As Boolean = False
        Try
            ' The code is trimmed only for ExpensesDivisions. The category checks below compare
            ' the untrimmed keihiKbn, so a padded code can still count toward the total while
            ' matching no category.
            Dim expensesDivision As ExpensesDivisions = New ExpensesDivisions(keihiKbn.Trim)
            '直接工事費金額の集計を行う
            If breakdownDetailDataFlag = 0 Then
                ' The direct construction total grows only when breakdownDetailDataFlag is 0 and
                ' SubNotAddionDivision converts to False. The category slots below are added
                ' regardless of the flag.
                If Not CBool(expensesDivision.SubNotAddionDivision) Then
                    '直接工事費計に集計する
                    directConstructionCosts(Report.HumenKouji.Total) += kingaku
                End If
            End If

            '費用区分名ごとに直接工事費のどこに集計をするべきか(小計計上項目)の判定を行う
            If keihiKbn = BaseDivision OrElse keihiKbn = "70000000" Then
                '項目（直接仮費　計）に加算する
                directConstructionCosts(Report.HumenKouji.TemporaryTotal) += kingaku
                isExpensesDivision = True
            End If
            'アスベスト処理費の場合
            If keihiKbn = "20000000" Then
                directConstructionCosts(Report.HumenKouji.Asbestos) += kingaku
                isExpensesDivision = True
            End If
            '労務費割増の場合
            If keihiKbn = "41110000" OrElse keihiKbn = "70110000" _
                    OrElse keihiKbn = "41110000" OrElse keihiKbn = "70110000" Then
                directConstructionCosts(Report.HumenKouji.LaborCost) += kingaku
                isExpensesDivision = True
            End If
            If keihiKbn = "42111000" OrElse keihiKbn = "70111000" Then
                '仮設費項目に加算する
                directConstructionCosts(Report.HumenKouji.TemporaryCost) += kingaku
                isExpensesDivision = True
            End If
            If keihiKbn = "70001100" Then
                '安全訓練項目に加算する
                directConstructionCosts(Report.HumenKouji.SecurityPractice) += kingaku
                isExpensesDivision = True
            End If

            If keihiKbn = "43111100" OrElse keihiKbn = "70111100" Then
                '運賃項目に集計する
                directConstructionCosts(Report.HumenKouji.Fare) += kingaku
                isExpensesDivision = True
            End If

            ' This code matches no slot here, and the flag is set only to mark it as handled.
            If keihiKbn = "44000000" Then
                ' 何もしない
                isExpensesDivision = True
            End If

            ' 外注経費の場合
            If keihiKbn = "30000010" Then
                directConstructionCosts(Report.HumenKouji.Outsourcing) += kingaku
                isExpensesDivision = True
            End If
            ' 機械経費の場合
            If keihiKbn = "50000101" Then
                ' 機械損料
                directConstructionCosts(Report.HumenKouji.OperatingRate) += kingaku
                isExpensesDivision = True
            End If
            ' 機械運賃の場合
            If keihiKbn = "65000101" OrElse keihiKbn = "70000101" Then
                directConstructionCosts(Report.HumenKouji.OperationFare) += kingaku
                isExpensesDivision = True
            End If
            ' 機械運賃(割増)・輸送費(割増)の場合
            If keihiKbn = "70110101" Then
                ' 台あたり費
                directConstructionCosts(Report.HumenKouji.PerUnitCost) += kingaku
                isExpensesDivision = True
            End If
            ' 運転日当の場合
            If keihiKbn = "66000111" Then
                ' 運転日当
                directConstructionCosts(Report.HumenKouji.DriveCost) += kingaku
                isExpensesDivision = True
            End If

        Catch ex As Exception
            Call Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 事業損失工事代金の仮設費集計用
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts"></param>
    ''' <param name="keihiKbn"></param>
    ''' <param name="kingaku"></param>
    ''' <param name="himoku"></param>
    ''' <param name="breakdownDetailDataFlag">明細内訳書追加範囲内フラグ 0：範囲内(有効), 1:範囲外(無効)</param>
    Public Shared Sub CalcKasetsuBussinessLossExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal himoku As String, ByVal breakdownDetailDataFlag As Integer)
        ' Every amount goes to two places: the himoku row and the "E" row. "E" therefore
        ' accumulates the sum across all himoku values passed in.
        Dim costsFlg As Boolean = False
        Try
            '合計
            If breakdownDetailDataFlag = 0 Then
                ' Sub-key "00" holds the overall amount and, like "11", is added only when
                ' breakdownDetailDataFlag is 0. The other sub-keys are added whatever the flag is.
                commonTemporaryConstructionCosts(himoku, "00") += kingaku
                commonTemporaryConstructionCosts("E", "00") += kingaku
            End If
            ' In VB, And binds tighter than Or, so each line is one pair of conditions. These
            ' operators do not short-circuit, so every Substring runs and keihiKbn must be at
            ' least 8 characters. A shorter code raises ArgumentOutOfRangeException, and Nothing
            ' raises NullReferenceException.
            If breakdownDetailDataFlag = 0 AndAlso _
               (keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000" Or _
                keihiKbn.Substring(0, 1) = "3" And keihiKbn.Substring(7, 1) = "0" Or _
                keihiKbn.Substring(0, 1) = "4" And keihiKbn.Substring(7, 1) = "0" Or _
                keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(7, 1) = "0") Then
                '仮設間接
                commonTemporaryConstructionCosts(himoku, "11") += kingaku
                ' One amount can land in several sub-keys, so the sub-keys overlap rather than
                ' split the amount. For example, "30000010" adds to "00", "11" and "7", while
                ' "42111000" adds to "00", "11", "3", "4" and "5".
                commonTemporaryConstructionCosts("E", "11") += kingaku
                costsFlg = True
            End If
            ' Sub-key "1" receives codes that start with "1" or "7" and have zeros in positions 2
            ' through 7.
            If (keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000" Or _
                keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(2, 6) = "000000") Then
                commonTemporaryConstructionCosts(himoku, "1") += kingaku
                commonTemporaryConstructionCosts("E", "1") += kingaku
                costsFlg = True
            End If
            ' Sub-key "2" receives codes that start with "2" and have zeros in positions 2 through
            ' 7.
            If (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000") Then
                commonTemporaryConstructionCosts(himoku, "2") += kingaku
                commonTemporaryConstructionCosts("E", "2") += kingaku
                costsFlg = True
            End If
            ' Character positions 2, 3, 4 and 5 each work as an independent flag that feeds
            ' sub-keys "3", "4", "5" and "6" in turn.
            If (keihiKbn.Substring(2, 1) = "1") Then
                commonTemporaryConstructionCosts(himoku, "3") += kingaku
                commonTemporaryConstructionCosts("E", "3") += kingaku
                costsFlg = True
            End If
            If (keihiKbn.Substring(3, 1) = "1") Then
                commonTemporaryConstructionCosts(himoku, "4") += kingaku
                commonTemporaryConstructionCosts("E", "4") += kingaku
                costsFlg = True
            End If
            If (keihiKbn.Substring(4, 1) = "1") Then
                commonTemporaryConstructionCosts(himoku, "5") += kingaku
                commonTemporaryConstructionCosts("E", "5") += kingaku
                costsFlg = True
            End If
            If (keihiKbn.Substring(5, 1) = "1") Then
                commonTemporaryConstructionCosts(himoku, "6") += kingaku
                commonTemporaryConstructionCosts("E", "6") += kingaku
                costsFlg = True
            End If
            ' Any code starting with "3" is added to sub-key "7", whatever its other characters
            ' are.
            If (keihiKbn.Substring(0, 1) = "3") Then
                commonTemporaryConstructionCosts(himoku, "7") += kingaku
                commonTemporaryConstructionCosts("E", "7") += kingaku
                costsFlg = True
            End If
            ' The last character, position 7, set to "1" selects sub-key "8". The same position
            ' set to "0" is part of the "11" test above.
            If (keihiKbn.Substring(7, 1) = "1") Then
                commonTemporaryConstructionCosts(himoku, "8") += kingaku
                commonTemporaryConstructionCosts("E", "8") += kingaku
                costsFlg = True
            End If
        Catch ex As Exception
            Call Logger.WriteError(ex)
            ' A bare Throw keeps the original stack trace after logging.
            Throw
        End Try
    End Sub

    '工事担当者作成時用
    Public Shared Sub CalcKasetsuBussinessLossExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal himoku As String, ByVal breakdownDetailDataFlag As Integer, ByVal workArea As String)
        ' This overload uses the same key rules as the Dic3 version, with workArea added as the
        ' first key. Totals, including the "E" rollup, are therefore kept separately for each work
        ' area and never summed across areas.
        Dim costsFlg As Boolean = False
        Try
            '合計
            If breakdownDetailDataFlag = 0 Then
                ' Sub-key "00" for both himoku and "E" is added only when breakdownDetailDataFlag
                ' is 0, the same as in the Dic3 overload.
                commonTemporaryConstructionCosts(workArea, himoku, "00") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "00") += kingaku
            End If
            ' The same 8-character length requirement applies, because all these Substring calls
            ' are evaluated without short-circuiting.
            If breakdownDetailDataFlag = 0 AndAlso _
               (keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000" Or _
                keihiKbn.Substring(0, 1) = "3" And keihiKbn.Substring(7, 1) = "0" Or _
                keihiKbn.Substring(0, 1) = "4" And keihiKbn.Substring(7, 1) = "0" Or _
                keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(7, 1) = "0") Then
                '仮設間接
                commonTemporaryConstructionCosts(workArea, himoku, "11") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "11") += kingaku
                costsFlg = True
            End If
            If (keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000" Or _
                keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(2, 6) = "000000") Then
                commonTemporaryConstructionCosts(workArea, himoku, "1") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "1") += kingaku
                costsFlg = True
            End If
            If (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000") Then
                commonTemporaryConstructionCosts(workArea, himoku, "2") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "2") += kingaku
                costsFlg = True
            End If
            ' Positions 2 through 5 map to sub-keys "3" through "6" within this work area, and an
            ' amount can be added to several of them at once.
            If (keihiKbn.Substring(2, 1) = "1") Then
                commonTemporaryConstructionCosts(workArea, himoku, "3") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "3") += kingaku
                costsFlg = True
            End If
            If (keihiKbn.Substring(3, 1) = "1") Then
                commonTemporaryConstructionCosts(workArea, himoku, "4") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "4") += kingaku
                costsFlg = True
            End If
            If (keihiKbn.Substring(4, 1) = "1") Then
                commonTemporaryConstructionCosts(workArea, himoku, "5") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "5") += kingaku
                costsFlg = True
            End If
            If (keihiKbn.Substring(5, 1) = "1") Then
                commonTemporaryConstructionCosts(workArea, himoku, "6") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "6") += kingaku
                costsFlg = True
            End If
            If (keihiKbn.Substring(0, 1) = "3") Then
                commonTemporaryConstructionCosts(workArea, himoku, "7") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "7") += kingaku
                costsFlg = True
            End If
            ' Position 7 set to "1" selects sub-key "8" within the work area.
            If (keihiKbn.Substring(7, 1) = "1") Then
                commonTemporaryConstructionCosts(workArea, himoku, "8") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "8") += kingaku
                costsFlg = True
            End If
        Catch ex As Exception
            Call Logger.WriteError(ex)
            ' Logs the exception and rethrows it with its original stack trace.
            Throw
        End Try
    End Sub
#End Region

End Class
