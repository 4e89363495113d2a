' Walks a construction estimate's breakdown (uchiwake) tables and adds each priced detail line to
' form-level report accumulators. It also turns one breakdown detail row into a printable
' ConstructionDetailEntity. The two Addition methods find a title row by common code and
' combination and scale each of its detail rows by the ratio of detail quantity to title quantity.
' They then either post rounded-down amounts for two quantities into the S and T accumulators or,
' for certain keihi_kbn values, recurse into the nested breakdown with the quantities multiplied
' by that ratio. One posts to the direct-cost accumulators and the other to the common
' temporary-construction accumulators, where item number "6" uses a separate calculation.
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.Context


Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Private Variables"
    ''Phần riêng Dic直工略式書式
    ''Phần riêng Dic工事費其他共通仮設費１・２
    ''Phần riêng 作業費項目10
#End Region

    ''' <summary>
    ''' Adds one breakdown's detail lines to the direct construction cost accumulators, quantity1
    ''' feeding S1/T1 and quantity2 feeding S2/T2. Nested user breakdowns are expanded recursively,
    ''' so a line's effective quantity is the product of every ratio on the path down to it.
    ''' </summary>
    Private Sub AdditionSekoUchiawakeDataDirect(ByVal NewStructFlg As Boolean, ByVal commonCode As String, ByVal combinationText As String, ByVal quantity1 As Double, ByVal quantity2 As Double, ByVal breakdownTitleData As DataTable, ByVal breakdownDetailData As DataTable)
        Try
            Dim attributionTypeFromCommonCodeForDirectExpenses = String.Empty
            ' The title row is identified by the pair common_code and taiwa_kumiawase; both values
            ' go straight into the DataTable filter expression.
            Dim whereString = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode, "taiwa_kumiawase", combinationText)

            Dim rows As DataRow() = breakdownTitleData.Select(whereString)

            ' When no title row matches, nothing is posted and the method returns quietly.
            If Not IsNull(rows) AndAlso rows.Count > 0 Then
                ' Only the first matching title row is used; its uchiwake_id selects the detail
                ' rows that belong to it.
                Dim uchiwakeIdFilter As String = String.Format("{0} = {1}", "uchiwake_id", Parse.ToInteger(rows(0).Item("uchiwake_id")))
                Dim detailRows As DataRow() = breakdownDetailData.Select(uchiwakeIdFilter)
                Dim listValueSekoutanka As New List(Of String)
                ' The title quantity is the divisor for every ratio and per-unit amount below, so
                ' a title row with suryo 0 yields infinite or NaN ratios.
                Dim titleSuryo As Double = Parse.ToDouble(rows(0).Item("suryo"))
                If Not IsNull(detailRows) AndAlso detailRows.Count > 0 Then
                    For Each row In detailRows
                        Dim commonCodeDetail As String = Parse.ToString(row.Item("meisai_common_code")).Trim

                        Dim hiritu As Double
                        ' The ratio is detail quantity over title quantity, with "C1" detail rows
                        ' treated as percentages. Example: detail suryo 50 in "C1" under title
                        ' suryo 2 gives 50 / 100 / 2 = 0.25.
                        If row("tani_name").ToString = "C1" Then
                            hiritu = Parse.ToDouble(row("suryo")) / 100 / titleSuryo
                        Else
                            hiritu = Parse.ToDouble(row("suryo")) / titleSuryo
                        End If

                        attributionTypeFromCommonCodeForDirectExpenses = row("keihi_kbn").ToString

                        ' The master type is only consumed by CalcHoseiKingaku_Sekotanka in the
                        ' old-structure branch.
                        Dim masterType As String = Utilities.GetMasterTypeOfCommonCode(row("meisai_common_code"), True)

                        Dim userUnitpriceType As UserCommonCodeDataTypes
                        Dim checkFlg As Boolean = False
                        ' Detail codes must be non-empty, since Substring(0, 1) throws on an empty
                        ' string and the exception reaches the caller.
                        If MatchingValues(commonCodeDetail.Trim.Substring(0, 1), "U", "T") Then
                            userUnitpriceType = Utilities.GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun), Parse.ToString(_initData.ConstructionNumber), commonCodeDetail)

                            ' For user codes that are not a fixed unit price (contract or koushu),
                            ' checkFlg is set when the code has its own title row whose
                            ' marume_code is "3". In that case amounts are prorated from the
                            ' stored kingaku instead of recomputed from the unit price.
                            If userUnitpriceType <> UserCommonCodeDataTypes.FixedUnitPriceContract AndAlso userUnitpriceType <> UserCommonCodeDataTypes.FixedUnitPriceKoushu Then
                                combinationText = Parse.ToString(row("taiwa_kumiawase")).Trim
                                whereString = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCodeDetail, "taiwa_kumiawase", combinationText)

                                ' Reassigning rows is harmless here because titleSuryo and the
                                ' detail rows were already taken from the outer title row.
                                rows = breakdownTitleData.Select(whereString)
                                If Not IsNull(rows) AndAlso rows.Count > 0 Then
                                    If rows(0).Item("marume_code").ToString = "3" Then
                                        checkFlg = True
                                    End If
                                End If
                            End If
                        End If

                        ' Lines with keihi_kbn 10000000 or 70000000 carry no amount of their own
                        ' and are only expanded through the recursion in the Else branch.
                        If attributionTypeFromCommonCodeForDirectExpenses <> "10000000" AndAlso
                           attributionTypeFromCommonCodeForDirectExpenses <> "70000000" Then
                            Dim tanka1 As Double = Parse.ToDouble(row("tanka"))
                            Dim tanka2 As Double = Parse.ToDouble(row("tanka"))
                            Dim kingaku1 As Double = Parse.ToDouble(row("kingaku"))
                            Dim kingaku2 As Double = Parse.ToDouble(row("kingaku"))
                            ' In the new structure, tanka and kingaku are used as stored, with no
                            ' correction pass.
                            If NewStructFlg Then
                                If checkFlg Then
                                    ' Int rounds down. Example: kingaku 1500, titleSuryo 2,
                                    ' quantity1 3 gives Int(750 * 3) = 2250.
                                    kingaku1 = Parse.ToDouble(Int(kingaku1 / titleSuryo * quantity1))
                                    kingaku2 = Parse.ToDouble(Int(kingaku2 / titleSuryo * quantity2))
                                    listValueSekoutanka.Add(String.Empty)
                                    listValueSekoutanka.Add(String.Empty)
                                Else
                                    ' Example: tanka 1000, ratio 0.25, quantity1 8 gives Int(2000)
                                    ' = 2000.
                                    kingaku1 = Parse.ToDouble(Int(tanka1 * hiritu * quantity1))
                                    kingaku2 = Parse.ToDouble(Int(tanka2 * hiritu * quantity2))
                                    listValueSekoutanka.Add(tanka1.ToString)
                                    listValueSekoutanka.Add(tanka2.ToString)
                                End If

                                ' In this branch only the second quantity's amount is posted, to
                                ' both S2 and T2.
                                CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsS2, attributionTypeFromCommonCodeForDirectExpenses, kingaku2)
                                CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsT2, attributionTypeFromCommonCodeForDirectExpenses, kingaku2)
                            Else
                                Dim listValueKingakuHosei As New List(Of Decimal)
                                Dim listValueTanka As New List(Of String)
                                ' CalcHoseiKingaku_Sekotanka fills the two lists; the code below
                                ' indexes entries 0 and 1 of the corrected amounts, and in the
                                ' non-checkFlg path also of the unit prices, so both must hold at
                                ' least two entries afterwards.
                                CalcHoseiKingaku_Sekotanka(NewStructFlg, row, listValueKingakuHosei, listValueTanka, masterType, checkFlg)
                                If checkFlg Then
                                    kingaku1 = Parse.ToDouble(Int(kingaku1 / titleSuryo * quantity1))
                                    kingaku2 = Parse.ToDouble(Int(kingaku2 / titleSuryo * quantity2))

                                    ' With checkFlg, the corrected amounts are prorated the same
                                    ' way as kingaku: divided by the title quantity, scaled by the
                                    ' quantity, and rounded down.
                                    listValueKingakuHosei(0) = Parse.ToDouble(Int(CType(listValueKingakuHosei(0), Double) / titleSuryo * quantity1))
                                    listValueKingakuHosei(1) = Parse.ToDouble(Int(CType(listValueKingakuHosei(1), Double) / titleSuryo * quantity2))
                                    listValueSekoutanka.Add("0")
                                    listValueSekoutanka.Add("0")
                                Else
                                    kingaku1 = Parse.ToDouble(Int(tanka1 * hiritu * quantity1))
                                    kingaku2 = Parse.ToDouble(Int(tanka2 * hiritu * quantity2))
                                    ' The unit price strings are converted to numbers implicitly
                                    ' here, so a non-numeric entry throws.
                                    listValueKingakuHosei(0) = Parse.ToDouble(Int(listValueTanka.Item(0) * hiritu * quantity1))
                                    listValueKingakuHosei(1) = Parse.ToDouble(Int(listValueTanka.Item(1) * hiritu * quantity2))

                                    listValueSekoutanka.Add(listValueTanka.Item(0))
                                    listValueSekoutanka.Add(listValueTanka.Item(1))
                                End If
                                ' S accumulators receive the uncorrected amount and T accumulators
                                ' the corrected one. A side is skipped entirely when its effective
                                ' quantity is zero.
                                If quantity1 * hiritu <> 0 Then
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsS1, attributionTypeFromCommonCodeForDirectExpenses, kingaku1)
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsT1, attributionTypeFromCommonCodeForDirectExpenses, listValueKingakuHosei(0))
                                End If
                                If quantity2 * hiritu <> 0 Then
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsS2, attributionTypeFromCommonCodeForDirectExpenses, kingaku2)
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsT2, attributionTypeFromCommonCodeForDirectExpenses, listValueKingakuHosei(1))
                                End If
                            End If
                        Else
                            ' For the excluded keihi_kbn values, only user codes (U or T) are
                            ' followed. Other codes with these values are dropped.
                            If MatchingValues(commonCodeDetail.Substring(0, 1), "U", "T") Then
                                Dim detailCombination As String = Parse.ToString(row("taiwa_kumiawase")).Trim
                                ' Quantities shrink by the ratio at each level. Example: quantity1
                                ' 8 and ratio 0.25 pass 2 to the nested breakdown.
                                Dim quantity1e As Double = quantity1 * hiritu
                                Dim quantity2e As Double = quantity2 * hiritu
                                AdditionSekoUchiawakeDataDirect(NewStructFlg, commonCodeDetail, detailCombination, quantity1e, quantity2e, breakdownTitleData, breakdownDetailData)
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Rethrows the original exception unchanged, without logging, leaving handling to the
            ' caller.
            Throw
        End Try
    End Sub
    'add item 6,7
    Private Sub AdditionSekoUchiawakeDataCommon(ByVal NewStructFlg As Boolean, ByVal himokuNbr As String, ByVal commonCode As String, ByVal combinationText As String, ByVal quantity1 As Double, ByVal quantity2 As Double, ByVal breakdownTitleData As DataTable, ByVal breakdownDetailData As DataTable)
        Try
            Dim attributionTypeFromCommonCodeForDirectExpenses = String.Empty
            Dim whereString = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode, "taiwa_kumiawase", combinationText)
            Dim rows As DataRow() = breakdownTitleData.Select(whereString)
            If Not IsNull(rows) AndAlso rows.Count > 0 Then
                Dim uchiwakeIdFilter As String = String.Format("{0} = {1}", "uchiwake_id", Parse.ToInteger(rows(0).Item("uchiwake_id")))
                Dim detailRows As DataRow() = breakdownDetailData.Select(uchiwakeIdFilter)
                Dim listValueSekoutanka As New List(Of String)
                Dim titleSuryo As Double = Parse.ToDouble(rows(0).Item("suryo"))
                ' Unlike the direct-cost method, the percentage check reads tani_name from the
                ' title row, so every detail under a "C1" title is divided by 100.
                Dim titleTaniName As String = rows(0).Item("tani_name").ToString

                If Not IsNull(detailRows) AndAlso detailRows.Count > 0 Then
                    For Each row In detailRows
                        Dim commonCodeDetail As String = Parse.ToString(row.Item("meisai_common_code")).Trim
                        Dim hiritu As Double = 0
                        If titleTaniName = "C1" Then
                            hiritu = Parse.ToDouble(row("suryo")) / 100 / titleSuryo
                        Else
                            hiritu = Parse.ToDouble(row("suryo")) / titleSuryo
                        End If
                        attributionTypeFromCommonCodeForDirectExpenses = row("keihi_kbn").ToString
                        Dim masterType As String = Utilities.GetMasterTypeOfCommonCode(row("meisai_common_code"), True)
                        Dim userUnitpriceType As UserCommonCodeDataTypes
                        Dim checkFlg As Boolean = False
                        ' Detail codes must be non-empty, since Substring(0, 1) throws on an empty
                        ' string.
                        If MatchingValues(commonCodeDetail.Substring(0, 1), "U", "T") Then
                            userUnitpriceType = Utilities.GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun), Parse.ToString(_initData.ConstructionNumber), commonCodeDetail)
                            If userUnitpriceType <> UserCommonCodeDataTypes.FixedUnitPriceContract AndAlso userUnitpriceType <> UserCommonCodeDataTypes.FixedUnitPriceKoushu Then
                                combinationText = Parse.ToString(row("taiwa_kumiawase")).Trim
                                whereString = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCodeDetail, "taiwa_kumiawase", combinationText)
                                rows = breakdownTitleData.Select(whereString)

                                If Not IsNull(rows) AndAlso rows.Count > 0 Then
                                    If rows(0).Item("marume_code").ToString = "3" Then
                                        checkFlg = True
                                    End If
                                End If
                            End If
                        End If

                        ' Four keihi_kbn values are expanded instead of priced here: the two
                        ' handled by the direct-cost method plus 10110000 and 70110000.
                        If attributionTypeFromCommonCodeForDirectExpenses <> "10000000" AndAlso attributionTypeFromCommonCodeForDirectExpenses <> "70000000" AndAlso attributionTypeFromCommonCodeForDirectExpenses <> "10110000" AndAlso attributionTypeFromCommonCodeForDirectExpenses <> "70110000" Then
                            Dim tanka1 As Double = Parse.ToDouble(row("tanka"))
                            Dim tanka2 As Double = Parse.ToDouble(row("tanka"))
                            Dim kingaku1 As Double = Parse.ToDouble(row("kingaku"))
                            Dim kingaku2 As Double = Parse.ToDouble(row("kingaku"))

                            ' The new structure posts only the second quantity, and only when its
                            ' effective quantity is non-zero. The amount is passed as a string.
                            If NewStructFlg Then
                                If checkFlg Then
                                    kingaku1 = Parse.ToDouble(Int(kingaku1 / titleSuryo * quantity1))
                                    kingaku2 = Parse.ToDouble(Int(kingaku2 / titleSuryo * quantity2))
                                    listValueSekoutanka.Add("0")
                                    listValueSekoutanka.Add("0")
                                Else
                                    kingaku1 = Parse.ToDouble(Int(tanka1 * hiritu * quantity1))
                                    kingaku2 = Parse.ToDouble(Int(tanka2 * hiritu * quantity2))
                                    listValueSekoutanka.Add(tanka1.ToString)
                                    listValueSekoutanka.Add(tanka2.ToString)
                                End If
                                ' Item number "6" selects the business-loss calculation; the two
                                ' branches are otherwise identical.
                                If himokuNbr = "6" Then
                                    If hiritu * quantity2 <> 0 Then
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS2, attributionTypeFromCommonCodeForDirectExpenses, kingaku2.ToString, himokuNbr)
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT2, attributionTypeFromCommonCodeForDirectExpenses, kingaku2.ToString, himokuNbr)
                                    End If
                                Else
                                    If hiritu * quantity2 <> 0 Then
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS2, attributionTypeFromCommonCodeForDirectExpenses, kingaku2.ToString, himokuNbr)
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT2, attributionTypeFromCommonCodeForDirectExpenses, kingaku2.ToString, himokuNbr)

                                    End If
                                End If
                            Else
                                Dim listValueKingakuHosei As New List(Of Decimal)
                                Dim listValueTanka As New List(Of String)
                                ' As in the direct-cost method, the corrected amount list and,
                                ' outside the checkFlg path, the unit price list must come back
                                ' with at least two entries.
                                CalcHoseiKingaku_Sekotanka(NewStructFlg, row, listValueKingakuHosei, listValueTanka, masterType, checkFlg)
                                If checkFlg Then
                                    kingaku1 = Parse.ToDouble(Int(kingaku1 / titleSuryo * quantity1))
                                    kingaku2 = Parse.ToDouble(Int(kingaku2 / titleSuryo * quantity2))

                                    ' Prorates the corrected amounts like kingaku. Example:
                                    ' corrected 900, titleSuryo 3, quantity1 2 gives Int(600) =
                                    ' 600.
                                    listValueKingakuHosei(0) = Parse.ToDouble(Int(CType(listValueKingakuHosei(0), Double) / titleSuryo * quantity1))
                                    listValueKingakuHosei(1) = Parse.ToDouble(Int(CType(listValueKingakuHosei(1), Double) / titleSuryo * quantity2))
                                    listValueSekoutanka.Add("0")
                                    listValueSekoutanka.Add("0")
                                Else
                                    kingaku1 = Parse.ToDouble(Int(tanka1 * hiritu * quantity1))
                                    kingaku2 = Parse.ToDouble(Int(tanka2 * hiritu * quantity2))

                                    ' Corrected amounts use the corrected unit price times the
                                    ' same ratio and quantity, rounded down.
                                    listValueKingakuHosei(0) = Parse.ToDouble(Int(CType(listValueTanka(0), Double) * hiritu * quantity1))
                                    listValueKingakuHosei(1) = Parse.ToDouble(Int(CType(listValueTanka(1), Double) * hiritu * quantity2))
                                    listValueSekoutanka.Add(listValueTanka.Item(0))
                                    listValueSekoutanka.Add(listValueTanka.Item(1))
                                End If

                                ' S accumulators get the plain amount as text and T accumulators
                                ' get the corrected amount, each only for a side whose effective
                                ' quantity is non-zero.
                                If himokuNbr = "6" Then
                                    If hiritu * quantity1 <> 0 Then
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS1, attributionTypeFromCommonCodeForDirectExpenses, kingaku1.ToString, himokuNbr)
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT1, attributionTypeFromCommonCodeForDirectExpenses, listValueKingakuHosei(0), himokuNbr)
                                    End If
                                    If hiritu * quantity2 <> 0 Then
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS2, attributionTypeFromCommonCodeForDirectExpenses, kingaku2.ToString, himokuNbr)
                                        CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT2, attributionTypeFromCommonCodeForDirectExpenses, listValueKingakuHosei(1), himokuNbr)
                                    End If
                                Else
                                    If hiritu * quantity1 <> 0 Then
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS1, attributionTypeFromCommonCodeForDirectExpenses, kingaku1.ToString, himokuNbr)
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT1, attributionTypeFromCommonCodeForDirectExpenses, listValueKingakuHosei(0), himokuNbr)
                                    End If
                                    If hiritu * quantity2 <> 0 Then
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionS2, attributionTypeFromCommonCodeForDirectExpenses, kingaku2.ToString, himokuNbr)
                                        CommonDocumentPrint.CalcReportKasetsuExpensesCostsSekoutanka(_reportCommonTemporaryConstructionT2, attributionTypeFromCommonCodeForDirectExpenses, listValueKingakuHosei(1), himokuNbr)
                                    End If
                                End If
                            End If
                        Else
                            ' Nested user breakdowns recurse with the same himokuNbr, so the whole
                            ' subtree posts to the same item.
                            If MatchingValues(commonCodeDetail.Substring(0, 1), "U", "T") Then
                                Dim detailCombination As String = Parse.ToString(row("taiwa_kumiawase")).Trim
                                Dim quantity1e As Double = quantity1 * hiritu
                                Dim quantity2e As Double = quantity2 * hiritu
                                AdditionSekoUchiawakeDataCommon(NewStructFlg, himokuNbr, commonCodeDetail, detailCombination, quantity1e, quantity2e, breakdownTitleData, breakdownDetailData)
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Rethrows the original exception unchanged, without logging.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Fills ent from one breakdown detail row as a printable line with quantity in the first
    ''' column and the second column blank. ent is passed ByRef, so the caller's variable sees these
    ''' fields even if the entity is a value type.
    ''' </summary>
    Private Sub EditSekouUchiwakeDetailData(ByVal quantity As Double, ByVal titleRow As DataRow, ByVal detailRow As DataRow, ByRef ent As ConstructionDetailEntity, ByVal workAreaOp As Integer, ByVal data As DataTable)
        Try
            ent.BreakdownDetailDataFlag = 1
            ent.Indent = 6
            ' The number packs both ids. Example: uchiwake_id 12 and uchiwake_shosai_id 3 give
            ' 120000 + 300 + 1 = 120301.
            ent.Nbr = Parse.ToInteger(detailRow("uchiwake_id")) * 10000 + Parse.ToInteger(detailRow("uchiwake_shosai_id")) * 100 + 1
            ent.KousyuNbr = "6"
            ent.Himoku1 = detailRow("meisyo").ToString
            ent.Himoku2 = detailRow("kikaku").ToString
            ent.Himoku3 = detailRow("tekiyo").ToString
            ent.Tani = detailRow("tani_name").ToString
            ent.KeihiKbn = detailRow("keihi_kbn").ToString
            ent.SyubetsuNbr = detailRow("meisai_common_code").ToString
            ent.TaiwaKumiawase = detailRow("taiwa_kumiawase").ToString
            ' Tekiyo Column
            If Not _workExpensesBasic(workAreaOp.ToString.PadLeft(2, "0"c)).OutputTekiyo Then
                EditTekiyoColumn(titleRow, detailRow, ent)
            End If

            ent.Volume1 = quantity
            ' Unit price is the detail amount spread over the title quantity, with no rounding.
            ' Example: kingaku 5000, title suryo 4, quantity 3 give tanka 1250 and Kingaku1 3750.
            Dim tanka1 As Double = Parse.ToDouble(detailRow("kingaku")) / Parse.ToDouble(titleRow("suryo"))
            ent.Tanka1 = tanka1.ToString
            ent.Kingaku1 = tanka1 * quantity

            ' Blanking the second column keeps detail lines from showing values in the second
            ' quantity's columns.
            ent.Volume2 = String.Empty
            ent.Tanka2 = String.Empty
            ent.Kingaku2 = String.Empty

            ' With non-negative ids, only uchiwake_id 0 keeps the number at or below 10000, and
            ' such numbers skip the uniqueness check.
            If ent.Nbr > 10000 Then
                Dim nbrIsFree As Boolean = False
                ' Bumps the number by one until no row in data has that Nbr. Example: if 120301
                ' and 120302 are taken, ent ends at 120303. The row itself is not added here, so
                ' the caller must add it before the next call for later numbers to avoid it.
                Do
                    Dim whereStringFilterDuplicateNbr1 As String = String.Format("{0}={1}", "Nbr", ent.Nbr)
                    Dim duplicateRow1 As DataRow() = data.Select(whereStringFilterDuplicateNbr1)
                    If IsNull(duplicateRow1) OrElse duplicateRow1.Count = 0 Then
                        nbrIsFree = True
                    Else
                        ent.Nbr += 1
                    End If
                Loop Until nbrIsFree
            End If
        Catch ex As Exception
            ' Unlike the two Addition methods, this one logs the error before rethrowing it.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

End Class
End Namespace
