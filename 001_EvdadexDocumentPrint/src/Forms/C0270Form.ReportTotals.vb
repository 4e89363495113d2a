' Accumulates the cost totals for the per-work-type breakdown report in two passes over detail
' rows from GetDetailData: direct construction costs first, then common temporary costs. Each pass
' routes a row's amounts through CommonDocumentPrint helpers into shared Dic3 accumulator fields
' on the form. Fields with suffix 1 are fed from suryo1/kingaku and fields with suffix 2 from
' suryo2/kingaku2. For U/T codes with certain keihi_kbn values, each pass also adds
' construction-breakdown data through the AdditionSekoUchiawakeData methods. HimokuRead reads the
' breakdown title and detail tables once, shares them across both passes, and sets
' _initData.ChangeTableOfCommon to 1 and then 2 just before each GetDetailData call.
' CalcTotalKasetsuReductionSupply separately derives a net amount from a same-shaped accumulator
' by subtracting selected columns.
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.Utilities
Imports Evdadex.Common.DocumentPrint.Forms.BasePrint
Imports Tortalix.Standard.Controls
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.Common.DocumentPrint

Namespace Forms

    Partial Public Class C0270Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "private variables"

#End Region

#Region "工種別内訳書用集計データ"


#End Region

#Region "Report_開示版用"

#End Region

#Region "Report_諮問)国交省統一版"

#End Region

#Region ""

#End Region

