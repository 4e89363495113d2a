' Computes corrected unit prices for a print form's detail rows, and per-unit cost breakdowns
' keyed by item (himoku) and expense class (keihi). CalcCorrection_Direct turns one detail row
' into a list of up to two values, the unit price and the second unit price. It picks the rounding
' path from the row's master common-code type and, for some types, from the order organ.
' CalcCorrection_Common and CalcCorrection_Common_Sub call each other to walk nested construction
' breakdowns, dividing and multiplying by quantities as they go. All three read the shared fields
' _initData, _himokuList and _keihiList, and the direct path also reads _rakusatuRate.
Imports Evdadex.Common
Imports Evdadex.Operation
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.DocumentPrint.ReportEntities.C0200Form
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.Common.DocumentPrint.ReportEntities

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "CalcCorrection_Direct"
    ''' <summary>
    ''' Returns index 0 as the unit price and index 1 as the second unit price. The list is empty
    ''' when the type or organ matches no branch. marumeFlg is only ever set to True, on the
    ''' marume_code 3 path, so a caller's earlier value otherwise survives. A non-numeric rate or
    ''' cell makes CDec throw, and the error is logged and rethrown.
    ''' </summary>
    Private Function CalcCorrection_Direct(detailRow As DataRow, rakusatuRitsu As String, orderOrgan As String, keijyoRitsu As String, ByRef marumeFlg As Boolean, ByRef sumflg As Boolean, Optional himokuNbr As Integer = 0) As List(Of Decimal)
        Dim result As New List(Of Decimal)
        Dim dd As New DirectConstructionDataEditEntity
        Dim decTotal As Integer = 0
        Try
            Dim keijyo As Decimal = CDec(keijyoRitsu)
            keijyo = TC(CDbl(keijyo), 4)

            Dim suryo As New List(Of Double)                ' 数量１
            suryo.Add(Parse.ToDouble(detailRow("suryo1"), False))
            suryo.Add(Parse.ToDouble(detailRow("suryo2"), False))

            Dim tanka As Decimal = CDec(detailRow("tanka"))
            Dim tanka2 As Decimal = CDec(detailRow("tanka2"))
            Dim kingaku As Decimal = CDec(detailRow("kingaku"))
            Dim kingaku2 As Decimal = CDec(detailRow("kingaku2"))
            ' dd supplies the work, type, construction, common-code and combination keys that the
            ' T/N/S/U branch uses for its breakdown lookup.
            dd = SetDirectDetailData(detailRow, keijyo)
            Dim commonType As String = GetMasterTypeOfCommonCode(detailRow("syubetsu_nbr"), True)
            Dim unitprice As Evdadex.Common.UserCommonCodeDataTypes = Nothing
            ' User-defined codes are remapped: the amount-input type joins the "T" path and the
            ' quantity-input types join "Z". Any other user type stays "U", which shares the "T"
            ' branch.
            If commonType.Equals("U") Then
                unitprice = GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun, False), Parse.ToString(_initData.ConstructionNumber, False), detailRow("syubetsu_nbr"))
                Select Case unitprice
                    Case Common.UserCommonCodeDataTypes.A_KINGAKUNYUURYOKU1
                        commonType = "T"
                    Case Common.UserCommonCodeDataTypes.A_SURYOUNYUURYOKU, Common.UserCommonCodeDataTypes.A_SUURYOUSUSENYUURYOKU
                        commonType = "Z"
                End Select
            End If

            Select Case commonType
                Case "M"
                    ' Rounding happens twice, once after keijyo and again after the rakusatuRitsu
                    ' rate, and both values get the rate.
                    tanka = TC(CDec(detailRow("tanka")) * keijyo, 1)
                    tanka2 = TC(CDec(detailRow("tanka2")) * keijyo, 1)
                    '単価
                    result.Add(TC(tanka * CDec(rakusatuRitsu), 1))             ' 単価
                    '単価２
                    result.Add(TC(tanka2 * CDec(rakusatuRitsu), 1))             ' 単価２

                ' Looks up the breakdown header for this row's keys, with the cost-type table
                ' taken from _initData.ChangeTableOfCommon.
                Case "T", "N", "S", "U"
                    Dim dataTable As DataTable = Nothing
                    Dim entSekoUchiwake As New KjSekouchiwakeEditEntity
                    With entSekoUchiwake
                        .WorkKbn = dd.WorkKubun
                        .TypeNbr = dd.TypeNbr
                        .KoujiNbr = dd.KoujiNbr
                        .CommonCode = dd.SyubetsuNbr
                        .TaiwaKumiawase = dd.TaiwaKumiawase
                        .HiyoShubetsu = _initData.ChangeTableOfCommon
                    End With
                    Using Dop As New DataOperators.SekoUchiwakeDataOperator(MyBase.DatabaseConnectionName)
                        Try
                            dataTable = Dop.GetKjSekoUchiwakeEditData(entSekoUchiwake)
                        Catch ex As Exception
                            Logging.Logger.WriteError(ex)
                            Throw
                        End Try
                        '金額で入力した場合
                        '単価
                        If dataTable IsNot Nothing AndAlso dataTable.Rows.Count > 0 AndAlso dataTable.Rows(0)("marume_code") = 3 Then
                            marumeFlg = True
                            result.Add(TC(kingaku, 1))
                            result.Add(TC(kingaku2 * CDec(rakusatuRitsu), 1))             ' 単価２
                            ' This early return skips the tekiyo2 "*" replacement at the end of
                            ' the method, so on this path the second value stays the computed
                            ' kingaku2 figure.
                            Return result
                        End If

                        ' Branches on _initData.OrderOrgan rather than the orderOrgan parameter
                        ' that the "Z" branch reads, and applies the field _rakusatuRate rather
                        ' than rakusatuRitsu. The first value gets keijyo but no rate. An organ
                        ' other than 11, 12, 02 or 01 adds nothing, which leaves the list empty.
                        Select Case _initData.OrderOrgan
                            Case "11"
                                '単価
                                tanka = TC(tanka * keijyo, 1)
                                tanka2 = TC(tanka2 * keijyo, 1)

                                result.Add(TC(tanka, 1))             ' 単価
                                result.Add(TC(CDec(tanka2 * _rakusatuRate), 1))             ' 単価２
                            Case "12", "02"
                                '単価
                                tanka = TC(tanka * keijyo, 1)
                                result.Add(tanka)             ' 単価

                                '単価２
                                tanka2 = TC(tanka2 * keijyo, 1)
                                result.Add(TC(CDec(tanka2 * _rakusatuRate), 1))
                            ' Organ "01" uses Function_Ro with 2 and 4 instead of TC. For the
                            ' second value, a product above 1000 switches to TC. Example: tanka2
                            ' 1500 at rate 0.8 gives 1200, so TC is used; tanka2 1000 at 0.8 gives
                            ' 800, so Function_Ro is used.
                            Case "01"
                                '単価
                                tanka = Function_Ro(tanka * keijyo, 2, 4)
                                result.Add(tanka)             ' 単価
                                '単価２
                                tanka2 = Function_Ro(tanka2 * keijyo, 2, 4)
                                If (tanka2 * CDec(_rakusatuRate)) > 1000 Then
                                    result.Add(TC(CDec(tanka2 * _rakusatuRate), 1))             ' 単価２
                                Else
                                    result.Add(Function_Ro(tanka2 * _rakusatuRate, 2, 4))   ' 単価２
                                End If
                        End Select
                    End Using
                Case "P"
                    ' keijyo is applied through RO only when it differs from 1; at exactly 1 both
                    ' prices pass through unchanged. Each value then takes TC if its rated product
                    ' exceeds 1000, and otherwise Function_TankaRound. Example: 950 at rate "0.9"
                    ' gives 855, so Function_TankaRound; 1200 at "0.9" gives 1080, so TC.
                    If keijyo <> 1 Then
                        '単価
                        tanka = RO(tanka * keijyo, 1)
                        '単価２
                        tanka2 = RO(tanka2 * keijyo, 1)
                    Else
                        '単価
                        tanka = tanka
                        '単価２
                        tanka2 = tanka2
                    End If

                    '単価
                    If (tanka * CDec(rakusatuRitsu)) > 1000 Then
                        result.Add(TC(tanka * CDec(rakusatuRitsu), 1))
                    Else
                        ' decTotal is declared as 0 and is not assigned again in this method, so
                        ' this path passes 0 as the fourth argument, where the "Z" path passes
                        ' 100.
                        result.Add(Function_TankaRound(tanka * CDec(rakusatuRitsu), 4, 0, decTotal, ""))
                    End If

                    '単価２
                    If (tanka2 * CDec(rakusatuRitsu)) > 1000 Then
                        result.Add(TC(tanka2 * CDec(rakusatuRitsu), 1))
                    Else
                        result.Add(Function_TankaRound(tanka2 * CDec(rakusatuRitsu), 4, 0, decTotal, ""))
                    End If
                ' Multiplies by keijyo first and rounds afterwards, using the orderOrgan
                ' parameter. Example with keijyo 1.1 and organ "01": 8 becomes 8.8, which is under
                ' 10, so TC with 3; 50 becomes 55, between 10 and 100, so TC with 2; 200 becomes
                ' 220, so TC with 3. Any other organ uses TC with 1. A keijyo of exactly 1 uses TC
                ' with 3 for every organ.
                Case "Z"
                    tanka = tanka * keijyo
                    tanka2 = tanka2 * keijyo

                    If keijyo <> 1 Then
                        If orderOrgan = "01" Then
                            If tanka < 10 Then
                                tanka = TC(tanka, 3)
                            ElseIf tanka < 100 Then
                                tanka = TC(tanka, 2)
                            Else
                                tanka = TC(tanka, 3)
                            End If

                            If tanka2 < 10 Then
                                tanka2 = TC(tanka2, 3)
                            ElseIf tanka2 < 100 Then
                                tanka2 = TC(tanka2, 2)
                            Else
                                tanka2 = TC(tanka2, 3)
                            End If
                        Else
                            tanka = TC(tanka, 1)
                            tanka2 = TC(tanka2, 1)
                        End If

                    Else
                        tanka = TC(tanka, 3)
                        tanka2 = TC(tanka2, 3)
                    End If

                    '単価
                    If (tanka * CDec(rakusatuRitsu)) > 1000 Then
                        result.Add(TC(CDec(tanka * rakusatuRitsu), 1))             ' 単価
                    Else
                        ' Here the string rate is multiplied without CDec, so it is converted
                        ' implicitly. The fourth argument to Function_TankaRound is 100.
                        result.Add(Function_TankaRound(tanka * rakusatuRitsu, 4, 0, 100, ""))
                    End If

                    '単価２
                    If (tanka2 * CDec(rakusatuRitsu)) > 1000 Then
                        result.Add(TC(CDec(tanka2 * rakusatuRitsu), 1))             ' 単価２
                    Else
                        result.Add(Function_TankaRound(tanka2 * rakusatuRitsu, 4, 0, 100, ""))
                    End If
                ' Rounds the same way as "M": once after keijyo and again after rakusatuRitsu.
                Case "R"
                    tanka = TC(tanka * keijyo, 1)
                    result.Add(TC(tanka * CDec(rakusatuRitsu), 1))             ' 単価

                    tanka2 = TC(tanka2 * keijyo, 1)
                    result.Add(TC(tanka2 * CDec(rakusatuRitsu), 1))             ' 単価２
                ' Any unlisted master type returns an empty list.
                Case Else
            End Select
            ' A "*" in tekiyo2 replaces the second value with tanka2 as read from the row,
            ' dropping keijyo and the rate. An unlisted type or organ adds no values, and then
            ' there is none to replace.
            If result.Count > 1 AndAlso detailRow("tekiyo2").ToString.Contains("*") Then
                result(1) = CDec(detailRow("tanka2"))
            End If
        Catch ex As Exception
            ' Any conversion, lookup or rounding failure is logged and rethrown, so the caller
            ' never receives a partial list.
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
        Return result
    End Function
