' Adds up one area's summary cost rows into the common cost-breakdown report tables and builds the
' matching detail table. The single method reads summary rows and breakdown title and detail data,
' then walks the summary rows in order. It adds rounded amounts into cells of
' _reportCommonTemporaryConstruction1, and mirrors kingaku2 into
' _reportCommonTemporaryConstruction2 only while FirstOrChangeComboBoxEx is set to change. After
' the loop it rounds or truncates ranges of E and F cells and passes each table to
' SetReportDispExpensesTableCommon for the display and save fields. It depends on form state
' shared with other members: _workExpensesBasic keyed by area, _himokuList, and report tables that
' this method only adds to and never clears.
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms

Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' 内訳データを明細に設定する
    ''' </summary>
    Private Sub MakeUchiwakeDataDetailInitK(ByVal construction As DataTable, Optional ByVal areaCnt As Integer = 0)

        ' Local working table: SetUchiwakeDataColumn gives it its columns, each summary row is
        ' appended through SetUchiwakeDetailData, and flagged rows are stripped at the end.
        Dim tableDetail As New DataTable("WK_DETAILS")

        ' Two-digit key for _workExpensesBasic: areaCnt 3 gives "03", and the default 0 gives
        ' "00".
        Dim areaCntString As String = areaCnt.ToString.PadLeft(2, "0") ' ゼロサプ


        Try
            ' zeikomi is declared outside the row loop and is reassigned only in the kousyu_nbr
            ' "1" branch. Rows of kind 6 or commentZei therefore reuse the code found on the
            ' latest preceding "1" row, and before any such row it stays empty, so row order in
            ' totalKouji matters.
            Dim zeikomi As String = String.Empty

            Dim totalKouji As DataTable = Nothing

            Dim totalBreakdownTitlte As DataTable = Nothing
            Dim totalBreakdownDetail As DataTable = Nothing

            Call SetUchiwakeDataColumn(tableDetail)

            ' Summary rows drive the whole loop. If none come back (Nothing or zero rows), no
            ' totals, rounding or display update happens, and only the row-removal step runs on
            ' the empty detail table.
            totalKouji = GetDetailData() '総括情報

            ' 内訳情報
            Using operator1 As New DocumentPrintDataOperator("local")
                ' Both breakdown tables are read for the same area through one data operator,
                ' which is disposed when the Using block ends. They are consumed only later, by
                ' SumConstructionBreakdownCommon for U/T items.
                totalBreakdownTitlte = GetBreakdownTitleData(operator1, areaCnt)
                totalBreakdownDetail = GetBreakdownDetailData(operator1, areaCnt)
            End Using

            '★ 工事区分計算時、主務課の掛け率を全て消したため、総括情報から工事区分、掛け率を取ると空になり、工種別計算値が計算されない為、ここで工事区分を取得しておく ★
            Dim workKbn As String = CommonDocumentPrint.ChangeStrings(CInt(_workExpensesBasic.Item(areaCntString).WorkKubun), 2)
            ' commentZei picks which kousyu_nbr the third branch of the loop treats as the
            ' facility-cost row. With the default 1 that branch is never reached, because "1" is
            ' caught by the first branch. Only the land improvement case (3) makes it live, and
            ' then the first branch's totals are skipped because they require commentZei = 1.
            Dim commentZei As Integer = 1 '施工費の総括情報掛け率：1の雑工事
            ' The override applies only when HasuAdjustment is True and TankaHiritsu equals 1;
            ' otherwise workKbn stays the converted WorkKubun and commentZei stays 1.
            If _workExpensesBasic.Item(areaCntString).HasuAdjustment = True AndAlso _workExpensesBasic.Item(areaCntString).TankaHiritsu = 1 Then
                If _workExpensesBasic.Item(areaCntString).WorkKubun = EstimateDivisions.LandImprovement.ToString("D") Then '区画造成の場合
                    workKbn = "13"
                    commentZei = 3 '施工費の総括情報掛け率：3の区画造成
                ElseIf _workExpensesBasic.Item(areaCntString).WorkKubun = EstimateDivisions.RiverChannels.ToString("D") Then '河川用水路の場合
                    workKbn = "12"
                    commentZei = 1 '施工費の総括情報掛け率：1の雑工事
                End If
            End If

            Dim nameAndTotal As KeyValuePair(Of String, String)

            ' 総括情報のループ
            If totalKouji IsNot Nothing AndAlso totalKouji.Rows.Count > 0 Then

                Dim row As DataRow

                Dim kousyu_nbr As String
                Dim meisyo As String

                ' Each summary row falls into at most one of three kinds by kousyu_nbr ("1", "6",
                ' or the commentZei value). Rows of any other kind add nothing to the totals but
                ' are still written to the detail table at the end of the iteration.
                For Each row In totalKouji.Rows

                    ' kousyu_nbr is compared as text, so the branch tests below convert their
                    ' numbers with CStr or ToString before comparing.
                    kousyu_nbr = Parse.ToString(row.Item("kousyu_nbr"))

                    ' ----------
                    ' 施工費
                    ' ----------
                    If kousyu_nbr = CStr(1) Then

                        meisyo = row.Item("meisyo").ToString '名称

                        ' The first pair whose Value equals the row's name supplies zeikomi as its
                        ' Key. If no pair matches, zeikomi keeps the previous row's code.
                        For Each nameAndTotal In _himokuList.n

                            If nameAndTotal.Value = meisyo Then
                                zeikomi = nameAndTotal.Key
                                Exit For
                            End If
                        Next

                        ' These names are forced to code 6 or 8 after the lookup, overriding
                        ' whatever the list matched.
                        If meisyo = "事業損失施設防止費" Or meisyo = "事業損失防止施設費" Then zeikomi = "6"
                        If meisyo = "業務委託料" Then zeikomi = "8"

                        ''施工費のまとめ集計
                        If commentZei = 1 Then
                            ' Totals from a "1" row are added only when commentZei is 1. In the
                            ' land improvement case the row still sets zeikomi and goes into the
                            ' details, but its amounts are taken from the kousyu_nbr "3" rows
                            ' instead. Each amount passes through Function_TP with workKbn before
                            ' being added, so rounding happens per row rather than on the sum.
                            If zeikomi = "6" Then '６：事業損失防止施設費
                                '計算値
                                _reportCommonTemporaryConstruction1.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上

                                ''施工費
                                _reportCommonTemporaryConstruction1.Item("E", "20") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上

                                ' The second table receives kingaku2 instead of kingaku and is
                                ' touched only in change mode, so in first mode it keeps whatever
                                ' it held before this call.
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                    '計算値
                                    _reportCommonTemporaryConstruction2.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                    ''施工費
                                    _reportCommonTemporaryConstruction2.Item("E", "20") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                End If

                            ElseIf zeikomi = "8" Then '８：業務委託料
                                '　補償費まとめ集計項目だが、Ｆ：補償費には加算せず計算値「12」に加算
                                '計算値
                                _reportCommonTemporaryConstruction1.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上
                                ' The same rounded amount goes into three cells: ("8","00"),
                                ' ("8","14") and ("F","54"). None of it goes into ("F", AllFTotalCode),
                                ' unlike the other compensation codes.
                                _reportCommonTemporaryConstruction1.Item("8", "14") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上
                                _reportCommonTemporaryConstruction1.Item("F", "54") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上

                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                    '計算値
                                    _reportCommonTemporaryConstruction2.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                    _reportCommonTemporaryConstruction2.Item("8", "14") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                    _reportCommonTemporaryConstruction2.Item("F", "54") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                End If
                            Else

                                '６・８以外 → 補償費まとめ集計項目
                                '計算値
                                _reportCommonTemporaryConstruction1.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上

                                ''補償費（前・現）
                                '20年度切り替え時にF：補償費に加算
                                _reportCommonTemporaryConstruction1.Item("F", AllFTotalCode) += _
                                    OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上

                                ' Codes other than 6 and 8, including an empty zeikomi, add to the
                                ' F cell named by AllFTotalCode rather than to F54. In change mode
                                ' the kingaku2 amounts follow the same split.
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                    ''計算値
                                    '変更 
                                    _reportCommonTemporaryConstruction2.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                    ''補償費（前・現）　２０年度切替時にF：補償費に加算
                                    _reportCommonTemporaryConstruction2.Item("F", AllFTotalCode) += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                End If
                            End If
                        End If

                        ' ----------
                        ' 事業損失防止施設費以外の経費
                        ' ----------
                    ElseIf kousyu_nbr = CStr(6) Then

                        ' These values are read once here. suryo1 and suryo2 are used only in the
                        ' U/T path below, where they may be rescaled.
                        Dim syubetsu_nbr As String = Parse.ToString(row.Item("syubetsu_nbr"))
                        Dim keihi_kbn As String = Parse.ToString(row.Item("keihi_kbn"))
                        Dim suryo1 As Double = Parse.ToDouble(row.Item("suryo1"))
                        Dim suryo2 As Double = Parse.ToDouble(row.Item("suryo2"))
                        Dim kingaku As Double = Parse.ToDouble(row.Item("kingaku"))
                        Dim kingaku2 As Double = Parse.ToDouble(row.Item("kingaku2"))

                        '経費フラグに対応するまとめ項目の判定
                        If Not CommonFunctions.Substring(keihi_kbn, 0, 1) = "1" Then

                            ' Expense rows inherit zeikomi from the last "1" row: code 6 routes
                            ' the amount to the business-loss variant, and anything else,
                            ' including empty, goes to the general one. Here kingaku and kingaku2
                            ' are passed unrounded, unlike the direct additions made in the other
                            ' branches.
                            If zeikomi = "6" Then
                                '計算値
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(
                                    _reportCommonTemporaryConstruction1, keihi_kbn, kingaku, zeikomi)
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(
                                        _reportCommonTemporaryConstruction2, keihi_kbn, kingaku2, zeikomi)
                                End If
                            Else
                                '計算値
                                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(
                                    _reportCommonTemporaryConstruction1, keihi_kbn, kingaku, zeikomi)
                                ' The change-side call uses the same keihi_kbn and zeikomi, with
                                ' only the amount swapped to kingaku2.
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(
                                        _reportCommonTemporaryConstruction2, keihi_kbn, kingaku2, zeikomi)
                                End If
                            End If

                            ' ----------
                            ' ９．削除例示番号(共通)３項は１行とせず、MATとKYOのデータを含めて判定
                            ' ----------
                        Else
                            ' Only syubetsu_nbr values starting with U or T are summed; other rows
                            ' whose keihi_kbn starts with "1" add nothing. An empty syubetsu_nbr
                            ' makes Substring throw, and the Catch below logs and rethrows that
                            ' exception.
                            If CommonFunctions.MatchingValues(syubetsu_nbr.Substring(0, 1), {"U", "T"}) Then
                                Dim syubetsu_nbr_ As String = syubetsu_nbr
                                Dim taiwa_kumiawase As String =
                                        Parse.ToString(row.Item("taiwa_kumiawase")).Trim()

                                ' For the C1 unit the stored quantities are divided by 100, so 250
                                ' becomes 2.5. Other units use the values exactly as read.
                                If row.Item("tani_code").ToString = "C1" Then '組の場合
                                    suryo1 = Parse.ToDouble(row.Item("suryo1") / 100)
                                    suryo2 = Parse.ToDouble(row.Item("suryo2") / 100)
                                Else
                                    suryo1 = Parse.ToDouble(row.Item("suryo1"))
                                    suryo2 = Parse.ToDouble(row.Item("suryo2"))
                                End If

                                'Funcに渡すパラメータ追加

                                '中項目単位にキーを渡す（計算値用）
                                ''計算値
                                CommonDocumentPrint.SumConstructionBreakdownCommon(1, _reportCommonTemporaryConstruction1,
                                                                                   syubetsu_nbr_, taiwa_kumiawase,
                                                                                   suryo1, suryo2, totalBreakdownTitlte,
                                                                                   totalBreakdownDetail, zeikomi)

                                ' In change mode the same quantities and breakdown tables are
                                ' summed again, with 2 as the first argument, into the change-side
                                ' table.
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                    ''計算値
                                    CommonDocumentPrint.SumConstructionBreakdownCommon(2, _reportCommonTemporaryConstruction2,
                                                                                       syubetsu_nbr_,
                                                                                       taiwa_kumiawase, suryo1, suryo2,
                                                                                       totalBreakdownTitlte,
                                                                                       totalBreakdownDetail, zeikomi)
                                End If

                            End If
                        End If

                        ' ----------
                        ' 事業損失防止施設費の経費
                        ' ----------
                    ElseIf kousyu_nbr = commentZei.ToString Then

                        ' Reached only when kousyu_nbr equals a commentZei other than 1, which
                        ' means 3 in the land improvement case. The cell updates mirror the "1"
                        ' branch, so the same codes land in the same cells whichever kind of row
                        ' carries the amount.
                        If zeikomi = "6" Then '６：施設費
                            '計算値
                            _reportCommonTemporaryConstruction1.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上

                            ''施工費
                            _reportCommonTemporaryConstruction1.Item("E", "20") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上

                            If FirstOrChangeComboBoxEx.SelectedValue =
                               DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                '計算値
                                _reportCommonTemporaryConstruction2.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                ''施工費
                                _reportCommonTemporaryConstruction2.Item("E", "20") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                            End If

                        ElseIf zeikomi = "8" Then '8:業務委託料 '2020年度以降、8:業務委託料を施工費まとめ集計に合算
                            ''補償費（前・現）
                            '計算値
                            _reportCommonTemporaryConstruction1.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上
                            ' As in the "1" branch, code 8 amounts go to cells 8/00, 8/14 and F54,
                            ' and never to the AllFTotalCode cell.
                            _reportCommonTemporaryConstruction1.Item("8", "14") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上
                            _reportCommonTemporaryConstruction1.Item("F", "54") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上


                            If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                ''補償費（前・現）　２０年度切替時にF：補償費に加算
                                _reportCommonTemporaryConstruction2.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                _reportCommonTemporaryConstruction2.Item("8", "14") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                _reportCommonTemporaryConstruction2.Item("F", "54") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                            End If
                        Else
                            '計算値
                            _reportCommonTemporaryConstruction1.Item(zeikomi, "00") += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上
                            ''補償費（前・現）
                            '20年度切り替え時にF：補償費に加算
                            _reportCommonTemporaryConstruction1.Item("F", AllFTotalCode) += OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku"))) '切上

                            ' The change-side totals again use kingaku2, rounded through
                            ' Function_TP with the same workKbn.
                            If FirstOrChangeComboBoxEx.SelectedValue =
                               DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                ''計算値
                                _reportCommonTemporaryConstruction2.Item(zeikomi, "00") +=
                                    OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                                ''補償費（前・現）　２０年度切替時にF：補償費に加算
                                _reportCommonTemporaryConstruction2.Item("F", AllFTotalCode) +=
                                    OriginalFunctions.Function_TP(workKbn, Parse.ToDouble(row.Item("kingaku2"))) '切上
                            End If
                        End If
                    End If

                    ' 明細に加える
                    Dim detail As New ConstructionDetailEntity
                    'DETAIL
                    Call EditUchiwakeDetailData(row, detail, areaCnt)
                    ' Every summary row becomes one detail record, whatever its kind:
                    ' EditUchiwakeDetailData fills the entity from the row, and
                    ' SetUchiwakeDetailData writes it into tableDetail.
                    Call SetUchiwakeDetailData(detail, tableDetail, areaCnt)

                Next

                '区画造成で、[円]単位未満は切捨てる指定があった場合
                If _workExpensesBasic.Item(areaCntString).WorkKubun = DocumentPrintDefinition.WorkKbn.LandImprovement.ToString("D") AndAlso _workExpensesBasic.Item(areaCntString).HasuAdjustment = True AndAlso _workExpensesBasic.Item(areaCntString).TankaHiritsu = 1 Then
                    ' In this case cells E22 to E35 go through LandMarume with the work division,
                    ' skipping E32. E20, where facility cost lands, lies outside the range and
                    ' keeps its summed value.
                    For i As Integer = 22 To 35
                        Select Case i
                            Case 32

                                '処理無
                            Case Else

                                _reportCommonTemporaryConstruction1.Item("E", i) = _
                                    CommonDocumentPrint.LandMarume(_workExpensesBasic.Item(areaCntString).WorkKubun _
                                               , _reportCommonTemporaryConstruction1.Item("E", i))

                                ' The change table gets the same treatment only in change mode, so
                                ' both tables stay rounded by the same rule.
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加

                                    _reportCommonTemporaryConstruction2.Item("E", i) = _
                                        CommonDocumentPrint.LandMarume(_workExpensesBasic.Item(areaCntString).WorkKubun _
                                                   , _reportCommonTemporaryConstruction2.Item("E", i))
                                End If
                        End Select
                    Next

                    ' Same LandMarume pass over F42 to F55, skipping only F52, so here F54 is
                    ' rounded too.
                    For i As Integer = 42 To 55
                        Select Case i
                            Case 52
                                '処理無
                            Case Else

                                _reportCommonTemporaryConstruction1.Item("F", i) = _
                                    CommonDocumentPrint.LandMarume(_workExpensesBasic.Item(areaCntString).WorkKubun _
                                               , _reportCommonTemporaryConstruction1.Item("F", i))

                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加

                                    _reportCommonTemporaryConstruction2.Item("F", i) = _
                                        CommonDocumentPrint.LandMarume(_workExpensesBasic.Item(areaCntString).WorkKubun _
                                                   , _reportCommonTemporaryConstruction2.Item("F", i))
                                End If
                        End Select
                    Next
                Else

                    '立ち木竹補償は、[円]単位未満を切り捨てる
                    For i As Integer = 22 To 35
                        ' Otherwise the same ranges are truncated with Int, which floors toward
                        ' negative infinity: 1234.7 becomes 1234 and -2.5 becomes -3. E32 and E34
                        ' are left as summed.
                        Select Case i
                            Case 32, 34
                                '処理無
                            Case Else
                                _reportCommonTemporaryConstruction1.Item("E", i) = Int(
                                    _reportCommonTemporaryConstruction1.Item("E", i))
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                    _reportCommonTemporaryConstruction2.Item("E", i) =
                                        Int(_reportCommonTemporaryConstruction2.Item("E", i))
                                End If
                        End Select
                    Next

                    For i As Integer = 42 To 55
                        Select Case i
                            ' F52 and F54 are skipped here, so F54, which receives code 8 amounts,
                            ' keeps any fraction in this case.
                            Case 52, 54
                                '処理無
                            Case Else
                                _reportCommonTemporaryConstruction1.Item("F", i) = Int(
                                    _reportCommonTemporaryConstruction1.Item("F", i))
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                                    _reportCommonTemporaryConstruction2.Item("F", i) =
                                        Int(_reportCommonTemporaryConstruction2.Item("F", i))
                                End If
                        End Select
                    Next
                End If

                '調書単表示用全体として仮集計したデータをグローバルの入れ物に格納
                Call SetReportDispExpensesTableCommon(
                    areaCntString, _reportCommonTemporaryConstruction1, _dispExpensesCommon1)
                ' _saveExpensesCommon1 is set from the display field right after it is filled, so
                ' both hold this area's totals from the first-side table.
                _saveExpensesCommon1 = _dispExpensesCommon1
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then '2014/09/04 追加
                    ' The change-side display and save fields are filled only in change mode. In
                    ' first mode they keep whatever they held before.
                    Call SetReportDispExpensesTableCommon(
                        areaCntString, _reportCommonTemporaryConstruction2, _dispExpensesCommon2)
                    _saveExpensesCommon2 = _dispExpensesCommon2

                End If
            End If

            '内訳詳細データフラグが立っている行を明細から削除
            Dim removeRows As New List(Of DataRow)
            ' Rows to drop are collected first and removed afterwards, because removing rows
            ' inside an index loop would shift later rows and skip some. A flag that parses to 0
            ' or less keeps the row.
            For i As Integer = 0 To tableDetail.Rows.Count - 1
                If Parse.ToInteger(tableDetail.Rows(i).Item("BreakdownDetailDataFlag")) > 0 Then
                    removeRows.Add(tableDetail.Rows(i))
                End If
            Next

            For Each targetRow As DataRow In removeRows
                tableDetail.Rows.Remove(targetRow)
            Next

        Catch ex As Exception
            ' Any failure is logged and then rethrown to the caller, and nothing is undone:
            ' amounts already added stay in the report tables.
            Logger.WriteError(ex)
            Throw ex
        End Try


    End Sub

End Class

End Namespace
