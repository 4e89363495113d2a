' Builds the rows of a construction estimate breakdown and appends each one to the caller's
' DataTable through SetMitumoriDetailData, reusing one ConstructionEstimatesEntity for every row.
' Every figure is worked out for four columns: original design (S1 tables, FirstKingaku), original
' total (T1, FirstTotal), changed design (S2, CngKingaku) and changed total (T2, CngTotal). Each
' cost tier feeds the next: direct costs, common temporary costs, pure construction cost, site
' management, construction cost, general management and contract guarantee, construction price,
' consumption tax and contract total. Rate-based costs go through CommonDocumentPrint helpers that
' read the shared _workExpensesBasic, whose FirstOrChange flag this method switches between 1 and
' 2 and leaves at 2.
Imports System.Data.Common
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Controls
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation

Namespace Forms

    Partial Public Class C0270Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "内訳書 開発"
        ''' <summary>
        '''     内訳書 開発
        ''' </summary>
        ''' <param name="data"></param>
        Private Sub MakeMitumoriDataNormalIndustrialSpecies(ByRef data As DataTable)
            ' Only DbException is caught, logged and rethrown. Conversion failures and Decimal
            ' division by zero in the scaling steps below propagate to the caller without being
            ' logged here.
            Try
                ' Scratch values shared by the four rate-based cost kinds. Each block assigns all
                ' five from its own entities just before the scaling formula, so nothing from an
                ' earlier kind is read by a later one.
                Dim targetAmount, baseCosts, baseTargetAmount, rateAssignment, baseRateAssignment As Decimal

                '直接工事費共通
                Dim mt As New ConstructionEstimatesEntity
                ' The same entity is refilled for every row. Each block below reassigns Indent,
                ' Himoku1, Himoku2, Volume, Tani and all eight amount fields before calling
                ' SetMitumoriDetailData, so none of these fields keeps a value from the previous
                ' row.
                mt.Indent = 0
                mt.Himoku1 = "直接工事費"
                mt.Himoku2 = ""
                mt.Volume = 1
                mt.Tani = "式"
                ' The original columns read keys 1, 2, 3 and 7 of _workAllChoku1 and the changed
                ' columns read keys 4, 5, 6 and 8. The same key layout is used for the
                ' _workExpensesDirect1 and _workExpensesCommon1 rows below. Keys 1, 7, 4 and 8 are
                ' also the ones later paired with the S1, T1, S2 and T2 tables in the
                ' ReplaceToWork calls.
                mt.FirstKingaku = _workAllChoku1("1")
                mt.FirstTosho = _workAllChoku1("2")
                mt.FirstSinki = _workAllChoku1("3")
                mt.FirstTotal = _workAllChoku1("7")

                mt.CngKingaku = _workAllChoku1("4")
                mt.CngTosho = _workAllChoku1("5")
                mt.CngSinki = _workAllChoku1("6")
                mt.CngTotal = _workAllChoku1("8")
                SetMitumoriDetailData(mt, data)

                '直接経費
                Dim keihiNo1 As String = String.Empty
                ' Holds the label chosen by the Select Case for the current expense number. It is
                ' printed as Himoku2 of that expense's detail row.
                Dim keihiName As String = String.Empty
                ' Expense numbers 5 to 14 are used directly as the second index into
                ' _workExpensesDirect1. Only the display name comes from _keihiList.
                For keihiNo As Integer = 5 To 14

                    ' The name codes do not follow the column numbers one step at a time. Column 8
                    ' takes name "07", while columns 9 and 10 take "05" and "06", and from 11 on
                    ' the code is the column minus 3. Keep this table in step with the column
                    ' layout when adding an expense.
                    Select Case keihiNo
                        Case 5
                            ' keihiNo1 is a String, so each Integer assigned here is stored as
                            ' text and turned back into an Integer with CInt at every lookup. For
                            ' example, 5 becomes "5" and then 5 again.
                            keihiNo1 = 5
                            keihiName = _keihiList.Keihi("02")
                        Case 6
                            keihiNo1 = 6
                            keihiName = _keihiList.Keihi("03")
                        Case 7
                            keihiNo1 = 7
                            keihiName = _keihiList.Keihi("04")
                        Case 8
                            keihiNo1 = 8
                            keihiName = _keihiList.Keihi("07")
                        Case 9
                            keihiNo1 = 9
                            keihiName = _keihiList.Keihi("05")
                        Case 10
                            keihiNo1 = 10
                            keihiName = _keihiList.Keihi("06")
                        Case 11
                            keihiNo1 = 11
                            keihiName = _keihiList.Keihi("08")
                        Case 12
                            keihiNo1 = 12
                            keihiName = _keihiList.Keihi("09")
                        Case 13
                            keihiNo1 = 13
                            keihiName = _keihiList.Keihi("10")
                        Case 14
                            keihiNo1 = 14
                            keihiName = _keihiList.Keihi("11")
                    End Select

                    ' A detail row is added only when at least one of the eight amounts for that
                    ' expense is non-zero. An expense with every column at zero produces no row at
                    ' all.
                    If (_workExpensesDirect1("1", CInt(keihiNo1)) <> 0) OrElse
                        (_workExpensesDirect1("2", CInt(keihiNo1)) <> 0) OrElse
                        (_workExpensesDirect1("3", CInt(keihiNo1)) <> 0) OrElse
                        (_workExpensesDirect1("7", CInt(keihiNo1)) <> 0) OrElse
                        (_workExpensesDirect1("4", CInt(keihiNo1)) <> 0) OrElse
                        (_workExpensesDirect1("5", CInt(keihiNo1)) <> 0) OrElse
                        (_workExpensesDirect1("6", CInt(keihiNo1)) <> 0) OrElse
                        (_workExpensesDirect1("8", CInt(keihiNo1)) <> 0) Then

                        '直接経費明細
                        mt.Indent = 0
                        ' Detail rows leave Himoku1 empty and put the expense name in Himoku2,
                        ' which sets them apart from the 直接工事費 heading row above.
                        mt.Himoku1 = ""
                        mt.Himoku2 = keihiName
                        mt.Volume = 1
                        mt.Tani = "式"
                        mt.FirstKingaku = _workExpensesDirect1("1", CInt(keihiNo1))
                        mt.FirstTosho = _workExpensesDirect1("2", CInt(keihiNo1))
                        mt.FirstSinki = _workExpensesDirect1("3", CInt(keihiNo1))
                        mt.FirstTotal = _workExpensesDirect1("7", CInt(keihiNo1))
                        mt.CngKingaku = _workExpensesDirect1("4", CInt(keihiNo1))
                        mt.CngTosho = _workExpensesDirect1("5", CInt(keihiNo1))
                        mt.CngSinki = _workExpensesDirect1("6", CInt(keihiNo1))
                        mt.CngTotal = _workExpensesDirect1("8", CInt(keihiNo1))
                        SetMitumoriDetailData(mt, data)
                    End If


                Next keihiNo

                ' Each ReplaceToWork call takes a column key and one pair of direct/common tables,
                ' and runs just before the calculation that reads that pair. The pairs are key 1
                ' with S1, key 7 with T1, key 4 with S2 and key 8 with T2, matching the four
                ' printed columns.
                ReplaceToWork("1", _directConstructionCostsS1, _commonTemporaryConstructionS1, _workAllChoku1, _workExpensesDirect1, _workExpensesCommon1)
                '変更前当初
                Dim xDK = New DocumentPrintEntity
                ' The amount excluding disposal for the original-design column becomes the money
                ' target of xDK. It is later added to the disposal amount and also passed into
                ' CalcDisposalCosts.
                xDK.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_workExpensesBasic.WorkKubun, _directConstructionCostsS1, _commonTemporaryConstructionS1)

                ReplaceToWork("7", _directConstructionCostsT1, _commonTemporaryConstructionT1, _workAllChoku1, _workExpensesDirect1, _workExpensesCommon1)
                '変更前変更
                Dim xKK = New DocumentPrintEntity
                xKK.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_workExpensesBasic.WorkKubun, _directConstructionCostsT1, _commonTemporaryConstructionT1)

                ReplaceToWork("4", _directConstructionCostsS2, _commonTemporaryConstructionS2, _workAllChoku1, _workExpensesDirect1, _workExpensesCommon1)
                '変更後当初
                Dim xS = New DocumentPrintEntity
                xS.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_workExpensesBasic.WorkKubun, _directConstructionCostsS2, _commonTemporaryConstructionS2)

                ReplaceToWork("8", _directConstructionCostsT2, _commonTemporaryConstructionT2, _workAllChoku1, _workExpensesDirect1, _workExpensesCommon1)
                '変更後変更
                Dim xK = New DocumentPrintEntity
                xK.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_workExpensesBasic.WorkKubun, _directConstructionCostsT2, _commonTemporaryConstructionT2)


                '廃棄物処理
                '廃棄物当初
                Dim xDKH = New DocumentPrintEntity
                ' OrderOrgan is copied onto the entity before CalcDisposalCosts because that
                ' entity is itself passed to the call. Moving this assignment after the call would
                ' leave it unset during the calculation.
                xDKH.OrderOrgan = _workExpensesBasic.OrderOrgan
                ' The disposal figure for each column is computed from that column's table pair
                ' plus the matching amount excluding disposal (xDK, xKK, xS, xK). The result is
                ' stored back as the entity's money target.
                xDKH.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(xDKH, _directConstructionCostsS1, _commonTemporaryConstructionS1, xDK.TargetAmountForMoney)

                '廃棄物変更
                Dim xKKH = New DocumentPrintEntity
                xKKH.OrderOrgan = _workExpensesBasic.OrderOrgan
                xKKH.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(xKKH, _directConstructionCostsT1, _commonTemporaryConstructionT1, xKK.TargetAmountForMoney)

                '変更後当初
                Dim xSH = New DocumentPrintEntity
                xSH.OrderOrgan = _workExpensesBasic.OrderOrgan
                xSH.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(xSH, _directConstructionCostsS2, _commonTemporaryConstructionS2, xS.TargetAmountForMoney)

                '変更後変更
                Dim xKH = New DocumentPrintEntity
                xKH.OrderOrgan = _workExpensesBasic.OrderOrgan
                xKH.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(xKH, _directConstructionCostsT2, _commonTemporaryConstructionT2, xK.TargetAmountForMoney)

                '共通仮設費 (2.3)
                Dim kyoutuKasetuhiTemp1 = New DocumentPrintEntity
                Dim kyoutuKasetuhiTemp2 = New DocumentPrintEntity
                Dim kyoutuKasetuhiTemp3 = New DocumentPrintEntity
                Dim kyoutuKasetuhiTemp4 = New DocumentPrintEntity
                ' The common-temporary base for a column is its amount excluding disposal plus its
                ' disposal amount. For example, 80,000,000 + 5,000,000 = 85,000,000. The rate
                ' target copies the same value, so for this cost kind the rate lookup and the
                ' money base agree.
                kyoutuKasetuhiTemp1.TargetAmountForMoney = xDK.TargetAmountForMoney + xDKH.TargetAmountForMoney
                kyoutuKasetuhiTemp1.TargetAmountForRate = kyoutuKasetuhiTemp1.TargetAmountForMoney

                kyoutuKasetuhiTemp2.TargetAmountForMoney = xKK.TargetAmountForMoney + xKKH.TargetAmountForMoney
                kyoutuKasetuhiTemp2.TargetAmountForRate = kyoutuKasetuhiTemp2.TargetAmountForMoney

                kyoutuKasetuhiTemp3.TargetAmountForMoney = xS.TargetAmountForMoney + xSH.TargetAmountForMoney
                kyoutuKasetuhiTemp3.TargetAmountForRate = kyoutuKasetuhiTemp3.TargetAmountForMoney

                kyoutuKasetuhiTemp4.TargetAmountForMoney = xK.TargetAmountForMoney + xKH.TargetAmountForMoney
                kyoutuKasetuhiTemp4.TargetAmountForRate = kyoutuKasetuhiTemp4.TargetAmountForMoney


                ' The flag is set on the shared _workExpensesBasic that is passed into each
                ' following CalcExpenseRatio call. The two original columns are therefore
                ' calculated with 1 and the two changed columns with 2.
                _workExpensesBasic.FirstOrChange = 1
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kyoutuKasetuhiTemp1, "1", kyoutuKasetuhiTemp1.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kyoutuKasetuhiTemp2, "1", kyoutuKasetuhiTemp2.TargetAmountForRate, 0)
                ' The original-total Costs from CalcExpenseRatio are replaced by
                ' CalcChangeCorrectionTou of the original-design Costs. The RateAssignment set by
                ' the ratio call on this entity is kept, and the scaling step below reads it.
                kyoutuKasetuhiTemp2.Costs = CalcChangeCorrectionTou(kyoutuKasetuhiTemp1.Costs)

                _workExpensesBasic.FirstOrChange = 2
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kyoutuKasetuhiTemp3, "1", kyoutuKasetuhiTemp3.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kyoutuKasetuhiTemp4, "1", kyoutuKasetuhiTemp4.TargetAmountForRate, 0)

                ' Inputs for scaling the changed-total cost from the original-total cost. The
                ' target amounts and RateAssignment values come from the entities for columns four
                ' and two.
                targetAmount = kyoutuKasetuhiTemp4.TargetAmountForMoney
                baseCosts = kyoutuKasetuhiTemp2.Costs
                baseTargetAmount = kyoutuKasetuhiTemp2.TargetAmountForMoney
                rateAssignment = kyoutuKasetuhiTemp4.RateAssignment
                baseRateAssignment = kyoutuKasetuhiTemp2.RateAssignment

                ' The changed-total cost is the original-total cost scaled by the ratio of targets
                ' and by the ratio of rate assignments, then passed through OriginalFunctions.TC
                ' with 1. For example, 120,000,000 × 9,000,000 / 100,000,000 × 1.5 / 1.5 gives
                ' 10,800,000 before TC. A zero base target or base rate throws
                ' DivideByZeroException.
                kyoutuKasetuhiTemp4.Costs = OriginalFunctions.TC(targetAmount * baseCosts / baseTargetAmount * rateAssignment / baseRateAssignment, 1)

                '環境改善費(2.4)(1.2.1)(1.2)
                Dim kankyouKaizenTemp1 = New DocumentPrintEntity
                Dim kankyouKaizenTemp2 As New DocumentPrintEntity
                Dim kankyouKaizenTemp3 As New DocumentPrintEntity

                Dim kankyouKaizenTemp4 As New DocumentPrintEntity

                ' The environment-improvement figures are computed only when CInt(ImageUp) is
                ' positive. Otherwise all four entities stay as newly constructed, and their Costs
                ' are still added into the totals and printed in the 現場環境改善費率分 row.
                If (CInt(_workExpensesBasic.ImageUp) > 0) Then
                    kankyouKaizenTemp1.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(_workExpensesBasic, _directConstructionCostsS1, _commonTemporaryConstructionS1)
                    ' TargetAmountForRate is copied before any cap is applied. When the
                    ' original-total amount is 600,000,000, the rate lookup uses 600,000,000 while
                    ' the money target becomes 500,000,000.
                    kankyouKaizenTemp1.TargetAmountForRate = kankyouKaizenTemp1.TargetAmountForMoney

                    kankyouKaizenTemp2.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(_workExpensesBasic, _directConstructionCostsT1, _commonTemporaryConstructionT1)
                    kankyouKaizenTemp2.TargetAmountForRate = kankyouKaizenTemp2.TargetAmountForMoney

                    ' The money targets for original total and changed total are limited to
                    ' 500,000,000 yen. The original-design and changed-design targets are not
                    ' capped.
                    If kankyouKaizenTemp2.TargetAmountForMoney > 500000000 Then '500000000円固定
                        kankyouKaizenTemp2.TargetAmountForMoney = 500000000
                    End If

                    kankyouKaizenTemp3.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(_workExpensesBasic, _directConstructionCostsS2, _commonTemporaryConstructionS2)
                    kankyouKaizenTemp3.TargetAmountForRate = kankyouKaizenTemp3.TargetAmountForMoney

                    kankyouKaizenTemp4.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(_workExpensesBasic, _directConstructionCostsT2, _commonTemporaryConstructionT2)
                    kankyouKaizenTemp4.TargetAmountForRate = kankyouKaizenTemp4.TargetAmountForMoney


                    If kankyouKaizenTemp2.TargetAmountForMoney > 500000000 Then '500000000円固定
                        kankyouKaizenTemp2.TargetAmountForMoney = 500000000
                    End If

                    If kankyouKaizenTemp4.TargetAmountForMoney > 500000000 Then '500000000円固定
                        kankyouKaizenTemp4.TargetAmountForMoney = 500000000
                    End If

                    _workExpensesBasic.FirstOrChange = 1
                    ' Cost kind "4" is used for environment improvement. The same four-column
                    ' sequence follows as for common temporary costs: a ratio for columns one and
                    ' two, a correction of column two from column one, a ratio for columns three
                    ' and four, then scaling of column four.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kankyouKaizenTemp1, "4", kankyouKaizenTemp1.TargetAmountForRate, 0)
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kankyouKaizenTemp2, "4", kankyouKaizenTemp2.TargetAmountForRate, 0)
                    kankyouKaizenTemp2.Costs = CalcChangeCorrectionTou(kankyouKaizenTemp1.Costs)

                    _workExpensesBasic.FirstOrChange = 2
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kankyouKaizenTemp3, "4", kankyouKaizenTemp3.TargetAmountForRate, 0)
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kankyouKaizenTemp4, "4", kankyouKaizenTemp4.TargetAmountForRate, 0)

                    targetAmount = kankyouKaizenTemp4.TargetAmountForMoney
                    baseCosts = kankyouKaizenTemp2.Costs
                    baseTargetAmount = kankyouKaizenTemp2.TargetAmountForMoney
                    rateAssignment = kankyouKaizenTemp4.RateAssignment
                    baseRateAssignment = kankyouKaizenTemp2.RateAssignment
                    ' The changed-total environment cost is scaled against the original-total one
                    ' using the capped money targets. If both targets were capped at 500,000,000,
                    ' the target ratio is 1 and only the RateAssignment ratio changes the result.
                    kankyouKaizenTemp4.Costs = OriginalFunctions.TC(targetAmount * baseCosts / baseTargetAmount * rateAssignment / baseRateAssignment, 1)
                End If

                ' Writes a header and then each subtotal with its four terms to the console, so
                ' each printed total can be checked against its parts.
                Console.WriteLine("見積書（通常）/共通仮設費")
                Dim directTosho As Decimal = 0
                Dim directKontei As Decimal = 0
                Dim directTyouseiTosho As Decimal = 0
                Dim directTyouseiKontei As Decimal = 0

                '当初(当初)
                directTosho = _commonTemporaryConstructionS1("E", "11") + _commonTemporaryConstructionS1("F", "11") + kyoutuKasetuhiTemp1.Costs + kankyouKaizenTemp1.Costs
                '当初(契約)
                directKontei = _commonTemporaryConstructionT1("E", "11") + _commonTemporaryConstructionT1("F", "11") + kyoutuKasetuhiTemp2.Costs + kankyouKaizenTemp2.Costs
                ' Each common-temporary subtotal adds cells E and F of row 11 of that column's
                ' common table to the rate-based common-temporary cost and the
                ' environment-improvement cost.
                Console.WriteLine("共通仮設費計(当初設計) " & directTosho & " = " & _commonTemporaryConstructionS1("E", "11") & " + " & _commonTemporaryConstructionS1("F", "11") & " + " & kyoutuKasetuhiTemp1.Costs & " + " & kankyouKaizenTemp1.Costs)
                Console.WriteLine("共通仮設費計(当初合計) " & directKontei & " = " & _commonTemporaryConstructionT1("E", "11") & " + " & _commonTemporaryConstructionT1("F", "11") & " + " & kyoutuKasetuhiTemp2.Costs & " + " & kankyouKaizenTemp2.Costs)

                '変更(当初)
                directTyouseiTosho = _commonTemporaryConstructionS2("E", "11") + _commonTemporaryConstructionS2("F", "11") + kyoutuKasetuhiTemp3.Costs + kankyouKaizenTemp3.Costs
                '変更(契約)
                directTyouseiKontei = _commonTemporaryConstructionT2("E", "11") + _commonTemporaryConstructionT2("F", "11") + kyoutuKasetuhiTemp4.Costs + kankyouKaizenTemp4.Costs
                Console.WriteLine("共通仮設費計(変更設計) " & directTyouseiTosho & " = " & _commonTemporaryConstructionS2("E", "11") & " + " & _commonTemporaryConstructionS2("F", "11") & " + " & kyoutuKasetuhiTemp3.Costs & " + " & kankyouKaizenTemp3.Costs)
                Console.WriteLine("共通仮設費計(変更合計) " & directTyouseiKontei & " = " & _commonTemporaryConstructionT2("E", "11") & " + " & _commonTemporaryConstructionT2("F", "11") & " + " & kyoutuKasetuhiTemp4.Costs & " + " & kankyouKaizenTemp4.Costs)

                ' Summary rows fill only the Kingaku and Total columns. The Tosho and Sinki splits
                ' are left blank.
                mt.Indent = 0
                mt.Himoku1 = "共通仮設費"
                mt.Himoku2 = ""
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = directTosho
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = directKontei
                mt.CngKingaku = directTyouseiTosho
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = directTyouseiKontei
                SetMitumoriDetailData(mt, data)

                '共通仮設費内訳
                Dim dispName As String = String.Empty
                ' The loop walks DisplayItemNo from JigyoSonsituBousiSisetuHi through OtherSikyu
                ' by value. Each value in that range is checked as a possible breakdown row of the
                ' common temporary costs.
                For dispno As DisplayItemNo = DisplayItemNo.JigyoSonsituBousiSisetuHi To DisplayItemNo.OtherSikyu


                    ' Only keys 2, 3, 5 and 6 decide whether a row appears. A display item whose
                    ' only non-zero amounts are under keys 1, 4, 7 or 8 is skipped even though
                    ' those keys are printed when the row does appear.
                    If (_workExpensesCommon1("2", dispno) <> 0) OrElse _
                       (_workExpensesCommon1("3", dispno) <> 0) OrElse _
                       (_workExpensesCommon1("5", dispno) <> 0) OrElse _
                       (_workExpensesCommon1("6", dispno) <> 0) Then


                        Select Case dispno
                            Case DisplayItemNo.JigyoSonsituBousiSisetuHi
                                dispName = "事業損失防止施設費"
                            Case DisplayItemNo.JigyoGenIppanGai
                                dispName = "現場・一般対象外"
                            Case DisplayItemNo.JigyoKeihiGai
                                dispName = "経費対象外"
                            Case DisplayItemNo.JigyoSikyuHinHi
                                dispName = "支給品又は無償貸与機械"
                            Case DisplayItemNo.Other
                                dispName = "運搬～営繕費"
                            Case DisplayItemNo.OtherSyobunHi
                                dispName = "処分費"
                            Case DisplayItemNo.OtherGenbaKanrihiTaisyoGai
                                dispName = "現場管理費対象外"
                            Case DisplayItemNo.OtherKeihiTaisyoGai
                                dispName = "経費対象外"
                            Case DisplayItemNo.OtherSikyu
                                dispName = "無償貸与又は支給品"
                        End Select

                        ' The breakdown row prints all eight keys for the display item, using the
                        ' same key-to-column layout as the direct expense rows.
                        mt.Indent = 0
                        mt.Himoku1 = ""
                        mt.Himoku2 = dispName
                        mt.Volume = 1
                        mt.Tani = "式"
                        mt.FirstKingaku = _workExpensesCommon1("1", dispno)
                        mt.FirstTosho = _workExpensesCommon1("2", dispno)
                        mt.FirstSinki = _workExpensesCommon1("3", dispno)
                        mt.FirstTotal = _workExpensesCommon1("7", dispno)
                        mt.CngKingaku = _workExpensesCommon1("4", dispno)
                        mt.CngTosho = _workExpensesCommon1("5", dispno)
                        mt.CngSinki = _workExpensesCommon1("6", dispno)
                        mt.CngTotal = _workExpensesCommon1("8", dispno)
                        SetMitumoriDetailData(mt, data)

                    End If
                Next


                '内訳明細 開発
                '現場環境改善費率分
                mt.Indent = 0
                ' The two rate rows are written without any non-zero check. The environment row
                ' appears even when ImageUp disabled its calculation.
                mt.Himoku1 = ""
                mt.Himoku2 = "現場環境改善費率分"
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = kankyouKaizenTemp1.Costs
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = kankyouKaizenTemp2.Costs
                mt.CngKingaku = kankyouKaizenTemp3.Costs
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = kankyouKaizenTemp4.Costs
                SetMitumoriDetailData(mt, data)

                '共通仮設費率分
                mt.Indent = 0
                mt.Himoku1 = ""
                mt.Himoku2 = "共通仮設費率分"
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = kyoutuKasetuhiTemp1.Costs
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = kyoutuKasetuhiTemp2.Costs
                mt.CngKingaku = kyoutuKasetuhiTemp3.Costs
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = kyoutuKasetuhiTemp4.Costs
                SetMitumoriDetailData(mt, data)


                ' The pure construction cost for a column is cell D11 of its direct table plus its
                ' common-temporary subtotal. The cell is converted through its string form, so an
                ' empty or non-numeric cell raises a conversion error here.
                Dim KouzigenkaTosho As Decimal = Convert.ToDecimal(_directConstructionCostsS1.Item("D11").ToString()) + directTosho
                Dim KouzigenkaKontei As Decimal = Convert.ToDecimal(_directConstructionCostsT1.Item("D11").ToString()) + directKontei
                Dim KouzigenkaTyousei As Decimal = Convert.ToDecimal(_directConstructionCostsS2.Item("D11").ToString()) + directTyouseiTosho
                Dim KouzigenkaTyouseiKontei As Decimal = Convert.ToDecimal(_directConstructionCostsT2.Item("D11").ToString()) + directTyouseiKontei

                '純工事費
                mt.Indent = 0
                ' The pure construction row carries the four values that are also the base for
                ' site management and construction cost.
                mt.Himoku1 = "純工事費"
                mt.Himoku2 = ""
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = KouzigenkaTosho
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = KouzigenkaKontei
                mt.CngKingaku = KouzigenkaTyousei
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = KouzigenkaTyouseiKontei
                SetMitumoriDetailData(mt, data)

                '(1.2.5)現場管理費
                '当初（当初）
                Dim genbakanritaisyoTemp1 = New DocumentPrintEntity
                Dim genbakanritaisyoTemp2 = New DocumentPrintEntity
                Dim genbakanritaisyoTemp3 = New DocumentPrintEntity
                Dim genbakanritaisyoTemp4 = New DocumentPrintEntity
                ' The site-management target for each column is built from the work kind, that
                ' column's disposal amount, its pure construction cost and its table pair. The
                ' last argument is Nothing for all four columns.
                genbakanritaisyoTemp1.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_workExpensesBasic.WorkKubun, xDKH.TargetAmountForMoney, KouzigenkaTosho, _directConstructionCostsS1, _commonTemporaryConstructionS1, Nothing)
                genbakanritaisyoTemp1.TargetAmountForRate = genbakanritaisyoTemp1.TargetAmountForMoney
                '当初（変更）
                genbakanritaisyoTemp2.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_workExpensesBasic.WorkKubun, xKKH.TargetAmountForMoney, KouzigenkaKontei, _directConstructionCostsT1, _commonTemporaryConstructionT1, Nothing)
                genbakanritaisyoTemp2.TargetAmountForRate = genbakanritaisyoTemp2.TargetAmountForMoney
                '変更（当初）
                genbakanritaisyoTemp3.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_workExpensesBasic.WorkKubun, xSH.TargetAmountForMoney, KouzigenkaTyousei, _directConstructionCostsS2, _commonTemporaryConstructionS2, Nothing)
                genbakanritaisyoTemp3.TargetAmountForRate = genbakanritaisyoTemp3.TargetAmountForMoney
                '変更（契約）
                genbakanritaisyoTemp4.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_workExpensesBasic.WorkKubun, xKH.TargetAmountForMoney, KouzigenkaTyouseiKontei, _directConstructionCostsT2, _commonTemporaryConstructionT2, Nothing)
                genbakanritaisyoTemp4.TargetAmountForRate = genbakanritaisyoTemp4.TargetAmountForMoney

                ' Cost kind "2" is used for site management, following the same flag order and
                ' column-two correction as the other rate-based kinds.
                _workExpensesBasic.FirstOrChange = 1
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, genbakanritaisyoTemp1, "2", genbakanritaisyoTemp1.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, genbakanritaisyoTemp2, "2", genbakanritaisyoTemp2.TargetAmountForRate, 0)
                genbakanritaisyoTemp2.Costs = CalcChangeCorrectionTou(genbakanritaisyoTemp1.Costs)

                _workExpensesBasic.FirstOrChange = 2
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, genbakanritaisyoTemp3, "2", genbakanritaisyoTemp3.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, genbakanritaisyoTemp4, "2", genbakanritaisyoTemp4.TargetAmountForRate, 0)

                targetAmount = genbakanritaisyoTemp4.TargetAmountForMoney
                baseCosts = genbakanritaisyoTemp2.Costs
                baseTargetAmount = genbakanritaisyoTemp2.TargetAmountForMoney
                rateAssignment = genbakanritaisyoTemp4.RateAssignment
                baseRateAssignment = genbakanritaisyoTemp2.RateAssignment
                ' The changed-total site-management cost is scaled from the corrected
                ' original-total cost with the same target and rate ratios as in the other blocks.
                genbakanritaisyoTemp4.Costs = OriginalFunctions.TC(targetAmount * baseCosts / baseTargetAmount * rateAssignment / baseRateAssignment, 1)

                '現場管理費 内訳
                mt.Indent = 0
                mt.Himoku1 = "現場管理費"
                mt.Himoku2 = ""
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = genbakanritaisyoTemp1.Costs
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = genbakanritaisyoTemp2.Costs
                mt.CngKingaku = genbakanritaisyoTemp3.Costs
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = genbakanritaisyoTemp4.Costs
                SetMitumoriDetailData(mt, data)

                '工事原価
                Dim koujigenkaTemp1 As Decimal = KouzigenkaTosho + genbakanritaisyoTemp1.Costs
                ' Construction cost per column is pure construction cost plus site-management
                ' Costs. Column four uses the scaled Costs computed just above, so the scaling
                ' must run before these sums.
                Dim koujigenkaTemp2 As Decimal = KouzigenkaKontei + genbakanritaisyoTemp2.Costs
                Dim koujigenkaTemp3 As Decimal = KouzigenkaTyousei + genbakanritaisyoTemp3.Costs
                Dim koujigenkaTemp4 As Decimal = KouzigenkaTyouseiKontei + genbakanritaisyoTemp4.Costs

                mt.Indent = 0
                mt.Himoku1 = "工事原価"
                mt.Himoku2 = ""
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = koujigenkaTemp1
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = koujigenkaTemp2
                mt.CngKingaku = koujigenkaTemp3
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = koujigenkaTemp4
                SetMitumoriDetailData(mt, data)


                '(1.2.6)一般管理費
                '一般管理費(1.1)(1.2.4)(子1.1.1)(1.2.5)(工事価格算定部分_一般管理費対象額)(1.2.4の処分費計)
                Dim kankanikanrihitemp1 = New DocumentPrintEntity
                Dim kankanikanrihitemp2 = New DocumentPrintEntity
                Dim kankanikanrihitemp3 = New DocumentPrintEntity
                Dim kankanikanrihitemp4 = New DocumentPrintEntity

                ' The general-management target for each column is derived from that column's
                ' construction cost, table pair and disposal amount.
                kankanikanrihitemp1.TargetAmountForMoney = CalcGeneralManagementCostAmount(koujigenkaTemp1, _directConstructionCostsS1, _commonTemporaryConstructionS1, xDKH.TargetAmountForMoney)
                kankanikanrihitemp1.TargetAmountForRate = kankanikanrihitemp1.TargetAmountForMoney
                kankanikanrihitemp2.TargetAmountForMoney = CalcGeneralManagementCostAmount(koujigenkaTemp2, _directConstructionCostsT1, _commonTemporaryConstructionT1, xKKH.TargetAmountForMoney)
                kankanikanrihitemp2.TargetAmountForRate = kankanikanrihitemp2.TargetAmountForMoney
                kankanikanrihitemp3.TargetAmountForMoney = CalcGeneralManagementCostAmount(koujigenkaTemp3, _directConstructionCostsS2, _commonTemporaryConstructionS2, xSH.TargetAmountForMoney)
                kankanikanrihitemp3.TargetAmountForRate = kankanikanrihitemp3.TargetAmountForMoney
                kankanikanrihitemp4.TargetAmountForMoney = CalcGeneralManagementCostAmount(koujigenkaTemp4, _directConstructionCostsT2, _commonTemporaryConstructionT2, xKH.TargetAmountForMoney)
                kankanikanrihitemp4.TargetAmountForRate = kankanikanrihitemp4.TargetAmountForMoney

                ' Cost kind "3" is used for general management. The column-four scaling is done
                ' further down, after the guarantee lookups.
                _workExpensesBasic.FirstOrChange = 1
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kankanikanrihitemp1, "3", kankanikanrihitemp1.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kankanikanrihitemp2, "3", kankanikanrihitemp2.TargetAmountForRate, 0)
                kankanikanrihitemp2.Costs = CalcChangeCorrectionTou(kankanikanrihitemp1.Costs)

                _workExpensesBasic.FirstOrChange = 2
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kankanikanrihitemp3, "3", kankanikanrihitemp3.TargetAmountForRate, 0)
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, kankanikanrihitemp4, "3", kankanikanrihitemp4.TargetAmountForRate, 0)

                '契約種類当初/変更/
                Dim keiyakusyurui1 As String = ""
                ' Contract kind labels per column, passed to GetHosyohi together with the extra
                ' guarantee amounts.
                Dim keiyakusyurui2 As String = ""
                Dim keiyakusyurui3 As String = ""
                Dim keiyakusyurui4 As String = ""

                '契約保証費当初/変更
                Dim keiyakuhoshouhi1 As Decimal = 0, keiyakuhoshouhi1a As Decimal = 0
                Dim keiyakuhoshouhi2 As Decimal = 0, keiyakuhoshouhi2a As Decimal = 0
                Dim keiyakuhoshouhi3 As Decimal = 0, keiyakuhoshouhi3a As Decimal = 0
                Dim keiyakuhoshouhi4 As Decimal = 0, keiyakuhoshouhi4a As Decimal = 0

                ' Each guarantee cost is looked up from construction and the column's
                ' general-management money target. The target is not changed by the later scaling
                ' of Costs, so calling before that step gives the same result.
                keiyakuhoshouhi1 = GetHosyohi(construction, kankanikanrihitemp1.TargetAmountForMoney, keiyakuhoshouhi1a, keiyakusyurui1)
                keiyakuhoshouhi2 = GetHosyohi(construction, kankanikanrihitemp2.TargetAmountForMoney, keiyakuhoshouhi2a, keiyakusyurui2)
                keiyakuhoshouhi3 = GetHosyohi(construction, kankanikanrihitemp3.TargetAmountForMoney, keiyakuhoshouhi3a, keiyakusyurui3)
                keiyakuhoshouhi4 = GetHosyohi(construction, kankanikanrihitemp4.TargetAmountForMoney, keiyakuhoshouhi4a, keiyakusyurui4)

                ' These receive the general-management cost and the construction price for each
                ' column from IPankanrihikeisan.
                Dim ippankanriTemp1 As Decimal = 0
                Dim ippankanriTemp2 As Decimal = 0
                Dim ippankanriTemp3 As Decimal = 0
                Dim ippankanriTemp4 As Decimal = 0

                Dim koujikakakuTemp1 As Decimal = 0
                Dim koujikakakuTemp2 As Decimal = 0
                Dim koujikakakuTemp3 As Decimal = 0
                Dim koujikakakuTemp4 As Decimal = 0

                ' The column-four general-management Costs are scaled here, before
                ' IPankanrihikeisan receives them, using the same target and rate ratio formula as
                ' the earlier kinds.
                targetAmount = kankanikanrihitemp4.TargetAmountForMoney
                baseCosts = kankanikanrihitemp2.Costs
                baseTargetAmount = kankanikanrihitemp2.TargetAmountForMoney
                rateAssignment = kankanikanrihitemp4.RateAssignment
                baseRateAssignment = kankanikanrihitemp2.RateAssignment

                kankanikanrihitemp4.Costs = OriginalFunctions.TC(targetAmount * baseCosts / baseTargetAmount * rateAssignment / baseRateAssignment, 1)

                ' The ippankanri and koujikakaku variables start at 0 and are printed after this
                ' call. The third-from-last argument is the planned price for original design, the
                ' winning-bid price for original contract, and 0 for both changed columns. The
                ' last argument is the 一括計上価格 amount for that column: key 1, 2+3, 4, then
                ' 5+6.
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic, koujigenkaTemp1, kankanikanrihitemp1.Costs, keiyakuhoshouhi1, ippankanriTemp1, koujikakakuTemp1, _yoteiKingaku1, _workExpensesCommon1("1", DisplayItemNo.OtherIkkatuKeijyoPrice))
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic, koujigenkaTemp2, kankanikanrihitemp2.Costs, keiyakuhoshouhi2, ippankanriTemp2, koujikakakuTemp2, _rakusatuKingaku1, _workExpensesCommon1("2", DisplayItemNo.OtherIkkatuKeijyoPrice) + _workExpensesCommon1("3", DisplayItemNo.OtherIkkatuKeijyoPrice))
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic, koujigenkaTemp3, kankanikanrihitemp3.Costs, keiyakuhoshouhi3, ippankanriTemp3, koujikakakuTemp3, 0, _workExpensesCommon1("4", DisplayItemNo.OtherIkkatuKeijyoPrice))
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic, koujigenkaTemp4, kankanikanrihitemp4.Costs, keiyakuhoshouhi4, ippankanriTemp4, koujikakakuTemp4, 0, _workExpensesCommon1("5", DisplayItemNo.OtherIkkatuKeijyoPrice) + _workExpensesCommon1("6", DisplayItemNo.OtherIkkatuKeijyoPrice))

                mt.Indent = 0
                mt.Himoku1 = "一般管理費"
                ' The description column shows the advance payment rate, for example "前払金率 40 %"
                ' when BeforPayRate is 40.
                mt.Himoku2 = "前払金率 " + _workExpensesBasic.BeforPayRate.ToString() + " %"
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = ippankanriTemp1
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = ippankanriTemp2
                mt.CngKingaku = ippankanriTemp3
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = ippankanriTemp4
                SetMitumoriDetailData(mt, data)

                mt.Indent = 0
                mt.Himoku1 = "契約保証費"
                ' Only the first column's contract kind is shown. The kinds returned for the other
                ' three columns are not printed.
                mt.Himoku2 = keiyakusyurui1
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = keiyakuhoshouhi1
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = keiyakuhoshouhi2
                mt.CngKingaku = keiyakuhoshouhi3
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = keiyakuhoshouhi4
                SetMitumoriDetailData(mt, data)

                ' The 一括計上価格 row appears only when a key from 1 to 6 is non-zero. Its two
                ' totals are summed from 2+3 and 5+6, the same sums passed to IPankanrihikeisan.
                If (_workExpensesCommon1("1", DisplayItemNo.OtherIkkatuKeijyoPrice) <> 0) OrElse _
                  (_workExpensesCommon1("2", DisplayItemNo.OtherIkkatuKeijyoPrice) <> 0) OrElse _
                  (_workExpensesCommon1("3", DisplayItemNo.OtherIkkatuKeijyoPrice) <> 0) OrElse _
                  (_workExpensesCommon1("4", DisplayItemNo.OtherIkkatuKeijyoPrice) <> 0) OrElse _
                  (_workExpensesCommon1("5", DisplayItemNo.OtherIkkatuKeijyoPrice) <> 0) OrElse _
                  (_workExpensesCommon1("6", DisplayItemNo.OtherIkkatuKeijyoPrice) <> 0) Then

                    mt.Indent = 0
                    ' The row label depends on the first character of OrderOrgan: "0" gives 業務委託料
                    ' and any other digit gives 一括計上価格. An empty OrderOrgan makes Substring throw,
                    ' and a non-numeric first character makes CDbl throw.
                    If CDbl(_workExpensesBasic.OrderOrgan.ToString().Substring(0, 1)) = 0 Then
                        mt.Himoku1 = "業務委託料"
                    Else
                        mt.Himoku1 = "一括計上価格"
                    End If
                    mt.Himoku2 = ""
                    mt.Volume = 1
                    mt.Tani = "式"
                    mt.FirstKingaku = _workExpensesCommon1("1", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    mt.FirstTosho = _workExpensesCommon1("2", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    mt.FirstSinki = _workExpensesCommon1("3", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    mt.FirstTotal = _workExpensesCommon1("2", DisplayItemNo.OtherIkkatuKeijyoPrice) + _workExpensesCommon1("3", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    mt.CngKingaku = _workExpensesCommon1("4", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    mt.CngTosho = _workExpensesCommon1("5", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    mt.CngSinki = _workExpensesCommon1("6", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    mt.CngTotal = _workExpensesCommon1("5", DisplayItemNo.OtherIkkatuKeijyoPrice) + _workExpensesCommon1("6", DisplayItemNo.OtherIkkatuKeijyoPrice)
                    SetMitumoriDetailData(mt, data)
                End If

                '工事価格
                mt.Indent = 0
                mt.Himoku1 = "工事価格"
                mt.Himoku2 = ""
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = koujikakakuTemp1
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = koujikakakuTemp2
                mt.CngKingaku = koujikakakuTemp3
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = koujikakakuTemp4
                SetMitumoriDetailData(mt, data)

                '消費税
                Dim syouhizeigaku1 As Decimal = OriginalFunctions.TC(koujikakakuTemp1 * CDec(Trim(Trim(_workExpensesBasic.ShohiZei.ToString()))) / 100, 1)
                Dim syouhizeigaku2 As Decimal = OriginalFunctions.TC(koujikakakuTemp2 * CDec(Trim(Trim(_workExpensesBasic.ShohiZei.ToString()))) / 100, 1)
                Dim syouhizeigaku3 As Decimal = OriginalFunctions.TC(koujikakakuTemp3 * CDec(Trim(Trim(_workExpensesBasic.ShohiZei.ToString()))) / 100, 1)
                Dim syouhizeigaku4 As Decimal = OriginalFunctions.TC(koujikakakuTemp4 * CDec(Trim(Trim(_workExpensesBasic.ShohiZei.ToString()))) / 100, 1)

                mt.Indent = 0
                mt.Himoku1 = "消費税"
                mt.Himoku2 = ""
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = syouhizeigaku1
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = syouhizeigaku2
                mt.CngKingaku = syouhizeigaku3
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = syouhizeigaku4
                SetMitumoriDetailData(mt, data)

                '請負工事費
                mt.Indent = 0
                ' The contract total for each column is the construction price plus that column's
                ' tax figure.
                mt.Himoku1 = "請負工事費"
                mt.Himoku2 = ""
                mt.Volume = 1
                mt.Tani = "式"
                mt.FirstKingaku = koujikakakuTemp1 + syouhizeigaku1
                mt.FirstTosho = ""
                mt.FirstSinki = ""
                mt.FirstTotal = koujikakakuTemp2 + syouhizeigaku2
                mt.CngKingaku = koujikakakuTemp3 + syouhizeigaku3
                mt.CngTosho = ""
                mt.CngSinki = ""
                mt.CngTotal = koujikakakuTemp4 + syouhizeigaku4
                SetMitumoriDetailData(mt, data)

            Catch ex As DbException
                ' The error is logged before being rethrown to the caller. Rows already appended
                ' to data stay in the table.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
#End Region

    End Class

End Namespace
