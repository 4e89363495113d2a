' Builds the breakdown (内訳) work table for one work area and, in the same pass, accumulates the
' common temporary construction cost grid from that area's print-source rows. The source rows come
' from GetDetailData, and the breakdown title and detail tables come through a local
' DocumentPrintDataOperator. Each row is then walked once. Construction-class rows add their
' amounts into fixed cells of _reportCommonTemporaryConstruction1, and into
' _reportCommonTemporaryConstruction2 with the second amount column when the form is in change
' mode. Every row is also edited into a ConstructionDetailEntity and appended to the work table.
' After the loop the E and F cell ranges are rounded, the grids are pushed into the display
' expense tables, and flagged rows are removed from the work table. KeishuCode is carried from row
' to row, so the order of the source rows decides which category later rows are booked to.
Option Explicit On

#Region "Imports"

Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports ParseUtil = Tortalix.Standard.Utilities.Parse
Imports Evdadex.Operation
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.Common

#End Region


Namespace Forms

    Partial Public Class C0260Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "フィールド"

#End Region

#Region "内訳データです"
        ''' <summary>
        ''' 内訳データです
        ''' </summary>
        ''' <param name="construction"></param>
        ''' <param name="areaCnt">構成</param>
        Private Sub MakeUchiwakeDataDetailInitK(construction As DataTable, Optional areaCnt As Integer = 0)

            ' Construction-class number in kousyu_nbr that marks a project-cost row; such rows
            ' resolve the category code KeishuCode from their name.
            Const JigyouHi As Integer = 1
            ' Rows with this class number go to the expense calculators or to the breakdown sum,
            ' not to the direct cell additions.
            Const Takoukun As Integer = 6  '他工区間流用
            ' Compared with SyubetuKagakiki: only while that stays 1 do project-cost rows add
            ' their amounts directly.
            Const KokatsuKiki As Integer = 1

            ' Work table that receives one row per source row; its columns are defined by
            ' SetUchiwakeDataColumn before any row is added.
            Dim WkDetails = New DataTable("WK_DETAILS")

            ' Two-digit key into _workExpensesBasic, e.g. areaCnt 3 gives "03"; values of 100 or
            ' more keep all their digits, as PadLeft never truncates.
            Dim areaCode = areaCnt.ToString().PadLeft(2, "0"c)

            Try
                ' Declared outside the row loop, so it keeps the category found on the last
                ' project-cost row, and the class-6 and SyubetuKagakiki rows that follow are
                ' booked under that value.
                Dim KeishuCode As String = String.Empty
                Dim printSource As DataTable = Nothing
                Dim printTitle As DataTable = Nothing
                Dim printDetail As DataTable = Nothing

                ' ■テーブル定義
                Call SetUchiwakeDataColumn(WkDetails)

                '印刷概要データ取得共通
                printSource = GetDetailData()

                ' The operator is disposed as soon as both breakdown tables are read; the tables
                ' themselves stay in use in the loop below.
                Using dataOperator As New DataOperators.DocumentPrintDataOperator("local")
                    '内訳タイトルデータ取得
                    printTitle = GetBreakdownTitleData(dataOperator, areaCnt)
                    '内訳明細データ取得
                    printDetail = GetBreakdownDetailData(dataOperator, areaCnt)
                End Using


                ' Class number whose rows carry the direct amounts; with the default of 1,
                ' project-cost rows book their own amounts.
                Dim SyubetuKagakiki As Integer = 1
                ' Expense division passed to every Function_TP call, taken from the area's
                ' WorkKubun through ChangeStrings with length 2 unless overridden below.
                Dim keihiKubun = CommonDocumentPrint.ChangeStrings(_workExpensesBasic(areaCode).WorkKubun, 2)
                ' The override applies only when fraction adjustment is on and the unit-price
                ' ratio is exactly 1.0; e.g. a DoboKiki area with ratio 0.9 keeps the
                ' ChangeStrings value and class 1.
                If _workExpensesBasic(areaCode).HasuAdjustment AndAlso _workExpensesBasic(areaCode).TankaHiritsu = 1.0 Then

                    ' For DoboKiki the class becomes 3, so project-cost rows only set KeishuCode
                    ' and the amounts are taken from class-3 rows in the last branch of the loop.
                    If _workExpensesBasic(areaCode).WorkKubun = EstimateDivisions.DoboKiki.ToString("D") Then
                        keihiKubun = "13"
                        SyubetuKagakiki = 3


                    ElseIf _workExpensesBasic(areaCode).WorkKubun = EstimateDivisions.DoboJinnryoku.ToString("D") Then
                        ' DoboJinnryoku keeps class 1 and only changes the division passed to
                        ' Function_TP.
                        keihiKubun = "12"
                        SyubetuKagakiki = 1

                    End If

                End If

                ' An empty or missing source skips all accumulation, rounding and display updates;
                ' the cleanup of the work table below still runs.
                If printSource IsNot Nothing AndAlso printSource.Rows.Count > 0 Then

                    For Each row As DataRow In printSource.Rows


                        ' Class number as text; it is matched by string equality against the
                        ' constants converted with CStr or ToString.
                        Dim keishuuCode = ParseUtil.ToString(row("kousyu_nbr"), False)

                        If keishuuCode = CStr(JigyouHi) Then
                            Dim nameOfKoshu = row("meisyo").ToString()
                            ' Reverse lookup: the first entry of _himokuList.n whose value equals
                            ' the row name gives the category key; with no match KeishuCode keeps
                            ' its previous value.
                            For Each keyVluePair In _himokuList.n
                                If keyVluePair.Value = nameOfKoshu Then
                                    KeishuCode = keyVluePair.Key
                                    Exit For
                                End If
                            Next

                            ' Both spellings of the business-loss prevention name force category
                            ' "6", and 業務委託料 forces "8", overriding whatever the lookup found.
                            If nameOfKoshu = "事業損失施設防止費" Or nameOfKoshu = "事業損失防止施設費" Then
                                KeishuCode = "6"
                            End If

                            If nameOfKoshu = "業務委託料" Then
                                KeishuCode = "8"
                            End If

                            ' When SyubetuKagakiki is 3 this block is skipped, so the row
                            ' contributes only its category code.
                            If SyubetuKagakiki = KokatsuKiki Then

                                ' Category 6 adds to its own total cell (6,"00") and to cell
                                ' (E,"20"); e.g. a kingaku of 10000 raises both cells by the
                                ' Function_TP result for 10000.
                                If KeishuCode = "6" Then

                                    _reportCommonTemporaryConstruction1(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))
                                    _reportCommonTemporaryConstruction1("E", "20") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))

                                    ' In change mode the same cells of the second grid accumulate
                                    ' kingaku2, keeping the two grids parallel.
                                    If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                        _reportCommonTemporaryConstruction2(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                        _reportCommonTemporaryConstruction2("E", "20") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                    End If

                                ElseIf KeishuCode = "8" Then
                                    ' Category 8 is booked three times: its total (8,"00"),
                                    ' sub-cell (8,"14") and cell (F,"54").
                                    _reportCommonTemporaryConstruction1(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))
                                    _reportCommonTemporaryConstruction1("8", "14") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))
                                    _reportCommonTemporaryConstruction1("F", "54") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))

                                    If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                        _reportCommonTemporaryConstruction2(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                        _reportCommonTemporaryConstruction2("8", "14") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                        _reportCommonTemporaryConstruction2("F", "54") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                    End If

                                Else
                                    ' Any other category goes to its own total and to the F cell
                                    ' named by AllFTotalCode.
                                    _reportCommonTemporaryConstruction1(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))
                                    _reportCommonTemporaryConstruction1("F", AllFTotalCode) += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))

                                    If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                        _reportCommonTemporaryConstruction2(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                        _reportCommonTemporaryConstruction2("F", AllFTotalCode) += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                    End If

                                End If
                            End If

                        ElseIf keishuuCode = CStr(Takoukun) Then
                            ' All numeric columns are parsed up front; suryo1 and suryo2 are
                            ' parsed again below when the row goes to the breakdown sum.
                            Dim syubetsuCode = ParseUtil.ToString(row("syubetsu_nbr"), False)
                            Dim keihiKbn = ParseUtil.ToString(row("keihi_kbn"), False)
                            Dim suryo1 = ParseUtil.ToDouble(row("suryo1"), False)
                            Dim suryo2 = ParseUtil.ToDouble(row("suryo2"), False)
                            Dim kingaku1 = ParseUtil.ToDouble(row("kingaku"), False)
                            Dim kingaku2 = ParseUtil.ToDouble(row("kingaku2"), False)

                            ' A keihi_kbn whose first character is not "1" goes to an expense
                            ' calculator chosen by the carried KeishuCode: the business-loss
                            ' variant for category 6, the general one otherwise.
                            If CommonFunctions.Substring(keihiKbn, 0, 1) <> "1" Then
                                '工事雑費
                                If KeishuCode = "6" Then
                                    Call CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstruction1, keihiKbn, kingaku1, KeishuCode)
                                    If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                        Call CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstruction2, keihiKbn, kingaku2, KeishuCode)
                                    End If
                                Else
                                    Call CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstruction1, keihiKbn, kingaku1, KeishuCode)
                                    If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                        Call CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstruction2, keihiKbn, kingaku2, KeishuCode)
                                    End If
                                End If

                            ElseIf CommonFunctions.MatchingValues(syubetsuCode.Substring(0, 1), {"U", "T"}) Then

                                '他工区間流用  別紙
                                Dim printSyurui = syubetsuCode
                                ' Trimmed combination text passed with the type code to the
                                ' breakdown sum.
                                Dim printTaiwa = ParseUtil.ToString(row("taiwa_kumiawase"), False).Trim()
                                ' 単位がC1の場合,工区間流用数量1と工区間流用数量2を100で除算する
                                If row("tani_code").ToString() = "C1" Then
                                    ' E.g. with unit C1, a suryo1 of 250 and suryo2 of 180 become
                                    ' 2.5 and 1.8; the same two values feed both calls below.
                                    suryo1 = ParseUtil.ToDouble(row("suryo1") / 100, False)
                                    suryo2 = ParseUtil.ToDouble(row("suryo2") / 100, False)
                                Else
                                    suryo1 = ParseUtil.ToDouble(row("suryo1"), False)
                                    suryo2 = ParseUtil.ToDouble(row("suryo2"), False)
                                End If
                                ' The leading 1 or 2 tells SumConstructionBreakdownCommon which
                                ' grid it is filling; the title and detail tables are the ones
                                ' read through the operator above.
                                Call CommonDocumentPrint.SumConstructionBreakdownCommon(1,
                                                                                           _reportCommonTemporaryConstruction1,
                                                                                           printSyurui, printTaiwa, suryo1, suryo2,
                                                                                           printTitle, printDetail, KeishuCode)
                                If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                    Call CommonDocumentPrint.SumConstructionBreakdownCommon(2,
                                                                                               _reportCommonTemporaryConstruction2,
                                                                                               printSyurui, printTaiwa, suryo1, suryo2,
                                                                                               printTitle, printDetail, KeishuCode)
                                End If
                            End If

                        ElseIf keishuuCode = SyubetuKagakiki.ToString() Then
                            ' Reached only when SyubetuKagakiki is not 1, since a class-1 row is
                            ' taken by the first branch; it repeats the project-cost cell bookings
                            ' for class-3 rows.
                            If KeishuCode = "6" Then

                                _reportCommonTemporaryConstruction1(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))
                                _reportCommonTemporaryConstruction1("E", "20") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))

                                If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                    _reportCommonTemporaryConstruction2(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                    _reportCommonTemporaryConstruction2("E", "20") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                End If

                            ElseIf KeishuCode = "8" Then
                                _reportCommonTemporaryConstruction1(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))
                                _reportCommonTemporaryConstruction1("8", "14") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))
                                _reportCommonTemporaryConstruction1("F", "54") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))

                                If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                    _reportCommonTemporaryConstruction2(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                    _reportCommonTemporaryConstruction2("8", "14") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                    _reportCommonTemporaryConstruction2("F", "54") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                End If
                            Else

                                _reportCommonTemporaryConstruction1(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))
                                _reportCommonTemporaryConstruction1("F", AllFTotalCode) += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku"), False))

                                If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                    _reportCommonTemporaryConstruction2(KeishuCode, "00") += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                    _reportCommonTemporaryConstruction2("F", AllFTotalCode) += OriginalFunctions.Function_TP(keihiKubun, ParseUtil.ToDouble(row("kingaku2"), False))
                                End If
                            End If
                        End If

                        ' Every source row, whatever its class, is edited into a new entity and
                        ' appended to the work table.
                        Dim Detail As New ConstructionDetailEntity

                        Call EditUchiwakeDetailData(row, Detail, areaCnt)
                        Call SetUchiwakeDetailData(Detail, WkDetails, areaCnt)
                    Next

                    ' Land improvement with fraction adjustment and ratio 1.0 rounds through
                    ' LandMarume; every other case truncates with Int.
                    If _workExpensesBasic(areaCode).WorkKubun = DocumentPrintDefinition.WorkKbn.LandImprovement.ToString("D") AndAlso _workExpensesBasic(areaCode).HasuAdjustment AndAlso _workExpensesBasic(areaCode).TankaHiritsu = 1.0 Then
                        '土地改良
                        For i As Integer = 22 To 35
                            ' Cell 32 in the E range, like cell 52 in the F range below, is left
                            ' unrounded.
                            If i = 32 Then
                                Continue For
                            End If
                            ' LandMarume receives the work division and each cell value, and its
                            ' result replaces the cell.
                            _reportCommonTemporaryConstruction1("E", i) = CommonDocumentPrint.LandMarume(_workExpensesBasic(areaCode).WorkKubun, _reportCommonTemporaryConstruction1("E", i))
                            If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                _reportCommonTemporaryConstruction2("E", i) = CommonDocumentPrint.LandMarume(_workExpensesBasic(areaCode).WorkKubun, _reportCommonTemporaryConstruction2("E", i))
                            End If
                        Next

                        For i As Integer = 42 To 55
                            If i = 52 Then
                                Continue For
                            End If
                            _reportCommonTemporaryConstruction1("F", i) = CommonDocumentPrint.LandMarume(_workExpensesBasic(areaCode).WorkKubun, _reportCommonTemporaryConstruction1("F", i))
                            If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                _reportCommonTemporaryConstruction2("F", i) = CommonDocumentPrint.LandMarume(_workExpensesBasic(areaCode).WorkKubun, _reportCommonTemporaryConstruction2("F", i))
                            End If
                        Next

                    Else

                        '土地改良以外
                        For i As Integer = 22 To 35
                            If i = 32 Then
                                Continue For
                            End If
                            ' Int returns the largest whole number not above the value: 1234.7
                            ' becomes 1234 and -1.5 becomes -2.
                            _reportCommonTemporaryConstruction1("E", i) = Int(_reportCommonTemporaryConstruction1("E", i))
                            If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                _reportCommonTemporaryConstruction2("E", i) = Int(_reportCommonTemporaryConstruction2("E", i))
                            End If
                        Next

                        For i As Integer = 42 To 55
                            If i = 52 Then
                                Continue For
                            End If
                            _reportCommonTemporaryConstruction1("F", i) = Int(_reportCommonTemporaryConstruction1("F", i))
                            If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                _reportCommonTemporaryConstruction2("F", i) = Int(_reportCommonTemporaryConstruction2("F", i))
                            End If
                        Next
                    End If

                    ' Runs after rounding so the display table is built from the rounded cells.
                    Call SetReportDispExpensesTableCommon(areaCode, _reportCommonTemporaryConstruction1, _dispExpensesCommon1)
                    ' Assigned right after the display table is built, so the save field refers to
                    ' what was just prepared for display.
                    _saveExpensesCommon1 = _dispExpensesCommon1

                    ' The second grid is shown only in change mode, matching how it was
                    ' accumulated.
                    If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                        Call SetReportDispExpensesTableCommon(areaCode, _reportCommonTemporaryConstruction2, _dispExpensesCommon2)
                        _saveExpensesCommon2 = _dispExpensesCommon2
                    End If


                End If


                '明細がないタイトル行はテーブルから削除する
                Dim removeRowList = New List(Of DataRow)()

                ' Rows to drop are collected first, because removing them inside this index loop
                ' would shift later rows and skip some; a row is dropped when its
                ' BreakdownDetailDataFlag parses to more than zero.
                For i As Integer = 0 To WkDetails.Rows.Count - 1 Step 1
                    If ParseUtil.ToInteger(WkDetails.Rows(i)("BreakdownDetailDataFlag"), False) > 0 Then
                        removeRowList.Add(WkDetails.Rows(i))
                    End If
                Next

                ' Removal by row reference keeps the remaining rows in their original order.
                For Each row In removeRowList
                    WkDetails.Rows.Remove(row)
                Next

            Catch ex As Exception

                '内訳データ詳細の作成に失敗しました。

                Logger.WriteError(ex)
                ' The failure is logged here and rethrown, so the caller still receives it.
                Throw ex
            End Try
        End Sub
#End Region

    End Class
End Namespace
