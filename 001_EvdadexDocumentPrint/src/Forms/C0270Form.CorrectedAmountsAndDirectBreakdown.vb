' Works out rate-adjusted amounts and unit prices for construction breakdown rows, and walks
' nested breakdowns so that each cost category's amounts reach the report total fields. The title
' and detail tables come from the data operator through _baseParameter.
' AdditionSekoUchiawakeDataDirect finds a title row, takes the detail rows under its uchiwake_id,
' scales each row by its share of the title quantity, and recurses into U and T rows. The
' CalcHoseiKingaku helpers apply _rakusatuRate with banded truncation. The form fields
' _rakusatuRate, _baseParameter and _initData, and the _reportDirectConstructionCosts fields, are
' shared state across all of these.
Imports Tortalix.Standard
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "プライベート変数"


#End Region

#Region "定数定義"

#End Region

#Region "工事単価金額計算"

    ''' <summary>
    ''' 補正金額計算
    ''' </summary>
    ''' <param name="detailRow">内訳明細データ</param>
    ''' <param name="hoseikingaku">金額</param>
    ''' <param name="marumeFlg">丸め必要かフラグ</param>
    ''' <remarks></remarks>
    Private Sub CalcHoseiKingaku_Direct(ByVal detailRow As DataRow, ByRef hoseikingaku As List(Of Decimal), ByRef calcTanka As List(Of String), marumeFlg As Boolean)
        ' Appends exactly two entries to each of hoseikingaku and calcTanka, one per quantity.
        ' Callers read them as index 0 and index 1, so both lists must arrive empty. Rows flagged
        ' with "*" keep their stored amounts. Other rows get _rakusatuRate applied, either to the
        ' amount itself or to the unit price, which is then multiplied back by the quantity.
        Try
            Dim suryoList As New List(Of Double)

            '数量1
            suryoList.Add(Parse.ToDouble(detailRow("suryo1"), False))
            '数量2
            suryoList.Add(Parse.ToDouble(detailRow("suryo2"), False))

            '単価1
            Dim tanka As Decimal = detailRow("tanka")
            ' A direct Decimal assignment from the row, so a DBNull in tanka2 or kingaku2 throws
            ' here before any list is touched.
            Dim tanka2 As Decimal = detailRow("tanka2")

            '金額1
            Dim kingaku As Decimal = detailRow("kingaku")
            Dim kingaku2 As Decimal = detailRow("kingaku2")

            ' Contains matches "*" anywhere in the flag text, so any marked row skips the rate
            ' entirely.
            If detailRow("shinki_kosyu_flg").ToString().Contains("*") Then
                ' When rounding is requested, the unit price text is blank. Callers that later
                ' parse calcTanka must therefore avoid this case.
                If marumeFlg = True Then
                    hoseikingaku.Add(kingaku)
                    hoseikingaku.Add(kingaku2)
                    calcTanka.Add("")
                    calcTanka.Add("")

                Else
                    calcTanka.Add(tanka.ToString())
                    calcTanka.Add(tanka2.ToString())
                    hoseikingaku.Add(kingaku)
                    hoseikingaku.Add(kingaku2)
                End If
            Else
                ' Rows without "*" are scaled by the bid rate, and CDec requires _rakusatuRate to
                ' be convertible to Decimal.
                If marumeFlg = True Then
                    ' Int floors the scaled amount. For example, 10000 at a rate of 0.95 gives
                    ' 9500, and 1234 at 0.95 gives 1172.3, which becomes 1172.
                    hoseikingaku.Add(Int(kingaku * CDec(_rakusatuRate)))
                    hoseikingaku.Add(Int(kingaku2 * CDec(_rakusatuRate)))
                    calcTanka.Add("")
                    calcTanka.Add("")
                Else
                    calcTanka.Add((tanka * CDec(_rakusatuRate)).ToString())
                    calcTanka.Add((tanka2 * CDec(_rakusatuRate)).ToString())

                    '単価
                    If CDec(calcTanka(0)) >= 1000 Then
                        ' Prices of 1000 or more keep no decimals after the rate is applied. For
                        ' example, 1234.56 at 0.9 gives 1111.104, which becomes 1111.
                        calcTanka(0) = CDec(Int(CDec(calcTanka(0)))).ToString()
                    ElseIf CDec(calcTanka(0)) >= 100 Then
                        ' Dividing by 10 keeps one decimal place.
                        calcTanka(0) = Int(CDec(calcTanka(0)) * 10) / 10.0
                    Else
                        ' Prices below 100 keep two decimals. For example, 45.678 at 0.9 gives
                        ' 41.1102, which becomes 41.11, while 152.37 at 0.9 falls in the band
                        ' above and becomes 137.1.
                        calcTanka(0) = Int(CDec(calcTanka(0)) * 100) / 100.0

                    End If
                    ' The second price is banded the same way on its own, so the two entries can
                    ' fall into different bands.
                    If CDec(calcTanka(1)) >= 1000 Then
                        calcTanka(1) = CDec(Int(CDec(calcTanka(1)))).ToString()
                    ElseIf CDec(calcTanka(1)) >= 100 Then
                        calcTanka(1) = Int(CDec(calcTanka(1)) * 10) / 10.0
                    Else
                        calcTanka(1) = Int(CDec(calcTanka(1)) * 100) / 100.0

                    End If

                    '歩掛            
                    If detailRow("tani_name").ToString = "C1" Then
                        ' A C1 quantity is counted in hundredths, so the product is divided by 100
                        ' before TC. The price used is the truncated one, not the raw scaled one.
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(0)) * suryoList(0) / 100, 1))
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(1)) * suryoList(1) / 100, 1))
                    Else
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(0)) * suryoList(0), 1))
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(1)) * suryoList(1), 1))
                    End If

                End If
            End If
        Catch ex As Exception
            ' The error is logged at this level before it propagates to the caller.
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 補正金額計算
    ''' </summary>
    ''' <param name="detailRow">内訳明細データ</param>
    ''' <param name="hoseikingaku">金額</param>
    ''' <param name="marumeFlg">丸め必要かフラグ</param>
    ''' <remarks></remarks>
    Private Sub CalcHoseiKingaku_Sekotanka(NewStructFlg As Boolean, ByVal detailRow As DataRow, ByRef hoseikingaku As List(Of Decimal), ByRef calcTanka As List(Of String), marumeFlg As Boolean)
        ' Follows the same two-entry contract as CalcHoseiKingaku_Direct. However, it takes a
        ' single suryo, and NewStructFlg rather than the "*" flag decides whether the stored
        ' values are kept unchanged.
        Try
            Dim suryo As Double = Nothing
            suryo = Parse.ToDouble(detailRow("suryo"), False)
            ' Both entries of each pair are read from the same tanka and kingaku columns, so the
            ' two results in each list come out equal.
            Dim tanka As Decimal = detailRow("tanka")
            Dim tanka2 As Decimal = detailRow("tanka")
            Dim kingaku As Decimal = detailRow("kingaku")
            Dim kingaku2 As Decimal = detailRow("kingaku")
            ' AdditionSekoUchiawakeDataDirect only calls this method when NewStructFlg is False,
            ' so from there the rate path below is the one that runs.
            If NewStructFlg = True Then
                If marumeFlg = True Then
                    hoseikingaku.Add(kingaku)
                    hoseikingaku.Add(kingaku2)
                    calcTanka.Add("")
                    calcTanka.Add("")
                Else
                    calcTanka.Add(tanka.ToString())
                    calcTanka.Add(tanka2.ToString())
                    hoseikingaku.Add(kingaku)
                    hoseikingaku.Add(kingaku2)
                End If
            Else
                ' With marumeFlg set, the two amount entries are the floored rate-adjusted kingaku
                ' and the price texts are blank. The caller then rescales those amounts by
                ' quantity.
                If marumeFlg = True Then
                    hoseikingaku.Add(Int(kingaku * CDec(_rakusatuRate)))
                    hoseikingaku.Add(Int(kingaku2 * CDec(_rakusatuRate)))
                    calcTanka.Add("")
                    calcTanka.Add("")
                Else
                    ' The same banding as the direct version follows: whole numbers from 1000, one
                    ' decimal from 100, and two decimals below that.
                    calcTanka.Add((tanka * CDec(_rakusatuRate)).ToString())
                    calcTanka.Add((tanka2 * CDec(_rakusatuRate)).ToString())
                    '単価
                    If CDec(calcTanka(0)) >= 1000 Then
                        calcTanka(0) = CDec(Int(CDec(calcTanka(0)))).ToString()
                    ElseIf CDec(calcTanka(0)) >= 100 Then
                        calcTanka(0) = Int(CDec(calcTanka(0)) * 10) / 10.0
                    Else
                        calcTanka(0) = Int(CDec(calcTanka(0)) * 100) / 100.0
                    End If
                    If CDec(calcTanka(1)) >= 1000 Then
                        calcTanka(1) = CDec(Int(CDec(calcTanka(1)))).ToString()
                    ElseIf CDec(calcTanka(1)) >= 100 Then
                        calcTanka(1) = Int(CDec(calcTanka(1)) * 10) / 10.0
                    Else
                        calcTanka(1) = Int(CDec(calcTanka(1)) * 100) / 100.0
                    End If
                    '歩掛            
                    If detailRow("tani_name").ToString = "C1" Then
                        ' The single quantity multiplies both banded prices, with the C1
                        ' hundredths division applied first when the unit is C1.
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(0)) * suryo / 100, 1))
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(1)) * suryo / 100, 1))
                    Else
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(0)) * suryo, 1))
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(1)) * suryo, 1))
                    End If
                End If
            End If
        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' 補正金額計算
    ''' </summary>
    ''' <param name="detailRow">内訳明細データ</param>
    ''' <param name="hoseikingaku">金額</param>
    ''' <param name="marumeFlg">丸め必要かフラグ</param>
    ''' <remarks></remarks>
    Private Sub CalcHoseiKingaku_Common(ByVal detailRow As DataRow, ByRef hoseikingaku As List(Of Decimal), himokuNbr As Integer, ByRef calcTanka As List(Of String), marumeFlg As Boolean)
        ' Gives the same results as CalcHoseiKingaku_Direct for a row with suryo1, suryo2, tanka2
        ' and kingaku2 columns. Each list gets two entries in quantity order.
        Try
            Dim suryoList As New List(Of Double)

            '数量1
            suryoList.Add(Parse.ToDouble(detailRow("suryo1"), False))
            '数量2
            suryoList.Add(Parse.ToDouble(detailRow("suryo2"), False))

            '単価1
            Dim tanka As Decimal = detailRow("tanka")
            Dim tanka2 As Decimal = detailRow("tanka2")

            '金額1
            Dim kingaku As Decimal = detailRow("kingaku")
            Dim kingaku2 As Decimal = detailRow("kingaku2")

            ' Any "*" in the flag keeps the stored amounts, and the rate is not applied.
            If detailRow("shinki_kosyu_flg").ToString().Contains("*") Then
                If marumeFlg = True Then
                    hoseikingaku.Add(kingaku)
                    hoseikingaku.Add(kingaku2)
                    calcTanka.Add("")
                    calcTanka.Add("")

                Else
                    ' The Decimal prices are added through implicit conversion to String, which
                    ' gives the same text as ToString.
                    calcTanka.Add(tanka)
                    calcTanka.Add(tanka2)
                    hoseikingaku.Add(kingaku)
                    hoseikingaku.Add(kingaku2)
                End If
            Else
                ' The rate-adjusted amounts are floored with Int, exactly as in the other two
                ' helpers.
                If marumeFlg = True Then
                    hoseikingaku.Add(Int(kingaku * CDec(_rakusatuRate)))
                    hoseikingaku.Add(Int(kingaku2 * CDec(_rakusatuRate)))
                    calcTanka.Add("")
                    calcTanka.Add("")
                Else
                    ' The scaled price goes into the list as text and is then read back with CDec
                    ' for banding. Each entry is therefore always numeric text on this path.
                    calcTanka.Add((tanka * CDec(_rakusatuRate)).ToString())
                    calcTanka.Add((tanka2 * CDec(_rakusatuRate)).ToString())

                    '単価
                    If CDec(calcTanka(0)) >= 1000 Then
                        calcTanka(0) = CDec(Int(CDec(calcTanka(0)))).ToString()
                    ElseIf CDec(calcTanka(0)) >= 100 Then
                        calcTanka(0) = Int(CDec(calcTanka(0)) * 10) / 10.0
                    Else
                        calcTanka(0) = Int(CDec(calcTanka(0)) * 100) / 100.0

                    End If
                    If CDec(calcTanka(1)) >= 1000 Then
                        calcTanka(1) = CDec(Int(CDec(calcTanka(1)))).ToString()
                    ElseIf CDec(calcTanka(1)) >= 100 Then
                        calcTanka(1) = Int(CDec(calcTanka(1)) * 10) / 10.0
                    Else
                        calcTanka(1) = Int(CDec(calcTanka(1)) * 100) / 100.0

                    End If

                    '歩掛            
                    If detailRow("tani_name").ToString = "C1" Then
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(0)) * suryoList(0) / 100, 1))
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(1)) * suryoList(1) / 100, 1))
                    Else
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(0)) * suryoList(0), 1))
                        hoseikingaku.Add(OriginalFunctions.TC(CDec(calcTanka(1)) * suryoList(1), 1))

                    End If

                End If
            End If
        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

#Region "データ取得"

    ''' <summary>
    ''' 区分毎の内訳タイトルデータDataTableを取得する
    ''' </summary>
    ''' <returns>内訳タイトルデータ</returns>
    ''' <remarks></remarks>
    Private Function GetBreakdownTitleData(ByRef dop As DocumentPrintDataOperator) As DataTable
        ' The result is Nothing only if the operator returns Nothing, because a failure is logged
        ' and rethrown rather than swallowed.
        Dim breakdownTitleData As DataTable = Nothing

        ' The filter comes entirely from _baseParameter, which must be set before this runs.
        Try
            ' データ取得
            breakdownTitleData = dop.GetConstructionBreakdownTitleData(_baseParameter)
        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw
        End Try

        ' The table is passed to AdditionSekoUchiawakeDataDirect as the lookup for title rows by
        ' common_code and taiwa_kumiawase.
        Return breakdownTitleData

    End Function

    ''' <summary>
    ''' 区分毎の内訳明細データDataTableを取得する
    ''' </summary>
    ''' <returns>内訳明細データ</returns>
    ''' <remarks></remarks>
    Private Function GetBreakdownDetailData(ByRef dop As DocumentPrintDataOperator) As DataTable
        ' This mirrors GetBreakdownTitleData. The detail rows are later selected by uchiwake_id,
        ' so both tables must come from the same _baseParameter.
        Dim breakdownDetailData As DataTable = Nothing

        Try
            ' データ取得
            breakdownDetailData = dop.GetConstructionBreakDownDetailData(_baseParameter)
        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw
        End Try

        Return breakdownDetailData

    End Function

#End Region

#Region "内訳にCSV内訳を追加計算"

    ''' <summary>
    ''' 内訳にCSV内訳を追加計算
    ''' </summary>
    ''' <param name="breakdownTitleData">内訳タイトルデータ</param>
    ''' <param name="breakdownDetailData">内訳明細データ</param>
    ''' <remarks></remarks>
    Private Sub AdditionSekoUchiawakeDataDirect(NewStructFlg As Boolean,
                                commonCode As String,
                                combinationText As String,
                                quantity1 As Double,
                                quantity2 As Double,
                          ByVal breakdownTitleData As DataTable,
                          ByVal breakdownDetailData As DataTable)
        ' quantity1 and quantity2 are the quantities this breakdown is used at, and they shrink
        ' with each nested level. Only the first matching title row is used. If there is no match
        ' or the breakdown has no detail rows, the method does nothing.
        Try
            Dim keihi As String = String.Empty
            ' Column names and values are joined into a DataTable.Select expression, and the
            ' values are quoted as text.
            Dim filterSyosai As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode, "taiwa_kumiawase", combinationText)
            ' The first row's uchiwake_id and suryo drive everything below, and any further
            ' matches are ignored.
            Dim titleRows As DataRow() = breakdownTitleData.Select(filterSyosai)
            '費目データ
            If IsNull(titleRows) = False AndAlso titleRows.Count > 0 Then
                '内訳明細データ検索条件
                Dim filterUchiwakeDetail As String = String.Format("{0} = {1}", "uchiwake_id", Parse.ToInteger(titleRows(0)("uchiwake_id"), False))
                '内訳明細データ
                Dim detailRows As DataRow() = breakdownDetailData.Select(filterUchiwakeDetail)
                Dim hoseikingaku As List(Of String) = New List(Of String)

                ' This is read once, before the loop. titleRows is reassigned inside the loop for
                ' dialog items, but the divisor stays the outer title's quantity. A zero quantity
                ' makes share Infinity or NaN, because Double division does not throw.
                Dim titleQuantity As Double = Parse.ToDouble(titleRows(0)("suryo"), False)


                ' Each detail row is handled on its own, and only the report fields and recursion
                ' carry its effects out of the loop.
                If IsNull(detailRows) = False AndAlso detailRows.Count > 0 Then
                    For Each detailRow As DataRow In detailRows '追加分を内訳に計算
                        Dim share As Double = 0.0R
                        ' The first character of this trimmed code selects the U and T handling.
                        ' An empty code makes Substring throw, and the Catch at the end rethrows
                        ' that.
                        Dim meisai_common_code As String = Parse.ToString(detailRow("meisai_common_code"), False).Trim

                        '単位を確認し、単位がCの場合、音率100で割る
                        If detailRow("tani_name").ToString = "C1" Then
                            ' This is one row's share per unit of the title quantity. For example,
                            ' suryo 250 in C1 becomes 2.5, and with titleQuantity 5 the share is 0.5.
                            share = Parse.ToDouble(detailRow("suryo"), False) / 100 / titleQuantity

                        Else
                            share = Parse.ToDouble(detailRow("suryo"), False) / titleQuantity

                        End If

                        ' The cost category decides below whether the row is totalled or expanded.
                        keihi = detailRow("keihi_kbn").ToString()
                        Dim userUnitPriceType As UserCommonCodeDataTypes = Nothing
                        ' This is reset for each row and set only for a dialog item whose own
                        ' title row has marume_code "3".
                        Dim lastAddFlg As Boolean = False
                        'ユーザ単価区分
                        '「U」又は「T」　ユーザー単価または対話工種
                        If MatchingValues(meisai_common_code.Substring(0, 1), {"U", "T"}) = True Then
                            ' The work kind and construction number from _initData scope the
                            ' lookup of the code's unit-price type.
                            userUnitPriceType = Evdadex.Common.Utilities.GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun, False),
                                                                    Parse.ToString(_initData.ConstructionNumber, False),
                                                                    meisai_common_code
                                                                    )

                            '対話工種の場合 
                            If (meisai_common_code.Trim.Substring(0, 1) = "T" OrElse
                                userUnitPriceType = UserCommonCodeDataTypes.Taiwa) Then
                                ' combinationText is a ByVal parameter, so overwriting it changes
                                ' only the filters built later in this call.
                                combinationText = Parse.ToString(detailRow("taiwa_kumiawase"), False).Trim

                                filterSyosai = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", meisai_common_code, "taiwa_kumiawase", combinationText)
                                ' The title table is searched again for the item's own title row.
                                ' This search is used only to read marume_code.
                                titleRows = breakdownTitleData.Select(filterSyosai)
                                If IsNull(titleRows) = False AndAlso titleRows.Count > 0 Then
                                    ' The rounding code is compared as text, so only exactly "3"
                                    ' sets the flag.
                                    If titleRows(0)("marume_code").ToString = "3" Then
                                        lastAddFlg = True
                                    End If
                                End If
                            End If
                        End If
                        '経費区分が70000000と10000000の場合、同じ計算式を適用する
                        If keihi <> "10000000" AndAlso keihi <> "70000000" Then
                            ' The row values are parsed as Double here, while the helper further
                            ' down reads the same columns as Decimal.
                            Dim tanka1 As Double = Parse.ToDouble(detailRow("tanka"), False)
                            Dim tanka2 As Double = Parse.ToDouble(detailRow("tanka"), False)
                            Dim kingaku1 As Double = Parse.ToDouble(detailRow("kingaku"), False)
                            Dim kingaku2 As Double = Parse.ToDouble(detailRow("kingaku"), False)

                            ' In the new structure only the second amount is handed to the N2, S2
                            ' and T2 totals, and no rate is applied.
                            If NewStructFlg = True Then

                                '表示する
                                If lastAddFlg = True Then
                                    ' A flagged item is prorated by amount instead of by price.
                                    ' For example, kingaku 10000, titleQuantity 5 and quantity1 3
                                    ' give 10000 / 5 * 3 = 6000, and the price text is left blank.
                                    kingaku1 = Parse.ToDouble(Int(kingaku1 / titleQuantity * quantity1), False)
                                    kingaku2 = Parse.ToDouble(Int(kingaku2 / titleQuantity * quantity2), False)
                                    hoseikingaku.Add("")
                                    hoseikingaku.Add("")
                                Else
                                    ' Otherwise the amount is rebuilt from the price. For example,
                                    ' tanka 1200, share 0.5 and quantity1 3 give 1800 after Int.
                                    kingaku1 = Parse.ToDouble(Int(tanka1 * share * quantity1), False)
                                    kingaku2 = Parse.ToDouble(Int(tanka2 * share * quantity2), False)
                                    hoseikingaku.Add(tanka1.ToString)
                                    hoseikingaku.Add(tanka2.ToString)

                                End If
                                ' The amount goes through its string form to reach CDec. An
                                ' Infinity or NaN from a zero titleQuantity would fail in this
                                ' conversion.
                                CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsN2, keihi, CDec(kingaku2.ToString()))
                                CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsS2, keihi, CDec(kingaku2.ToString()))
                                CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsT2, keihi, CDec(kingaku2.ToString()))

                            Else
                                ' These lists start empty, which the helper's two-entry contract
                                ' requires so that indexes 0 and 1 are its own entries.
                                Dim tankaList As New List(Of Decimal)
                                Dim calcTanka As New List(Of String)
                                ' lastAddFlg is passed as the rounding flag. A flagged item
                                ' therefore gets rate-adjusted amounts, and an unflagged one gets
                                ' banded prices.
                                Call CalcHoseiKingaku_Sekotanka(NewStructFlg, detailRow, tankaList, calcTanka, lastAddFlg)

                                ' For a flagged item, calcTanka holds blanks, so only tankaList is
                                ' rescaled here and calcTanka is never parsed.
                                If lastAddFlg = True Then
                                    kingaku1 = Parse.ToDouble(Int(kingaku1 / titleQuantity * quantity1), False)
                                    kingaku2 = Parse.ToDouble(Int(kingaku2 / titleQuantity * quantity2), False)
                                    ' The rate-adjusted amounts are prorated by quantity over
                                    ' titleQuantity and floored. The Double result is stored back
                                    ' into the Decimal list.
                                    tankaList(0) = Parse.ToDouble(Int(CDec(tankaList(0)) / titleQuantity * quantity1), False)
                                    tankaList(1) = Parse.ToDouble(Int(CDec(tankaList(1)) / titleQuantity * quantity2), False)
                                    hoseikingaku.Add("")
                                    hoseikingaku.Add("")
                                Else
                                    kingaku1 = Parse.ToDouble(Int(tanka1 * share * quantity1), False)
                                    kingaku2 = Parse.ToDouble(Int(tanka2 * share * quantity2), False)
                                    ' CDbl on calcTanka is safe only in this branch, because the
                                    ' unflagged helper call filled it with numeric text. In the
                                    ' flagged branch it would throw on the blanks.
                                    tankaList(0) = Parse.ToDouble(Int(CDbl(calcTanka(0)) * share * quantity1), False)
                                    tankaList(1) = Parse.ToDouble(Int(CDbl(calcTanka(1)) * share * quantity2), False)
                                    hoseikingaku.Add(calcTanka(0))
                                    hoseikingaku.Add(calcTanka(1))

                                End If
                                ' A zero effective quantity hands no totals to the report. The raw
                                ' amount feeds S1, while the rate-adjusted amount feeds F1 and T1.
                                If share * quantity1 <> 0 Then
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsS1, keihi, CDec(kingaku1.ToString()))
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsF1, keihi, tankaList(0))
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsT1, keihi, tankaList(0))
                                End If
                                ' The second quantity is checked on its own, so a breakdown used
                                ' only at quantity2 still feeds S2, F2 and T2.
                                If share * quantity2 <> 0 Then
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsS2, keihi, CDec(kingaku2.ToString()))
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsF2, keihi, tankaList(1))
                                    CommonDocumentPrint.CalcReportDirectExpensesCostsSekoutanka(_reportDirectConstructionCostsT2, keihi, tankaList(1))

                                End If

                            End If

                        Else
                            'U工種とT工種はCSV追加内訳取得
                            If MatchingValues(meisai_common_code.Substring(0, 1), {"U", "T"}) = True Then
                                ' Rows in categories 10000000 and 70000000 are not totalled
                                ' themselves. A U or T row recurses into its own breakdown with
                                ' both quantities scaled by this row's share, so nested shares
                                ' multiply: quantity1 3 and share 0.5 pass 1.5 down. A breakdown
                                ' that refers back to itself would recurse without end.
                                AdditionSekoUchiawakeDataDirect(NewStructFlg, meisai_common_code, Parse.ToString(detailRow("taiwa_kumiawase"), False).Trim, quantity1 * share, quantity2 * share, breakdownTitleData, breakdownDetailData)
                            End If

                        End If


                    Next

                End If

            End If
        Catch ex As Exception
            ' Errors rethrow without logging at this level. A failure deep in the recursion
            ' therefore surfaces through every enclosing call unchanged.
            Throw
        End Try

    End Sub

#End Region

End Class
End Namespace
