Option Explicit On
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.DataOperators.DocumentPrintDataOperator
Imports Evdadex.DocumentPrint.Utility.PrintConstructionEstimate
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Logging
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0230Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "******** 変数 ********"

    '内訳データ

    '2022/07/21 速算表対応　計算方法の辞書

    '2022/07/21 共通仮設費（率計上）の一位・百位単価合計用辞書

#End Region


#Region "******** メソッド ********"


#Region "印刷Excelに出力するデータセット処理"
    ''' <summary>
    ''' 諸経費　通常、数量完成　とびの時の値を代入する
    ''' </summary>
    ''' <param name="kbn"></param>
    ''' <remarks></remarks>
    Private Sub SetKasetuKeihiData(kbn As String)
        ' Fills one of two report tables from the detail rows, chosen by kbn. When kbn is 1 it
        ' reads the kingaku column into _reportCommonTemporaryConstruction1; any other value reads
        ' kingaku2 into _reportCommonTemporaryConstruction2. Every total is built with +=, so the
        ' method adds to whatever values the chosen table already holds and never resets them.
        Try
            ' The key starts empty. Any type "6" or rate row that comes before the first type "1"
            ' row is therefore booked under an empty key, both in the "00" cell and in the E20 or
            ' F40 total.
            Dim _himokuKey As String = String.Empty
            ' Both tables are used only by SumConstructionBreakdownCommon for "T" and "U" expense
            ' rows. Reading them once here avoids a read for each row inside the loop.
            Dim dtKasetubreakdownTitle As DataTable = Nothing
            Dim dtKasetubreakdowndetail As DataTable = Nothing
            ' Both breakdown tables are read once, before the row loop, and the operator is
            ' disposed right after.
            Using Ope As New DocumentPrintDataOperator("local")
                dtKasetubreakdownTitle = GetBreakdownTitleData(Ope)
                dtKasetubreakdowndetail = GetBreakdownDetailData(Ope)
            End Using

            ' TPflag is the kousyu_nbr value, as a number, that marks rate rows. It also decides
            ' whether type "1" rows add their own amounts: they add only when TPflag is 1. With
            ' TPflag 3, type "1" rows only set the key, and the amounts come from the type "3"
            ' rows.
            Dim TPflag As Integer = 1
            ' The default factor code is taken from the work division through
            ' CommonDocumentPrint.ChangeStrings. Whether it comes from there or from the override
            ' below, this same code is passed to Function_TP for every amount added in the loop.
            Dim _tp As String = CommonDocumentPrint.ChangeStrings(_workExpensesBasic.WorkKubun, 2)
            ' The factor code is overridden only when fraction adjustment is on and the unit-price
            ' ratio is exactly 1.0. In every other case _tp comes from the work division.
            If (_workExpensesBasic.HasuAdjustment AndAlso _workExpensesBasic.TankaHiritsu = 1.0) Then
                ' WorkKubun holds the division as text. The enum is therefore formatted with "D",
                ' which gives its numeric value as a decimal string, so the comparison is string
                ' to string.
                If (_workExpensesBasic.WorkKubun = EstimateDivisions.NakazumeMaterial.ToString("D")) Then
                    ' Material splits from this point report rate rows under type "3" and use
                    ' factor code "13". Labour splits keep type "1" and use "12".
                    _tp = "13"
                    TPflag = 3
                ElseIf (_workExpensesBasic.WorkKubun = EstimateDivisions.NakazumeLabor.ToString("D")) Then
                    _tp = "12"
                    TPflag = 1
                End If
            End If

            ' The loop depends on the order of the rows GetDetailData returns, because each type
            ' "1" row changes the key that every later row uses.
            Dim detailData As DataTable = Me.GetDetailData()

            For Each detailrow As DataRow In detailData.Rows
                ' Rows fall into three kinds: "1" heading rows, "6" expense rows, and rate rows
                ' whose number equals TPflag. Any other kousyu_nbr is ignored. When TPflag is 1,
                ' the rate branch can never match, because "1" is already taken by the first
                ' branch.
                Dim kousyu_nbr As String = Parse.ToString(detailrow("kousyu_nbr"))

                '一位・百位単価データ
                If kousyu_nbr = "1" Then

                    ' Type "1" rows set _himokuKey for the type "6" and rate rows that follow them,
                    ' so row order matters. If the name is not found in _himokuList.n, the
                    ' previous key stays in effect.
                    Dim _himokuName As String = detailrow("meisyo").ToString()
                    ' This is a reverse lookup: it scans the dictionary's values for the name and
                    ' takes the key of the first pair that matches.
                    For Each pair As KeyValuePair(Of String, String) In _himokuList.n
                        If pair.Value = _himokuName Then
                            _himokuKey = pair.Key
                            Exit For
                        End If
                    Next

                    '2022/11/01 事業損失防止施設費を計上する場合防止施設の項目名を変更した場合対応
                    If _himokuName = "事業損失施設防止費" Or _himokuName = "事業損失防止施設費" Then
                        ' These fixed-name checks run after the lookup, so they override any key
                        ' the lookup found. The two spellings tested here both map to "6", and the
                        ' name tested below maps to "8".
                        _himokuKey = "6"
                    End If

                    '2020/08/05 全国統一内訳書の「業務委託料」を計上する場合は、品名欄を「補償関連費」に変更　↓ここから↓
                    If _himokuName = "業務委託料" Then
                        _himokuKey = "8"
                    End If
                    '2020/08/05 全国統一内訳書の「業務委託料」を計上する場合は、品名欄を「補償関連費」に変更　↑ここまで↑

                    If TPflag = 1 Then
                        ' Key "6" amounts also go into E20 and other keys into F40. Key "8" goes
                        ' into neither total.
                        If _himokuKey = "6" Then
                            If kbn = 1 Then
                                ' Example: kingaku 1000 under key "6" with kbn 1 adds
                                ' Function_TP(_tp, 1000) to both ("6","00") and ("E","20"). The
                                ' same row under any key other than "6" or "8" adds to its own
                                ' "00" cell and to ("F","40") instead.
                                _reportCommonTemporaryConstruction1(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))
                                _reportCommonTemporaryConstruction1("E", "20") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))
                            Else
                                _reportCommonTemporaryConstruction2(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                                _reportCommonTemporaryConstruction2("E", "20") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                            End If
                        Else

                            '一般管理費
                            If _himokuKey = "8" Then

                                If kbn = 1 Then
                                    _reportCommonTemporaryConstruction1(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))
                                Else
                                    _reportCommonTemporaryConstruction2(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                                End If
                            Else

                                If kbn = 1 Then
                                    _reportCommonTemporaryConstruction1(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))
                                    _reportCommonTemporaryConstruction1("F", "40") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))
                                Else
                                    _reportCommonTemporaryConstruction2(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                                    _reportCommonTemporaryConstruction2("F", "40") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                                End If
                            End If
                        End If
                    End If

                    '経費（計上対象行）
                ElseIf kousyu_nbr = "6" Then

                    ' All six values are read before any branch is taken. suryo1 and suryo2 are
                    ' read again below, depending on the unit code.
                    Dim syubetsu_nbr As String = Parse.ToString(detailrow("syubetsu_nbr"))
                    Dim keihi_kbn As String = Parse.ToString(detailrow("keihi_kbn"))
                    Dim suryo1 As Double = Parse.ToDouble(detailrow("suryo1"))
                    Dim suryo2 As Double = Parse.ToDouble(detailrow("suryo2"))
                    Dim kingaku As Double = Parse.ToDouble(detailrow("kingaku"))
                    Dim kingaku2 As Double = Parse.ToDouble(detailrow("kingaku2"))
                    ''明細内訳コードで始まっている場合
                    If Substring(keihi_kbn, 0, 1) <> "1" Then
                        ' Key "6" uses the business-loss variant of each calculator, and every
                        ' other key uses the general one. SetKasetuKeihiData1 makes the same
                        ' split.
                        If _himokuKey = "6" Then
                            If kbn = 1 Then
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstruction1, keihi_kbn, kingaku, _himokuKey)
                            Else
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstruction2, keihi_kbn, kingaku2, _himokuKey)
                            End If
                        Else
                            If kbn = 1 Then
                                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstruction1, keihi_kbn, kingaku, _himokuKey)
                            Else
                                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstruction2, keihi_kbn, kingaku2, _himokuKey)
                            End If
                        End If
                    Else
                        ' Only "T" and "U" type codes are summed. "U" counts only when the user
                        ' unit-price type is UserCommonCodeI.
                        If syubetsu_nbr.Substring(0, 1).MatchingValues("U", "T") Then
                            Dim _tankubun As Evdadex.Common.UserCommonCodeDataTypes
                            ' The unit-price type is looked up for "T" codes as well as "U" codes.
                            ' Because of the OrElse below, its value only affects "U" codes.
                            _tankubun = GetUserUnitPriceType(Parse.ToString(_workExpensesBasic.WorkKubun), Parse.ToString(_workExpensesBasic.ConstructionNumber), syubetsu_nbr)

                            If syubetsu_nbr.Substring(0, 1) = "T" OrElse _tankubun = Evdadex.Common.UserCommonCodeDataTypes.UserCommonCodeI Then
                                Dim taiwaKumiawase As String = Parse.ToString(detailrow("taiwa_kumiawase")).Trim()

                                '単位コードでC1の場合、数量を100で割る
                                If detailrow("tani_code").ToString() = "C1" Then
                                    ' Example: with unit code C1, a suryo1 of 250 becomes 2.5. For
                                    ' any other unit code the quantities pass through unchanged.
                                    suryo1 = Parse.ToDouble(detailrow("suryo1") / 100)
                                    suryo2 = Parse.ToDouble(detailrow("suryo2") / 100)
                                Else
                                    suryo1 = Parse.ToDouble(detailrow("suryo1"))
                                    suryo2 = Parse.ToDouble(detailrow("suryo2"))
                                End If

                                ' kbn 1 fills table 1 from kingaku. Any other value fills table 2
                                ' from kingaku2.
                                If (kbn = 1) Then
                                    ' Besides the target table, the call receives kbn, the
                                    ' breakdown tables read before the loop, and the current key.
                                    ' It therefore uses the key of the nearest type "1" row above
                                    ' this one.
                                    CommonDocumentPrint.SumConstructionBreakdownCommon(kbn, _reportCommonTemporaryConstruction1, syubetsu_nbr, taiwaKumiawase, suryo1, suryo2, dtKasetubreakdownTitle, dtKasetubreakdowndetail, _himokuKey)
                                Else
                                    CommonDocumentPrint.SumConstructionBreakdownCommon(kbn, _reportCommonTemporaryConstruction2, syubetsu_nbr, taiwaKumiawase, suryo1, suryo2, dtKasetubreakdownTitle, dtKasetubreakdowndetail, _himokuKey)
                                End If

                            End If
                        End If
                    End If


                    '率計上
                ElseIf kousyu_nbr = TPflag.ToString() Then
                    ' Rate rows are routed the same way as type "1" rows. Key "6" also adds to
                    ' E20, key "8" adds only to its own "00" cell, and every other key also adds
                    ' to F40.
                    If _himokuKey = "6" Then
                        If kbn = 1 Then
                            _reportCommonTemporaryConstruction1(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))

                            '合計（金額）に足しこむ
                            _reportCommonTemporaryConstruction1("E", "20") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))
                        Else
                            _reportCommonTemporaryConstruction2(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                            _reportCommonTemporaryConstruction2("E", "20") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                        End If
                    Else
                        If _himokuKey = "8" Then
                            ''2020/08/05 全国統一内訳書の「業務委託料」を計上する場合は、品名欄を「補償関連費」に変更　↓ここから↓
                            If kbn = 1 Then
                                _reportCommonTemporaryConstruction1(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))
                            Else
                                _reportCommonTemporaryConstruction2(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                            End If
                            ''2020/08/05 全国統一内訳書の「業務委託料」を計上する場合は、品名欄を「補償関連費」に変更　↑ここまで↑
                        Else

                            '一般管理費
                            If kbn = 1 Then
                                _reportCommonTemporaryConstruction1(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))

                                '合計（金額）に足しこむ
                                _reportCommonTemporaryConstruction1("F", "40") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku")))
                            Else
                                _reportCommonTemporaryConstruction2(_himokuKey, "00") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                                _reportCommonTemporaryConstruction2("F", "40") += Function_TP(_tp, Parse.ToDouble(detailrow("kingaku2")))
                            End If
                        End If
                    End If
                End If
            Next

            '造成外工事の仮設費の端数処理
            If _workExpensesBasic.WorkKubun = WorkKbn.LandImprovement.ToString("D") Then
                ' This rounding runs after the loop, so it acts on the finished sums. It also
                ' applies only to table 1 or table 2, following kbn in the same way as the loop.
                If _workExpensesBasic.HasuAdjustment AndAlso _workExpensesBasic.TankaHiritsu = 1.0 Then
                    ' Cells E22 to E35 and F42 to F55 are rounded, except E32, E34, F52 and F54,
                    ' which keep their unrounded values.
                    For i As Integer = 22 To 35
                        ' Cases 32 and 34 have empty bodies, which is what leaves those two cells
                        ' unchanged. Every other index from 22 to 35 is replaced by LandMarume's
                        ' result.
                        Select Case i
                            Case 32, 34 ' E32,E34はスキップ
                            Case Else
                                If kbn = 1 Then
                                    _reportCommonTemporaryConstruction1("E", i) = CommonDocumentPrint.LandMarume(_workExpensesBasic.WorkKubun, _reportCommonTemporaryConstruction1("E", i))
                                Else
                                    _reportCommonTemporaryConstruction2("E", i) = CommonDocumentPrint.LandMarume(_workExpensesBasic.WorkKubun, _reportCommonTemporaryConstruction2("E", i))
                                End If
                        End Select
                    Next
                    For i As Integer = 42 To 55
                        ' The F range follows the same pattern as the E range above, offset by 20.
                        ' Indexes 52 and 54 are skipped, and every other index from 42 to 55 is
                        ' rounded.
                        Select Case i
                            Case 52, 54 ' F52,F54はスキップ
                            Case Else
                                If kbn = 1 Then
                                    _reportCommonTemporaryConstruction1("F", i) = CommonDocumentPrint.LandMarume(_workExpensesBasic.WorkKubun, _reportCommonTemporaryConstruction1("F", i))
                                Else
                                    _reportCommonTemporaryConstruction2("F", i) = CommonDocumentPrint.LandMarume(_workExpensesBasic.WorkKubun, _reportCommonTemporaryConstruction2("F", i))
                                End If
                        End Select
                    Next
                End If
            End If


        Catch ex As Exception
            ' The error is logged and rethrown unchanged, so the caller still sees the original
            ' exception.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fills _commonTemporaryConstruction from a summary table with the columns KousyuNbr, Himoku1,
    ''' KeihiKbn, BreakdownDetailDataFlag and SumKingaku1 or SumKingaku2. Unlike SetKasetuKeihiData,
    ''' there are no rate rows and no factor code. Amounts are passed to the calculators as text,
    ''' and HasuCheckBoxEx1 controls whether heading rows contribute anything.
    ''' </summary>
    Private Sub SetKasetuKeihiData1(data As System.Data.DataTable)

        ' Keeps the key from the latest type "1" row across iterations. It starts empty, so type
        ' "6" rows that come before any heading row are booked under an empty key.
        Dim _Himokuname As String = String.Empty
        Dim sumKingakuColumn As String = String.Empty

        Try
            '間接工事費率
            If _workExpensesBasic.FirstOrChange = 1 Then
                sumKingakuColumn = "SumKingaku1"
            Else
                sumKingakuColumn = "SumKingaku2"
            End If

            For Each row As DataRow In data.Rows

                ' Only type "1" and type "6" rows are used. All other rows are ignored.
                Dim KousyuNbr As String = row("KousyuNbr").ToString()
                ''一位・百位単価データ
                If KousyuNbr = "1" Then
                    ' As above, a type "1" row sets the key used by the type "6" rows after it.
                    Dim HimokuName As String = row("Himoku1").ToString()
                    For Each pair As KeyValuePair(Of String, String) In _himokuList.n
                        If pair.Value = HimokuName Then
                            _Himokuname = pair.Key
                            Exit For
                        End If
                    Next
                    '2022/11/01 事業損失防止施設費を計上する場合防止施設の項目名を変更した場合対応
                    If HimokuName = "事業損失施設防止費" Or HimokuName = "事業損失防止施設費" Then
                        _Himokuname = "6"
                    End If
                    ''2020/08/05 全国統一内訳書の「業務委託料」を計上する場合は、品名欄を「補償関連費」に変更　↓ここから↓
                    If HimokuName = "業務委託料" Then
                        _Himokuname = "8"
                    End If
                    ''2020/08/05 全国統一内訳書の「業務委託料」を計上する場合は、品名欄を「補償関連費」に変更　↑ここまで↑

                    ''改修　明細内訳がある場合の表示変更
                    If HasuCheckBoxEx1.Checked Then
                        If _Himokuname = "6" Then
                            ' BreakdownDetailDataFlag is parsed to an integer and passed to both
                            ' item-level calculators, as it is for type "6" rows.
                            CommonDocumentPrint.CalcKasetsuBussinessLossExpensesCostsForWorkItemLevel(_commonTemporaryConstruction, row(sumKingakuColumn).ToString(), _Himokuname, Tortalix.Standard.Utilities.Parse.ToInteger(row("BreakdownDetailDataFlag")))
                        Else
                            CommonDocumentPrint.CalcKasetsuExpensesCostsForWorkItemLevel(_commonTemporaryConstruction, row(sumKingakuColumn).ToString(), _Himokuname, Tortalix.Standard.Utilities.Parse.ToInteger(row("BreakdownDetailDataFlag")))
                        End If
                    End If

                    '2022/07/21 諸経費（計上対象行）
                ElseIf KousyuNbr = "6" Then
                    If _Himokuname = "6" Then
                        CommonDocumentPrint.CalcKasetsuBussinessLossExpensesCosts(_commonTemporaryConstruction, row("KeihiKbn").ToString(), row(sumKingakuColumn).ToString(), _Himokuname, Tortalix.Standard.Utilities.Parse.ToInteger(row("BreakdownDetailDataFlag")), HasuCheckBoxEx1.Checked)
                    Else
                        CommonDocumentPrint.CalcKasetsuExpensesCosts(_commonTemporaryConstruction, row("KeihiKbn").ToString(), row(sumKingakuColumn).ToString(), _Himokuname, Tortalix.Standard.Utilities.Parse.ToInteger(row("BreakdownDetailDataFlag")), HasuCheckBoxEx1.Checked)
                    End If

                End If
            Next


            '間接工事費率端数処理
            If _workExpensesBasic.WorkKubun = EstimateDivisions.NakazumeMaterial Then
                ' Rounds every cell at the crossing of a key from _himokuList.n and a key from
                ' _calckeihiList.CalcKeihi. For example, 3 himoku keys and 4 calculation keys
                ' rewrite 12 cells, including cells the loop never touched.
                For Each kvID In _himokuList.n
                    For Each key As String In _calckeihiList.CalcKeihi.Keys
                        _commonTemporaryConstruction(kvID.Key, key) = CommonDocumentPrint.LandMarume(_workExpensesBasic.WorkKubun, _commonTemporaryConstruction(kvID.Key, key))
                    Next
                Next
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

#End Region

#Region "印刷Excel処理"
    ''' <summary>
    ''' 印刷Excel出力処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WritePrintData()
        ' Both paths start empty and are passed to SetReportPath. After that, reportPath is the
        ' file compared against open Excel windows, written by MakeExcelReport and opened by
        ' FileOpen, and reportDir is passed to MakeExcelReport.
        Dim reportDir As String = String.Empty
        Dim reportPath As String = String.Empty

        Try
            SetReportPath(reportDir, reportPath)
            ' The list is emptied before EnumWindows so that entries left from an earlier export
            ' are not compared.
            If CommonDocumentPrint._hasExcelWindowList IsNot Nothing Then
                CommonDocumentPrint._hasExcelWindowList.Clear()
            End If

            ' EnumWindows calls GetEnumExcelWindowsList once for each top-level window, and that
            ' callback fills _hasExcelWindowList. If EnumWindows returns False, the open-file
            ' check is skipped and the report is written anyway.
            If CommonDocumentPrint.EnumWindows(New CommonDocumentPrint.EnumExcelWindowsListDelegate( _
                      AddressOf CommonDocumentPrint.GetEnumExcelWindowsList), IntPtr.Zero) Then

                ' If there is no backslash, LastIndexOf returns -1, so the whole path is used as
                ' the file name.
                Dim SaveExcelFileName As String = reportPath.Substring(reportPath.LastIndexOf("\") + 1)

                ' Each collected window title is compared against the report's file name alone,
                ' without its folder. A file with the same name in a different folder therefore
                ' also counts as open.
                For Each hwnd As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys
                    Dim WindowsTitle As String = CommonDocumentPrint._hasExcelWindowList(hwnd)
                    ' A title such as "report.xlsx - Excel" has "Excel" at index 14, and 14 minus
                    ' 3 gives 11, the length of "report.xlsx". The replace lets titles ending in
                    ' "保存しました" be measured the same way.
                    Dim ExcelNameLength As Integer = WindowsTitle.Replace("保存しました", "Excel").IndexOf("Excel") - 3

                    ' A title without "Excel" gives -4 and is skipped.
                    If ExcelNameLength > 0 AndAlso WindowsTitle.Substring(0, ExcelNameLength) = SaveExcelFileName Then
                        ' The message shows the full path, even though only the file name was
                        ' compared.
                        MessageBox.Show(String.Format("{0}は開かれています。", reportPath))
                        ' If the file is open, the method returns before writing, so no report is
                        ' created or opened.
                        Return
                    End If
                Next
            End If

            ' reportData and MultiOutput are form state set elsewhere in the class. This method
            ' passes them on unchanged.
            MakeExcelReport(reportData, reportDir, reportPath, MultiOutput)

            ' The file is opened only after MakeExcelReport returns without an exception.
            OutputReport.FileOpen(reportPath)

        Catch ex As ArgumentException
            ' Only an ArgumentException is logged here before being rethrown. Every other
            ' exception passes to the caller without being logged by this method.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

#End Region


#End Region

End Class
End Namespace
