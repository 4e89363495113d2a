#Region "Imports"

Imports Evdadex.Operation
Imports Evdadex.Common
Imports Tortalix.Standard
Imports System.Data
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.CommonFunctions
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
#End Region

Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Constant"

#End Region

#Region "Members"

#End Region

#Region "Functions"

    ''' <summary>
    ''' Walks the detail rows of one breakdown, found by common code and combination, recursing into
    ''' nested U/T breakdowns. It adds each row's amount, scaled by quantity1 and quantity2, to the
    ''' report totals.
    ''' </summary>
    Private Sub AdditionSekoUchiawakeDataCommon(ByVal NewStructFlg As Boolean, ByVal himokuNbr As String, ByVal commonCode As String, _
                                                     ByVal combinationText As String, ByVal quantity1 As Double, ByVal quantity2 As Double, _
                                                     ByVal breakdownTitleData As DataTable, ByVal breakdownDetailData As DataTable)
        ' Any exception, such as a malformed filter or a failed conversion in one row, is rethrown
        ' unchanged, so one bad row ends the whole walk, including any outer recursive calls.
        Try
            ' Declared outside the loop but set from keihi_kbn at the start of each row, so the
            ' filter test and the Calc calls always see the current row's expense code.
            Dim expensesKbn As String = String.Empty
            ' Both columns must match exactly; the values are wrapped in single quotes so they are
            ' compared as string literals in the DataTable expression syntax.
            Dim filter As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", _
                                                 commonCode, "taiwa_kumiawase", combinationText)
            Dim breakdownTitleRow As DataRow() = breakdownTitleData.Select(filter)
            ' DataTable.Select returns an empty array when nothing matches, so an unknown code and
            ' combination pair just adds nothing to the totals.
            If Not IsNull(breakdownTitleRow) AndAlso breakdownTitleRow.Count > 0 Then
                ' Only the first matching title row is used; its uchiwake_id selects the detail
                ' rows.
                Dim filterDetail As String = String.Format("{0} = {1}", "uchiwake_id", Parse.ToInteger(breakdownTitleRow(0)("uchiwake_id"), False))
                ' uchiwake_id is compared as a number, so it is inserted without quotes after
                ' being parsed to an integer.
                Dim breakdownDetailRows() As DataRow = breakdownDetailData.Select(filterDetail)
                ' Each row that is summed appends two entries: the two unit prices as text, or two
                ' empty strings when rounding code 3 applies.
                Dim koujiList As New List(Of String)
                ' parentQuantity is read once before the loop, so every division below uses this
                ' item's own quantity.
                Dim parentQuantity As Double = Parse.ToDouble(breakdownTitleRow(0)("suryo"), False)
                ' A breakdown with no detail rows contributes nothing.
                If Not IsNull(breakdownDetailRows) AndAlso breakdownDetailRows.Count > 0 Then
                    ' Each row either posts amounts to the totals or, when its expense code is one
                    ' of the four excluded codes and its code starts with U or T, recurses into
                    ' that nested breakdown.
                    For Each uchiwakeDetailRow As DataRow In breakdownDetailRows
                        Dim quantity As Double = 0
                        ' Spaces are trimmed so the first-character test and the nested lookup see
                        ' the bare code.
                        Dim detailCommonCode = Parse.ToString(uchiwakeDetailRow("meisai_common_code"), False).Trim
                        ' tani_name is read from the parent title row, not the detail row, so the
                        ' C1 rule applies alike to every detail of this breakdown.
                        If breakdownTitleRow(0)("tani_name").ToString = "C1" Then
                            ' For unit C1 the detail quantity is divided by 100 as well, e.g.
                            ' suryo 250 with parentQuantity 5 gives 0.5.
                            quantity = Parse.ToDouble(uchiwakeDetailRow("suryo"), False) / 100 / parentQuantity
                        Else
                            ' Dividing by the parent's quantity gives a per-unit quantity, e.g.
                            ' suryo 6 with parentQuantity 3 gives 2.
                            quantity = Parse.ToDouble(uchiwakeDetailRow("suryo"), False) / parentQuantity
                        End If
                        expensesKbn = uchiwakeDetailRow("keihi_kbn").ToString

                        ' Reset for each row, so a rounding code found for one nested breakdown
                        ' never carries over to the next detail row.
                        Dim rounding As Boolean = False
                        Dim unitPriceType As UserCommonCodeDataTypes = Nothing
                        ' detailCommonCode must not be empty, because Substring(0, 1) throws on an
                        ' empty string.
                        If (MatchingValues(detailCommonCode.Substring(0, 1), "U", "T")) Then
                            ' Besides the detail code, the lookup takes the work kind and
                            ' construction number held in _initData.
                            unitPriceType = Common.Utilities.GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun, False), Parse.ToString(_initData.ConstructionNumber, False), detailCommonCode)
                            ' For the two Shikangata types the nested title is not looked up, so
                            ' rounding stays False and the amount is unit price times quantity.
                            If unitPriceType <> UserCommonCodeDataTypes.Shikangata_Baai AndAlso unitPriceType <> UserCommonCodeDataTypes.Shikangata_Baai_Shikigatabetu Then
                                ' Overwriting the combinationText parameter does not disturb this
                                ' call's own lookup, because the parent title row was selected
                                ' before the loop; the value now names the nested breakdown's
                                ' combination.
                                combinationText = Parse.ToString(uchiwakeDetailRow("taiwa_kumiawase"), False).Trim()
                                filter = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", detailCommonCode, "taiwa_kumiawase", combinationText)
                                ' This lookup only reads the nested breakdown's marume_code; its
                                ' quantity is read only if the recursive call below is made.
                                Dim nestedTitleRow As DataRow() = breakdownTitleData.Select(filter)
                                If Not IsNull(nestedTitleRow) AndAlso nestedTitleRow.Count > 0 Then
                                    ' Rounding code 3 makes the amount a share of the row's stored
                                    ' amount instead of unit price times quantity.
                                    If nestedTitleRow(0)("marume_code").ToString = "3" Then
                                        rounding = True
                                    End If
                                End If
                            End If
                        End If
                        ' Rows with these four expense codes are not summed here; the ones with
                        ' U/T codes are expanded recursively instead.
                        If expensesKbn <> "10000000" AndAlso expensesKbn <> "70000000" AndAlso expensesKbn <> "10110000" AndAlso expensesKbn <> "70110000" Then
                            ' Both pairs read the same column; they differ only in which of
                            ' quantity1 and quantity2 scales them below.
                            Dim tanka1 As Double = Parse.ToDouble(uchiwakeDetailRow("tanka"), False)
                            Dim tanka2 As Double = Parse.ToDouble(uchiwakeDetailRow("tanka"), False)
                            Dim kingaku1 As Double = Parse.ToDouble(uchiwakeDetailRow("kingaku"), False)
                            Dim kingaku2 As Double = Parse.ToDouble(uchiwakeDetailRow("kingaku"), False)
                            ' When NewStructFlg is set, only the second-quantity amount is posted,
                            ' to the N, S and T totals; otherwise both quantities post, to the S,
                            ' F and T totals, with corrected amounts from the helper.
                            If NewStructFlg Then
                                If rounding Then
                                    ' Int floors, e.g. amount 1000, parentQuantity 3, quantity1 2
                                    ' gives 666.67, stored as 666; a negative amount floors away
                                    ' from zero.
                                    kingaku1 = Parse.ToDouble(Int(kingaku1 / parentQuantity * quantity1), False)
                                    kingaku2 = Parse.ToDouble(Int(kingaku2 / parentQuantity * quantity2), False)
                                    ' Empty strings keep koujiList at two entries per row when the
                                    ' amount is a share of kingaku rather than a unit price
                                    ' product.
                                    koujiList.Add("")
                                    koujiList.Add("")
                                Else
                                    ' Example: unit price 1200, per-unit quantity 0.5, quantity1 3
                                    ' gives 1800.
                                    kingaku1 = Parse.ToDouble(Int(tanka1 * quantity * quantity1), False)
                                    ' Flooring drops any fraction, e.g. a product of 333.5 is
                                    ' posted as 333.
                                    kingaku2 = Parse.ToDouble(Int(tanka2 * quantity * quantity2), False)
                                    koujiList.Add(tanka1.ToString())
                                    koujiList.Add(tanka2.ToString())
                                End If
                                ' Item number 6 posts to the business-loss totals; any other item
                                ' number posts to the temporary-works totals.
                                If himokuNbr = "6" Then
                                    ' A zero product skips the post, so rows with no quantity
                                    ' leave the totals untouched.
                                    If quantity * quantity2 <> 0 Then
                                        ' The same second-quantity amount, as text, is added to
                                        ' the N2, S2 and T2 totals.
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionN2, expensesKbn, kingaku2.ToString(), himokuNbr)
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS2, expensesKbn, kingaku2.ToString(), himokuNbr)
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT2, expensesKbn, kingaku2.ToString(), himokuNbr)
                                    End If
                                Else
                                    If quantity * quantity2 <> 0 Then
                                        ' Same three totals as the item-6 branch, but through the
                                        ' temporary-works calculation.
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionN2, expensesKbn, kingaku2.ToString(), himokuNbr)
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS2, expensesKbn, kingaku2.ToString(), himokuNbr)
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT2, expensesKbn, kingaku2.ToString(), himokuNbr)
                                    End If
                                End If
                            Else
                                ' CalcHoseiKingaku_Sekotanka fills both lists, and indexes 0 and 1
                                ' of each are read below, so each list must end up with at least
                                ' two entries.
                                Dim listtanka As New List(Of Decimal)
                                Dim listKoujiTanka As New List(Of String)
                                ' NewStructFlg is always False here, since this is the Else of the
                                ' NewStructFlg test; below, the rounding case scales listtanka's
                                ' own values, while the other case replaces them with
                                ' listKoujiTanka's values times the quantities.
                                Call CalcHoseiKingaku_Sekotanka(NewStructFlg, uchiwakeDetailRow, listtanka, listKoujiTanka, rounding)
                                If rounding Then
                                    kingaku1 = Parse.ToDouble(Int(kingaku1 / parentQuantity * quantity1), False)
                                    kingaku2 = Parse.ToDouble(Int(kingaku2 / parentQuantity * quantity2), False)
                                    ' Corrected amounts are scaled like kingaku, e.g. 900 with
                                    ' parentQuantity 3 and quantity1 2 gives 600, and the Double
                                    ' result is stored back into the Decimal list.
                                    listtanka(0) = Parse.ToDouble(Int((listtanka(0)) / parentQuantity * quantity1), False)
                                    listtanka(1) = Parse.ToDouble(Int((listtanka(1)) / parentQuantity * quantity2), False)
                                    koujiList.Add("")
                                    koujiList.Add("")
                                Else
                                    kingaku1 = Parse.ToDouble(Int(tanka1 * quantity * quantity1), False)
                                    kingaku2 = Parse.ToDouble(Int(tanka2 * quantity * quantity2), False)
                                    ' listKoujiTanka holds strings that are converted to numbers
                                    ' here, so they must be numeric.
                                    listtanka(0) = Parse.ToDouble(Int(listKoujiTanka(0) * quantity * quantity1), False)
                                    listtanka(1) = Parse.ToDouble(Int(listKoujiTanka(1) * quantity * quantity2), False)
                                    ' Unlike the new-structure path, the unit prices recorded here
                                    ' come from the helper, not from the tanka column.
                                    koujiList.Add(listKoujiTanka(0))
                                    koujiList.Add(listKoujiTanka(1))
                                End If
                                ' Each quantity posts only when its own product with quantity is
                                ' nonzero, e.g. quantity1 0 and quantity2 2 posts only to the S2,
                                ' F2 and T2 totals.
                                If himokuNbr = "6" Then
                                    If quantity * quantity1 <> 0 Then
                                        ' S totals take the plain amount, while F and T totals
                                        ' take the corrected amount from listtanka.
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS1, expensesKbn, kingaku1.ToString(), himokuNbr)
                                        ' The corrected amounts are passed as Decimal, while the
                                        ' plain amount goes as text.
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionF1, expensesKbn, listtanka(0), himokuNbr)
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT1, expensesKbn, listtanka(0), himokuNbr)
                                    End If
                                    If quantity * quantity2 <> 0 Then
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS2, expensesKbn, kingaku2.ToString(), himokuNbr)
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionF2, expensesKbn, listtanka(1), himokuNbr)
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT2, expensesKbn, listtanka(1), himokuNbr)
                                    End If
                                Else
                                    ' Mirrors the item-6 branch above, but through the
                                    ' temporary-works calculation.
                                    If quantity * quantity1 <> 0 Then
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS1, expensesKbn, kingaku1.ToString(), himokuNbr)
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionF1, expensesKbn, listtanka(0), himokuNbr)
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT1, expensesKbn, listtanka(0), himokuNbr)
                                    End If
                                    If quantity * quantity2 <> 0 Then
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS2, expensesKbn, kingaku2.ToString(), himokuNbr)
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionF2, expensesKbn, listtanka(1), himokuNbr)
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT2, expensesKbn, listtanka(1), himokuNbr)
                                    End If
                                End If
                            End If
                        Else
                            ' Among rows with the four excluded expense codes, only U/T codes are
                            ' followed; any other code in this branch adds nothing.
                            If MatchingValues(detailCommonCode.Substring(0, 1), "U", "T") Then
                                ' The nested breakdown is found by the detail's own code and
                                ' combination text, not the parent's.
                                Dim newCombinationText As String = Parse.ToString(uchiwakeDetailRow("taiwa_kumiawase"), False).Trim()
                                ' The child's multipliers carry this row's per-unit quantity down,
                                ' e.g. quantity1 4 and quantity 0.25 pass 1 to the nested
                                ' breakdown.
                                Dim newQuantity1 As Double = quantity1 * quantity
                                ' Both multipliers are scaled the same way, so a row whose
                                ' quantity is 0 passes zeros down and the nested rows post
                                ' nothing.
                                Dim newQuantity2 As Double = quantity2 * quantity
                                ' Both tables are passed unchanged, so a nested breakdown must be
                                ' present in the same title and detail tables. The recursion ends
                                ' when a breakdown has no U/T rows with excluded expense codes.
                                ' The rounding flag and price type found above do not affect this
                                ' call.
                                AdditionSekoUchiawakeDataCommon(NewStructFlg, himokuNbr, detailCommonCode, newCombinationText, newQuantity1, newQuantity2, breakdownTitleData, breakdownDetailData)
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Throw without an argument keeps the original stack trace.
            Throw
        End Try
    End Sub
#End Region


End Class
End Namespace