#Region "工種別内訳書"

        ''' <summary>
        '''(工種別内訳書)多用版出力項目
        ''' </summary>
        Private Function CalcTotalKasetsuReductionSupply(commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), keihiKbn As String, Himoku As String) As Decimal
            ' Assigning Nothing to a Decimal gives 0. Every non-throwing path below assigns rtnVal
            ' before it is returned.
            Dim rtnVal As Decimal = Nothing
            Try
                ' Himoku "6" is tested against keihi codes ending in 000101, and every other
                ' himoku against codes ending in 110101. The two branches subtract different
                ' column sets from column "00".
                If Himoku = "6" Then
                    '① 一般管理費(費目コード:60)
                    If keihiKbn = "50000101" OrElse keihiKbn = "70000101" Then
                        ' Column "08" is subtracted from "00" only for these two codes. Every
                        ' other code starts from the plain "00" value.
                        rtnVal = commonTemporaryConstructionCosts(Himoku, "00") - commonTemporaryConstructionCosts(Himoku, "08")
                    Else
                        rtnVal = commonTemporaryConstructionCosts(Himoku, "00")
                    End If
                    ' This test is independent of the one above, so "70000101" gets both
                    ' subtractions. With 00=1000, 08=100, 10=50 and 11=20, the result is 1000-100
                    ' = 900, then 900-(50+20) = 830.
                    If keihiKbn = "65000101" OrElse keihiKbn = "70000101" Then
                        rtnVal = rtnVal - (commonTemporaryConstructionCosts(Himoku, "10") + commonTemporaryConstructionCosts(Himoku, "11"))
                    End If
                Else
                    '① 現場事務所等（費目コード:20-24、26-28、30、40-74）
                    If keihiKbn = "50110101" OrElse keihiKbn = "70000101" Then
                        ' In this branch "70000101" subtracts only "08". "70110101" is absent from
                        ' this test, so it never has "08" removed.
                        rtnVal = commonTemporaryConstructionCosts(Himoku, "00") - commonTemporaryConstructionCosts(Himoku, "08")
                    Else
                        rtnVal = commonTemporaryConstructionCosts(Himoku, "00")
                    End If
                    If keihiKbn = "65110101" OrElse keihiKbn = "70110101" Then
                        ' Three columns come off here, against two in the himoku "6" branch. With
                        ' keihi "65110101", 00=1000, 09=30, 10=50 and 11=20, the result is
                        ' 1000-(30+50+20) = 900.
                        rtnVal = rtnVal - (commonTemporaryConstructionCosts(Himoku, "09") + commonTemporaryConstructionCosts(Himoku, "10") + commonTemporaryConstructionCosts(Himoku, "11"))
                    End If
                End If
            Catch ex As Exception
                ' 例外が発生した時の処理
                Logger.WriteError(ex)
                ' The error is logged and then rethrown, so the caller still sees the failure and
                ' no partial result is returned.
                Throw ex
            End Try
            Return rtnVal
        End Function
        ''' <summary>
        '''  項目
        ''' </summary>
        Private Sub HimokuRead()
            Try
                Dim keihiKbn As String = String.Empty

                ' Console markers only trace progress. They do not affect the totals.
                Console.WriteLine("※※※　直接工事費　START ※※※")

                '工事データを取得
                Dim tableOfConstuction = Me.GetconstructionData()
                ' 仕組リストタイトル取得
                Dim reports_title As DataTable = Nothing    ' 仕組リストタイトルマスタ用
                ' Both tables are loaded once here and reused by both passes, for the marume_code
                ' checks and the breakdown additions.
                Dim reports_detail As DataTable = Nothing    ' 仕組リスト詳細

                ' 基本情報クラスにセット
                Me._baseParameter = Me.SetConstructionBaseInformation(tableOfConstuction)
                ' The operator opened on "local" is disposed when the Using block ends, after both
                ' tables have been read.
                Using documentPrintDataOperator As New DocumentPrintDataOperator("local")
                    reports_title = GetBreakdownTitleData(documentPrintDataOperator)
                    reports_detail = GetBreakdownDetailData(documentPrintDataOperator)
                End Using
                ' The value 1 is set immediately before GetDetailData. The second pass sets 2
                ' before its own GetDetailData call, so each switch must stay ahead of its call.
                Me._initData.ChangeTableOfCommon = 1 ' 直接工事費テーブル(シミュレーション)
                Dim detailOfConstructionDirect As DataTable = Me.GetDetailData()

                ' Only rows whose kousyu_nbr equals 6 are accumulated. CInt throws on an empty or
                ' non-numeric kousyu_nbr, and that exception leaves through the outer Catch.
                For Each r As DataRow In detailOfConstructionDirect.Rows
                    If CInt(r("kousyu_nbr").ToString()) = 6 Then
                        ' Substring(0, 1) below needs a non-empty commonCode. An empty
                        ' syubetsu_nbr throws ArgumentOutOfRangeException, which ends the read
                        ' through the outer Catch.
                        Dim commonCode As String = Parse.ToString(r("syubetsu_nbr")).Trim()
                        Dim marumeControl As Boolean = False
                        ' keihiKbn is declared outside the loop and overwritten for each row. The
                        ' keihi_kbn tests below therefore always see the current row's value.
                        keihiKbn = r("keihi_kbn").ToString()
                        Dim unitPriceType As UserCommonCodeDataTypes = UserCommonCodeDataTypes.UserCommonCodeNotSet
                        ' The rounding lookup applies only to codes starting with U or T. Every
                        ' other code keeps marumeControl at False.
                        If MatchingValues(commonCode.Substring(0, 1), {"U", "T"}) Then
                            unitPriceType = GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun), Parse.ToString(_initData.ConstructionNumber), commonCode)
                            ' Codes starting with T always do the lookup. Codes starting with U do
                            ' it only when GetUserUnitPriceType returns the Koujiting type.
                            If commonCode.Substring(0, 1) = "T" OrElse unitPriceType = UserCommonCodeDataTypes.UsercommonCodeKoujiting Then

                                Dim dairoCode As String = Parse.ToString(r("taiwa_kumiawase")).Trim()

                                ' マスタテーブルをチェック
                                Dim filterText As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode, "taiwa_kumiawase", dairoCode)
                                ' Only the first matching title row is consulted. If nothing
                                ' matches, marumeControl stays False.
                                Dim results As DataRow() = reports_title.Select(filterText)
                                If Not IsNull(results) AndAlso results.Count > 0 Then
                                    ' A marume_code of "3" is the only value that sets
                                    ' marumeControl. The flag is then passed to
                                    ' CalcHoseiKingaku_Direct.
                                    If results(0).Item("marume_code").ToString() = "3" Then
                                        marumeControl = True
                                    End If
                                End If
                            End If
                        End If

                        ' Rows flagged "*" feed only the N2, S2 and T2 accumulators, all from
                        ' kingaku2. They skip CalcHoseiKingaku_Direct, and their suryo1 and
                        ' kingaku are not used for the totals.
                        If r("shinki_kosyu_flg").ToString() = "*" Then

                            ' Each accumulator always gets the ExpensesCosts call and the matching
                            ' Total call with the same amount. Dropping either would leave its
                            ' per-keihi figure and its total out of step.
                            CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsN2, keihiKbn, r("kingaku2").ToString())
                            CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsS2, keihiKbn, r("kingaku2").ToString())
                            CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsT2, keihiKbn, r("kingaku2").ToString())

                            ' The same three accumulators then receive the total-line update for
                            ' this keihiKbn.
                            CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsN2, keihiKbn, r("kingaku2").ToString())
                            CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsS2, keihiKbn, r("kingaku2").ToString())
                            CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsT2, keihiKbn, r("kingaku2").ToString())

                        Else
                            ' CalcHoseiKingaku_Direct fills these lists. Index 0 serves the suryo1
                            ' side and index 1 the suryo2 side, so the list must hold an entry for
                            ' each side used below.
                            Dim lstBuken As New List(Of Decimal)
                            Dim lstHoseiMode As New List(Of String)
                            CalcHoseiKingaku_Direct(r, lstBuken, lstHoseiMode, marumeControl)
                            ' A zero quantity skips that side completely. With suryo1=0 and
                            ' suryo2=5, only S2, F2 and T2 change. CDec throws if the column holds
                            ' a value it cannot convert.
                            If CDec(r("suryo1")) <> 0 Then
                                ' S1 takes the raw kingaku, while F1 and T1 take the adjusted
                                ' amount lstBuken(0).
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsS1, keihiKbn, r("kingaku").ToString())
                                CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsS1, keihiKbn, r("kingaku").ToString())

                                CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsF1, keihiKbn, lstBuken(0))
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsT1, keihiKbn, lstBuken(0))

                                CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsF1, keihiKbn, lstBuken(0))
                                CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsT1, keihiKbn, lstBuken(0))
                            End If

                            ' The second side mirrors the first. S2 takes the raw kingaku2, and F2
                            ' and T2 take lstBuken(1).
                            If CDec(r("suryo2")) <> 0 Then
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsS2, keihiKbn, r("kingaku2").ToString())

                                CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsS2, keihiKbn, r("kingaku2").ToString())

                                CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsF2, keihiKbn, lstBuken(1))
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsT2, keihiKbn, lstBuken(1))
                                CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsF2, keihiKbn, lstBuken(1))
                                CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsT2, keihiKbn, lstBuken(1))
                            End If
                        End If
                        ' Breakdown data for the direct pass is added only for these two keihi
                        ' codes, and only for U/T codes.
                        If keihiKbn = "10000000" OrElse keihiKbn = "70000000" Then
                            Console.WriteLine("※※※　直工施工単価　START ※※※" + r("syubetsu_nbr").ToString().Trim())
                            If MatchingValues(commonCode.Trim().Substring(0, 1), {"U", "T"}) Then
                                Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(commonCode, True)
                                Dim masterDairoCode As String = Parse.ToString(r("taiwa_kumiawase")).Trim()
                                Dim masterSuryo As New List(Of Double)
                                ' A tani_name of "C1" scales both quantities by 1/100, so
                                ' suryo1=250 is passed as 2.5. Any other unit passes the
                                ' quantities through unchanged.
                                If r("tani_name").ToString() = "C1" Then
                                    masterSuryo.Add(Parse.ToDouble(r("suryo1")) / 100)
                                    masterSuryo.Add(Parse.ToDouble(r("suryo2")) / 100)
                                Else
                                    masterSuryo.Add(Parse.ToDouble(r("suryo1")))
                                    masterSuryo.Add(Parse.ToDouble(r("suryo2")))
                                End If


                                ' newKensetsuControl mirrors the "*" test above, so the breakdown
                                ' addition knows whether the row was accumulated as new.
                                Dim newKensetsuControl As Boolean = False
                                If r("shinki_kosyu_flg").ToString() = "*" Then
                                    newKensetsuControl = True
                                End If
                                '0079 施工内訳追加 2020/08/31 --begin--
                                AdditionSekoUchiawakeDataDirect(newKensetsuControl, commonCode, masterDairoCode, masterSuryo(0), masterSuryo(1), reports_title, reports_detail)
                                '0079 施工内訳追加 2020/08/31 --end--
                            End If

                        End If

                    End If
                Next