#End Region
#Region "CalcCorrection_Common"
    ''' <summary>
    ''' Returns per-unit amounts for every himoku/keihi pair of one breakdown. Together with
    ''' CalcCorrection_Common_Sub it recurses through nested breakdowns. marumeFlg is passed along
    ''' here and in the sub function but set by neither.
    ''' </summary>
    Private Function CalcCorrection_Common(entSekoUchiwake As KjSekouchiwakeEditEntity, orderOrgan As String, keijyoRitsu As String, ByRef marumeFlg As Boolean, himokuNbr As Integer) As Dic3(Of String, String, Decimal)
        Dim result As New List(Of Decimal)
        Dim dic3 As New Dic3(Of String, String, Decimal)

        '計上額の項目と科目を定義
        For Each himoku In _himokuList.n
            For Each keihi In _keihiList.Keihi.Keys
                dic3(himoku.Key, keihi) = 0
            Next
        Next

        Try
            Dim entKjSekouchiwakeD As KjSekouchiwakeDEditEntity
            Dim resultDic3 As Dic3(Of String, String, Decimal)

            '査定の共通部分を設定する
            Dim commonType As String = GetMasterTypeOfCommonCode(entSekoUchiwake.CommonCode, True)
            Dim unitprice As Evdadex.Common.UserCommonCodeDataTypes = Nothing
            If commonType.Equals("U") Then
                unitprice = GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun, False), Parse.ToString(_initData.ConstructionNumber, False), entSekoUchiwake.CommonCode)
                Select Case unitprice
                    Case Common.UserCommonCodeDataTypes.A_KINGAKUNYUURYOKU1
                    Case Common.UserCommonCodeDataTypes.A_SURYOUNYUURYOKU, Common.UserCommonCodeDataTypes.A_SUURYOUSUSENYUURYOKU
                End Select
            End If

            Dim DataTable As New DataTable
            ' Each call opens its own data operator, recursive calls included, and hands that
            ' operator to the sub function for the detail query.
            Using Dop As New DataOperators.SekoUchiwakeDataOperator(MyBase.DatabaseConnectionName)
                Try
                    DataTable = Dop.GetKjSekoUchiwakeEditData(entSekoUchiwake)
                Catch ex As Exception
                    Logging.Logger.WriteError(ex)
                    Throw
                End Try

                If DataTable IsNot Nothing AndAlso DataTable.Rows.Count > 0 Then
                    'テーブルをつなげて取得
                    entKjSekouchiwakeD = New KjSekouchiwakeDEditEntity

                    ' The header entity comes from the first returned row only, with WorkKbn taken
                    ' from _initData instead of from the row.
                    entKjSekouchiwakeD.WorkKbn = _initData.WorkKubun
                    entKjSekouchiwakeD.TypeNbr = DataTable.Rows(0)("type_nbr")
                    entKjSekouchiwakeD.KoujiNbr = DataTable.Rows(0)("kouji_nbr")
                    entKjSekouchiwakeD.CommonCode = DataTable.Rows(0)("common_code")
                    entKjSekouchiwakeD.UchiwakeId = DataTable.Rows(0)("uchiwake_id")
                    entKjSekouchiwakeD.Suryo = DataTable.Rows(0)("suryo")

                    resultDic3 = New Dic3(Of String, String, Decimal)
                    '計上額の項目と科目を定義
                    For Each himoku In _himokuList.n
                        For Each keihi In _keihiList.Keihi.Keys
                            resultDic3(himoku.Key, keihi) = 0
                        Next
                    Next

                    ' The sub function's totals replace the zero-filled dictionary built just
                    ' above.
                    resultDic3 = CalcCorrection_Common_Sub(entKjSekouchiwakeD, orderOrgan, keijyoRitsu, marumeFlg, himokuNbr, Dop)

                    '補正いらんか
                    If resultDic3(himokuNbr, "00") <> 0 Then
                        For Each himoku In _himokuList.n
                            For Each keihi In _keihiList.Keihi.Keys
                                ' Dividing by the header quantity gives per-unit amounts. Example:
                                ' a total of 5000 with Suryo 4 gives 1250 before TC with 2. The
                                ' sub function multiplies this back by the parent row's quantity.
                                dic3(himoku.Key, keihi) += TC(resultDic3(himoku.Key, keihi) / entKjSekouchiwakeD.Suryo, 2)
                            Next
                        Next

                    End If

                End If
            End Using
        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try

        Return dic3
    End Function
#End Region

#Region "CalcCorrection_Common_Sub"
    ''' <summary>
    ''' Sums one breakdown's detail rows into a zero-filled dictionary. Nested breakdown rows
    ''' recurse, and all other rows go to the shared cost routines.
    ''' </summary>
    Private Function CalcCorrection_Common_Sub(SekoUchiwakeD As KjSekouchiwakeDEditEntity, orderOrgan As String, keijyoRitsu As String, ByRef marumeFlg As Boolean, himokuNbr As Integer, dop As DataOperators.SekoUchiwakeDataOperator) As Dic3(Of String, String, Decimal)

        Dim result As New List(Of Decimal)
        Dim dic3 As New Dic3(Of String, String, Decimal)        '休み補正配列

        '計上額の項目と科目を定義
        For Each himoku In _himokuList.n
            For Each keihi In _keihiList.Keihi.Keys
                dic3(himoku.Key, keihi) = 0
            Next
        Next

        Try
            Dim dt As New DataTable
            ' Reuses the operator passed in by CalcCorrection_Common instead of opening a new one.
            dt = dop.GetkjSekoUchiwakeDEditData(SekoUchiwakeD)
            'データを取得
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    '査定の共通部分を設定する
                    Dim commonType As String = GetMasterTypeOfCommonCode(CStr(dr("meisai_common_code")), True)
                    Dim unitprice As Evdadex.Common.UserCommonCodeDataTypes = Nothing
                    ' Applies the same remap as the direct path. Quantity-input user types become
                    ' "Z", which has no case here, so they fall to the cost routines below.
                    If commonType.Equals("U") Then
                        unitprice = GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun, False), Parse.ToString(_initData.ConstructionNumber, False), dr("meisai_common_code"))
                        Select Case unitprice
                            Case Common.UserCommonCodeDataTypes.A_KINGAKUNYUURYOKU1
                                commonType = "T"
                            Case Common.UserCommonCodeDataTypes.A_SURYOUNYUURYOKU, Common.UserCommonCodeDataTypes.A_SUURYOUSUSENYUURYOKU
                                commonType = "Z"
                        End Select
                    End If

                    Select Case commonType
                        ' A nested breakdown recurses into CalcCorrection_Common, which returns
                        ' per-unit amounts that are scaled here by this row's suryo. Example: 1250
                        ' per unit times suryo 3 adds 3750. Recursion stops when a breakdown
                        ' returns no rows or no T/N/S/U details.
                        Case "T", "N", "S", "U"
                            Dim entKjSekouchiwakeD As New KjSekouchiwakeEditEntity
                            Dim resultDic3 As New Dic3(Of String, String, Decimal)

                            '計上額の項目と科目を定義
                            For Each himoku In _himokuList.n
                                For Each keihi In _keihiList.Keihi.Keys
                                    resultDic3(himoku.Key, keihi) = 0
                                Next
                            Next

                            entKjSekouchiwakeD.WorkKbn = _initData.WorkKubun
                            entKjSekouchiwakeD.TypeNbr = dr("type_nbr")
                            entKjSekouchiwakeD.KoujiNbr = dr("kouji_nbr")
                            entKjSekouchiwakeD.CommonCode = dr("meisai_common_code")
                            entKjSekouchiwakeD.TaiwaKumiawase = dr("taiwa_kumiawase")
                            entKjSekouchiwakeD.HiyoShubetsu = _initData.ChangeTableOfCommon
                            entKjSekouchiwakeD.Suryo = dr("suryo")

                            resultDic3 = CalcCorrection_Common(entKjSekouchiwakeD, orderOrgan, keijyoRitsu, marumeFlg, himokuNbr)

                            '計上額の項目と科目を定義
                            For Each himoku In _himokuList.n
                                For Each keihi In _keihiList.Keihi.Keys
                                    dic3(himoku.Key, keihi) += (resultDic3(himoku.Key, keihi) * entKjSekouchiwakeD.Suryo)
                                Next
                            Next

                        Case Else
                            ' himokuNbr 6 selects the business-loss cost routine and any other
                            ' item the general one. Both receive dic3 with the row's keihi_kbn and
                            ' its kingaku, converted from text to Decimal.
                            If himokuNbr = "6" Then
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(dic3, dr("keihi_kbn").ToString, CDec(dr("kingaku").ToString), himokuNbr)
                            Else
                                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(dic3, dr("keihi_kbn").ToString, CDec(dr("kingaku").ToString), himokuNbr)
                            End If

                    End Select
                Next
            End If

        Catch ex As Exception
            ' Because each level catches, logs and rethrows, one failure deep in the recursion is
            ' logged once per level on its way up.
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try

        Return dic3
    End Function

#End Region
End Class
End Namespace