#Region "共通仮設費データ"

                Console.WriteLine("※※※　共通仮設費　START ※※※")

                ' The second pass reads the common temporary cost rows after ChangeTableOfCommon
                ' is switched to 2.
                Me._initData.ChangeTableOfCommon = 2
                Dim detailOfConstructionCommon As DataTable = Me.GetDetailData()
                ' himokuType is declared outside the loop and carries from row to row. A
                ' kousyu_nbr "1" row sets it, and the kousyu_nbr "6" rows after it use that value,
                ' so the row order of the table decides which himoku each amount goes to.
                Dim himokuType As String = String.Empty

                For Each r As DataRow In detailOfConstructionCommon.Rows

                    ' kousyu_nbr "1" rows only set himokuType. They add nothing to any
                    ' accumulator.
                    If r("kousyu_nbr").ToString() = "1" Then
                        Dim meisyo As String = r("meisyo").ToString()

                        ' The first entry whose value equals meisyo supplies the key. If no entry
                        ' matches, himokuType keeps the value from an earlier row.
                        For Each itm In _himokuList.n
                            If itm.Value = meisyo Then
                                himokuType = itm.Key
                                Exit For
                            End If
                        Next

                        ' These checks run after the list lookup, so they override it. Either of
                        ' the two spellings forces "6".
                        If meisyo = "事業損失施設防止費" Or meisyo = "事業損失防止施設費" Then
                            himokuType = "6"
                        End If

                        ' This meisyo forces "8", regardless of the list lookup.
                        If meisyo = "業務委託料" Then
                            himokuType = "8"
                        End If

                    ElseIf r("kousyu_nbr").ToString() = "6" Then
                        Dim commonCode As String = Parse.ToString(r("syubetsu_nbr")).Trim()
                        Dim lstSuryo As New List(Of Double) From {
                            Parse.ToDouble(r("suryo1")),
                            Parse.ToDouble(r("suryo2"))}

                        ' As in the first pass, keihiKbn is replaced for each row before the keihi
                        ' tests below.
                        keihiKbn = r("keihi_kbn").ToString()
                        Dim marumeControl As Boolean = False

                        Dim unitPriceType As UserCommonCodeDataTypes = UserCommonCodeDataTypes.UserCommonCodeNotSet
                        If MatchingValues(commonCode.Substring(0, 1), {"U", "T"}) Then
                            unitPriceType = GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun), Parse.ToString(_initData.ConstructionNumber), commonCode)
                            ' This condition differs from the direct pass: every U/T code does the
                            ' rounding lookup except the two excluded unit price types.
                            If UserCommonCodeDataTypes.UserCommonCodeHokanbutuTaishoKoujiSonotaD1_D2_D3_FreeIssue <> unitPriceType AndAlso UserCommonCodeDataTypes.UsercommonCodeBuyInputKousyu_SonotaKariageKakaritsuke <> unitPriceType Then
                                Dim dairoCode As String = Parse.ToString(r("taiwa_kumiawase")).Trim()

                                ' マスタテーブルをチェック
                                Dim filterText As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode, "taiwa_kumiawase", dairoCode)
                                Dim results As DataRow() = reports_title.Select(filterText)
                                If Not IsNull(results) AndAlso results.Count > 0 Then
                                    ' The lookup works as in the direct pass: only the first
                                    ' matching title row is checked, and only a marume_code of "3"
                                    ' sets the flag.
                                    If results(0).Item("marume_code").ToString() = "3" Then
                                        marumeControl = True
                                    End If
                                End If
                            End If
                        End If

                        ' Rows flagged "*" again feed only N2, S2 and T2 from kingaku2.
                        If r("shinki_kosyu_flg").ToString() = "*" Then
                            ' Himoku "6" uses the BussinessLoss helpers, and every other himoku
                            ' uses the Kasetsu helpers. Both receive himokuType so the amount
                            ' lands in that himoku's slot.
                            If himokuType = "6" Then

                                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionN2, keihiKbn, r("kingaku2").ToString(), himokuType)
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionS2, keihiKbn, r("kingaku2").ToString(), himokuType)
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionT2, keihiKbn, r("kingaku2").ToString(), himokuType)

                                CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionN2, keihiKbn, r("kingaku2").ToString(), himokuType)
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionS2, keihiKbn, r("kingaku2").ToString(), himokuType)
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionT2, keihiKbn, r("kingaku2").ToString(), himokuType)
                            Else
                                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionN2, keihiKbn, r("kingaku2").ToString(), himokuType)
                                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionS2, keihiKbn, r("kingaku2").ToString(), himokuType)
                                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionT2, keihiKbn, r("kingaku2").ToString(), himokuType)

                                CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionN2, keihiKbn, r("kingaku2").ToString(), himokuType)
                                CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionS2, keihiKbn, r("kingaku2").ToString(), himokuType)
                                CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionT2, keihiKbn, r("kingaku2").ToString(), himokuType)
                            End If
                        Else
                            Dim lstBuken As New List(Of Decimal)
                            Dim lstHoseiMode As New List(Of String)
                            ' CInt(himokuType) throws if no kousyu_nbr "1" row has set himokuType
                            ' yet, or if the matched key is not numeric.
                            CalcHoseiKingaku_Common(r, lstBuken, CInt(himokuType), lstHoseiMode, marumeControl)
                            ' The side split matches the direct pass. Side 1 runs when suryo1 is
                            ' nonzero and side 2 when suryo2 is nonzero, with S taking the raw
                            ' amount and F and T taking lstBuken.
                            If himokuType = "6" Then
                                If CDec(r("suryo1")) <> 0 Then
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionS1, keihiKbn, r("kingaku").ToString(), himokuType)
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionS1, keihiKbn, r("kingaku").ToString(), himokuType)

                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionF1, keihiKbn, lstBuken(0), himokuType)
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionT1, keihiKbn, lstBuken(0), himokuType)

                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionF1, keihiKbn, lstBuken(0), himokuType)
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionT1, keihiKbn, lstBuken(0), himokuType)
                                End If
                                If CDec(r("suryo2")) <> 0 Then
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionS2, keihiKbn, r("kingaku2").ToString(), himokuType)

                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionS2, keihiKbn, r("kingaku2").ToString(), himokuType)

                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionF2, keihiKbn, lstBuken(1), himokuType)
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionT2, keihiKbn, lstBuken(1), himokuType)

                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionF2, keihiKbn, lstBuken(1), himokuType)
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionT2, keihiKbn, lstBuken(1), himokuType)
                                End If
                            Else
                                ' Other himoku follow the same side rules through the Kasetsu
                                ' helpers.
                                If CDec(r("suryo1")) <> 0 Then
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionS1, keihiKbn, r("kingaku").ToString(), himokuType)

                                    CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionS1, keihiKbn, r("kingaku").ToString(), himokuType)

                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionF1, keihiKbn, lstBuken(0), himokuType)
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionT1, keihiKbn, lstBuken(0), himokuType)

                                    CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionF1, keihiKbn, lstBuken(0), himokuType)
                                    CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionT1, keihiKbn, lstBuken(0), himokuType)
                                End If

                                If CDec(r("suryo2")) <> 0 Then
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionS2, keihiKbn, r("kingaku2").ToString(), himokuType)

                                    CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionS2, keihiKbn, r("kingaku2").ToString(), himokuType)

                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionF2, keihiKbn, lstBuken(1), himokuType)
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionT2, keihiKbn, lstBuken(1), himokuType)

                                    CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionF2, keihiKbn, lstBuken(1), himokuType)
                                    CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionT2, keihiKbn, lstBuken(1), himokuType)
                                End If
                            End If
                        End If
                        ' This pass accepts four keihi codes, including 10110000 and 70110000,
                        ' which the direct pass does not use for breakdown data.
                        If keihiKbn = "10000000" OrElse keihiKbn = "10110000" OrElse keihiKbn = "70000000" OrElse keihiKbn = "70110000" Then
                            If MatchingValues(commonCode.Substring(0, 1), {"U", "T"}) Then
                                Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(commonCode, True)
                                Dim masterSuryo As New List(Of Double)
                                ' Quantities are scaled for "C1" as in the direct pass: a value of
                                ' 250 becomes 2.5.
                                If r("tani_name").ToString() = "C1" Then
                                    masterSuryo.Add(Parse.ToDouble(r("suryo1")) / 100)
                                    masterSuryo.Add(Parse.ToDouble(r("suryo2")) / 100)
                                Else
                                    masterSuryo.Add(Parse.ToDouble(r("suryo1")))
                                    masterSuryo.Add(Parse.ToDouble(r("suryo2")))
                                End If


                                ' The "*" flag is passed on again so the common breakdown can
                                ' treat new rows separately. himokuType is passed so the addition
                                ' is filed under the current himoku.
                                Dim newKensetsuControl As Boolean = False
                                If r("shinki_kosyu_flg").ToString() = "*" Then
                                    newKensetsuControl = True
                                End If
                                '0079 施工内訳追加 2020/08/31 --begin--
                                AdditionSekoUchiawakeDataCommon(newKensetsuControl, himokuType, commonCode, Parse.ToString(r("taiwa_kumiawase")).Trim(), masterSuryo(0), masterSuryo(1), reports_title, reports_detail)
                                '0079 施工内訳追加 2020/08/31 --end--
                            End If

                        End If

                    End If
                Next


                '//①現地除染被害者ごとの場合 0P - 1P = 2P

                If CDbl(_initData.WorkKubun) = 3 Then
                    '0301 補正：５００円単位と千円単位の場合、設計と施工の値の差額は下２桁の金額で一致させる 2020/09/29-- begin --
                    For Each r As KeyValuePair(Of String, String) In _himokuList.n
                        ' Rounding runs only after every row has been summed, so each cell is
                        ' rounded once on its total rather than on each row. It covers every
                        ' himoku key crossed with every keihi key.
                        For Each k In _keihiList.Keihi.Keys
                            ' S1, F1, T1, S2, F2 and T2 are replaced in place with the LandMarume
                            ' result for WorkKubun. N2 and the direct-cost accumulators are not
                            ' rounded here.
                            _reportCommonTemporaryConstructionS1(r.Key, k) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, _reportCommonTemporaryConstructionS1(r.Key, k))
                            _reportCommonTemporaryConstructionF1(r.Key, k) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, _reportCommonTemporaryConstructionF1(r.Key, k))
                            _reportCommonTemporaryConstructionT1(r.Key, k) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, _reportCommonTemporaryConstructionT1(r.Key, k))

                            _reportCommonTemporaryConstructionS2(r.Key, k) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, _reportCommonTemporaryConstructionS2(r.Key, k))
                            _reportCommonTemporaryConstructionF2(r.Key, k) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, _reportCommonTemporaryConstructionF2(r.Key, k))
                            _reportCommonTemporaryConstructionT2(r.Key, k) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, _reportCommonTemporaryConstructionT2(r.Key, k))
                        Next
                    Next
                    '0301 補正：５００円単位と千円単位の場合、設計と施工の値の差額は下２桁の金額で一致させる 2020/09/29-- end --
                End If


#End Region

            Catch ex As Exception
                ' Fields already updated before the failure keep their values, because nothing is
                ' rolled back. The error is logged and rethrown to the caller.
                Logger.WriteError(ex)
                Throw ex

            End Try
        End Sub
#End Region ' 工種別内訳書

    End Class

End Namespace
