' Computes the general-management cost figures for each work area of the C0240 printout, and
' builds detail rows and footer tables for the report data set. GetTotalIpankanrihi1 runs a fixed
' chain of stages: disposal amounts (G1, G2), expense item 1, impact-work item 4, construction
' cost, net construction cost, expense item 2, the general-management target, and then item 3 with
' the contract-guarantee lookup. Every stage keeps per-area dictionaries whose "00" entry holds
' the running total. Areas are handled one at a time through ReplaceToWork, which is given the
' area number together with the form's shared _directConstructionCosts and
' _commonTemporaryConstruction tables before those tables are read. Apportionment loops run only
' after the "00" total of their stage is complete. SetMitumoriDetailData appends one formatted
' estimate row, and SetMitumoriDataFooter adds the left and right footer tables when their
' builders report success.
Option Explicit On

Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Operation
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard.Logging
Imports System.Data.Common

Namespace Forms

    Partial Public Class C0240Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "メンバー変数"



#End Region

#Region "定数"

#End Region

#Region "一般管理費"

        ''' <summary>
        ''' Fills entGeneralManagementCosts and the three contract-guarantee dictionaries in place;
        ''' the other stage dictionaries are local and discarded. The caller's
        ''' entGeneralManagementCosts must already hold "00" and a key for each active area, because
        ''' those entries are read through the indexer, which throws on a missing key. The contract
        ''' dictionaries are only assigned through the indexer, which adds any missing key. Reads
        ''' the form fields _workAreaCnt, _workAllChoku, _workExpensesBasic, _initData and the two
        ''' shared cost tables.
        ''' </summary>
        Private Sub GetTotalIpankanrihi1(ByRef entGeneralManagementCosts As Dictionary(Of String, DocumentPrintEntity), ByRef contractIndemnifyCostTargetAmount As Dictionary(Of String, Decimal), ByRef contractIndemnifyRate As Dictionary(Of String, Decimal), ByRef contractIndemnifyName As Dictionary(Of String, String))

            Try
                ' The keys come from ChangeStrings for indices 0 to 10. Index 0 ("00") is the
                ' summary slot and 1 to 10 are per-area slots, so an area count above 10 would
                ' look up a key that was never added.
                Dim costG1Basic As New Dictionary(Of String, DocumentPrintEntity)

                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)
                    Dim temp As DocumentPrintEntity = New DocumentPrintEntity()
                    costG1Basic.Add(strIndex, temp)
                Next index


                Dim costG2Basic As New Dictionary(Of String, DocumentPrintEntity)

                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)
                    Dim temp As DocumentPrintEntity = New DocumentPrintEntity()
                    costG2Basic.Add(strIndex, temp)
                Next index

                ' Areas whose total direct work in _workAllChoku is zero are skipped, so their G1
                ' and G2 entities keep their freshly constructed values and add nothing to the
                ' "00" total.
                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                    If _workAllChoku(strAreaNum) = 0 Then
                        '合計直工＝０
                    Else

                        ' ReplaceToWork is called with this area before CulcCommonTempExDisposal
                        ' and CalcDisposalCosts read the same shared tables, so these three calls
                        ' must stay in this order.
                        ReplaceToWork(AreaCnt, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)  'G1

                        '解体工事費
                        costG1Basic(strAreaNum).TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(
                                                                                      _initData.WorkKubun,
                                                                                      _directConstructionCosts,
                                                                                      _commonTemporaryConstruction)

                        '処分費金額
                        costG2Basic(strAreaNum).OrderOrgan = _initData.OrderOrgan
                        ' CalcDisposalCosts takes this area's G1 amount as an input, so G1 has to
                        ' be assigned on the line above before G2 is computed.
                        costG2Basic(strAreaNum).TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(costG2Basic(strAreaNum),
                                                      _directConstructionCosts,
                                                      _commonTemporaryConstruction,
                                                      costG1Basic(strAreaNum).TargetAmountForMoney)

                        '処分費小計（摘要）の計算
                        costG2Basic("00").TargetAmountForMoney += costG2Basic(strAreaNum).TargetAmountForMoney


                    End If

                Next
                ' Expense item 1 target per area is G1 plus G2. For example, G1 1000 and G2 200
                ' give 1200 for area 01; with area 02 at 800, the "00" totals become 2000.
                Dim workGenbaKanrihi1 As New Dictionary(Of String, DocumentPrintEntity)
                '廃材処分費
                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)
                    Dim temp As DocumentPrintEntity = New DocumentPrintEntity()
                    workGenbaKanrihi1.Add(strIndex, temp)
                Next index

                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                    If _workAllChoku(strAreaNum) = 0 Then
                        '合計直工＝０
                    Else


                        Console.WriteLine("(標) G1:" & costG1Basic(strAreaNum).TargetAmountForMoney & "G2:" & costG2Basic(strAreaNum).TargetAmountForMoney)

                        '1.廃材処分費金額および、廃材処分費の対象額
                        workGenbaKanrihi1(strAreaNum).TargetAmountForMoney = costG1Basic(strAreaNum).TargetAmountForMoney + costG2Basic(strAreaNum).TargetAmountForMoney

                        ' Money and rate targets are equal here, but only TargetAmountForRate is
                        ' summed into the "00" figure that CalcExpenseRatio later receives as the
                        ' total.
                        workGenbaKanrihi1(strAreaNum).TargetAmountForRate = workGenbaKanrihi1(strAreaNum).TargetAmountForMoney
                        workGenbaKanrihi1("00").TargetAmountForMoney += workGenbaKanrihi1(strAreaNum).TargetAmountForMoney
                        workGenbaKanrihi1("00").TargetAmountForRate += workGenbaKanrihi1(strAreaNum).TargetAmountForRate
                    End If

                Next

                ' This is a separate pass so that workGenbaKanrihi1("00").TargetAmountForRate is
                ' complete before any area is apportioned. Doing it inside the previous loop would
                ' pass early areas a partial total.
                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                    If _workAllChoku(strAreaNum) = 0 Then
                        '合計直工＝０
                    Else


                        '費用項目毎の金額（摘要）
                        workGenbaKanrihi1(strAreaNum).FirstOrChange = 1  '初回
                        ' Passes the summary basic entity, item code "1", the full rate total and
                        ' 1. The area's Costs is read right after the call to build the "00" Costs
                        ' sum.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), workGenbaKanrihi1(strAreaNum), "1", workGenbaKanrihi1("00").TargetAmountForRate, 1)
                        workGenbaKanrihi1("00").Costs += workGenbaKanrihi1(strAreaNum).Costs
                    End If
                Next


                '影響工事費
                '範囲毎の金額計算（GG対応）

                Dim workEikyoKoujihi2 As New Dictionary(Of String, DocumentPrintEntity)(10)

                ' The constructor's capacity of 10 is only an initial size; eleven keys ("00" to
                ' "10") are added and the dictionary grows as needed.
                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)

                    Dim temp As DocumentPrintEntity = New DocumentPrintEntity()
                    workEikyoKoujihi2.Add(strIndex, temp)

                Next


                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                    If _workAllChoku(strAreaNum) = 0 Then
                        '合計直工＝０
                    Else

                        ' ReplaceToWork is repeated because the previous loops leave the shared
                        ' tables holding whichever area was loaded last.
                        ReplaceToWork(AreaCnt, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)  'G1



                        '工事名称
                        workEikyoKoujihi2(strAreaNum).WorkKubun = _workExpensesBasic(strAreaNum).WorkKubun.ToString
                        '業種
                        workEikyoKoujihi2(strAreaNum).TypeNbr = _workExpensesBasic(strAreaNum).TypeNbr.ToString
                        '発注機関
                        workEikyoKoujihi2(strAreaNum).OrderOrgan = _workExpensesBasic(strAreaNum).OrderOrgan.ToString
                        '初回以降
                        workEikyoKoujihi2(strAreaNum).FirstOrChange = 1
                        '帳票１で登録した相対項番
                        If _workExpensesBasic(strAreaNum).FirstOrChange = 1 Then
                            ' The flag is the inverse of the area's FirstOrChange: a value of 1
                            ' gives 0, and any other value gives 1.
                            workEikyoKoujihi2(strAreaNum).ImageUpForWaterAndSewage = 0                          '後発
                        Else
                            workEikyoKoujihi2(strAreaNum).ImageUpForWaterAndSewage = 1                          '先発
                        End If
                        '影響工事の金額の算出
                        '対象額の計算
                        workEikyoKoujihi2(strAreaNum).TargetAmountForMoney =
                        CommonDocumentPrint.CalcImageUpCostsTargetAmount(workEikyoKoujihi2(strAreaNum),
                                                    _directConstructionCosts,
                                                    _commonTemporaryConstruction)

                        ' As with item 1, the rate target mirrors the money target, and the "00"
                        ' rate sum below is the total used for the item 4 split.
                        workEikyoKoujihi2(strAreaNum).TargetAmountForRate =
                        workEikyoKoujihi2(strAreaNum).TargetAmountForMoney

                        '小計（摘要）の計算
                        workEikyoKoujihi2("00").TargetAmountForMoney += workEikyoKoujihi2(strAreaNum).TargetAmountForMoney
                        workEikyoKoujihi2("00").TargetAmountForRate += workEikyoKoujihi2(strAreaNum).TargetAmountForRate
                    End If

                Next

                '按分割合（経費項目4(2)エリア同様）
                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                    ' Both conditions are evaluated because And does not short-circuit. ImageUp is
                    ' compared as a string against "0", so "1" or "2" qualify and "0" does not.
                    ' Areas that fail keep their Costs unchanged and add nothing to the "00"
                    ' Costs.
                    If _workAllChoku.Item(strAreaNum) <> 0 And _workExpensesBasic(strAreaNum).ImageUp > "0" Then      '0：初回、1以上：2回目以降

                        '費用項目毎の金額（摘要）
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), workEikyoKoujihi2(strAreaNum), "4", workEikyoKoujihi2("00").TargetAmountForRate, 1)
                        workEikyoKoujihi2("00").Costs += workEikyoKoujihi2(strAreaNum).Costs
                    End If
                Next

                '②　工事原価
                '範囲毎の金額計算（GG対応）
                Dim costKoujiGenka2 As New Dictionary(Of String, Decimal)

                ' Construction cost (G9) per area, kept as plain decimals; "00" accumulates the
                ' sum.
                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)

                    costKoujiGenka2.Add(strIndex, 0)
                Next

                '直接工事費の計算(GG対応)
                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)
                    '直接工事費再計算
                    ReplaceToWork(AreaCnt, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                    ' Runs for every area, including those with zero direct work, after
                    ' ReplaceToWork reloads the tables. Example: E11 50, F11 30, item 1 Costs 100
                    ' and item 4 Costs 20 give 200.
                    costKoujiGenka2(strAreaNum) = _commonTemporaryConstruction("E", "11") + _commonTemporaryConstruction("F", "11") + workGenbaKanrihi1(strAreaNum).Costs + workEikyoKoujihi2(strAreaNum).Costs

                    costKoujiGenka2("00") += costKoujiGenka2(strAreaNum)

                    Console.WriteLine("(標) G9=E11+F11+G5+G8  " & costKoujiGenka2(strAreaNum) & " = " & _commonTemporaryConstruction("E", "11") & " + " & _commonTemporaryConstruction("F", "11") & " + " & workGenbaKanrihi1(strAreaNum).Costs & " + " & workEikyoKoujihi2(strAreaNum).Costs)

                Next

                Dim costJyunKoujihi As New Dictionary(Of String, Decimal)

                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)

                    costJyunKoujihi.Add(strIndex, 0)
                Next

                '純工事費の計算(GG対応)
                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                    ' Net construction cost is the area's direct work total plus its construction
                    ' cost, converted to Decimal through its string form. Example: 1000 + 200 =
                    ' 1200.
                    costJyunKoujihi(strAreaNum) = Convert.ToDecimal(_workAllChoku.Item(strAreaNum).ToString) + costKoujiGenka2(strAreaNum)

                    costJyunKoujihi("00") += costJyunKoujihi(strAreaNum)

                    Console.WriteLine("純工事費 " & costJyunKoujihi(strAreaNum) & " = " & _workAllChoku.Item(strAreaNum).ToString & " + " & costKoujiGenka2(strAreaNum))

                Next

                'ここから一般管理費

                Dim workGenbaKanrihi2 As New Dictionary(Of String, DocumentPrintEntity)   '一般管理費２
                ' Expense item 2 (field management) dictionary, filled the same way as item 1,
                ' with "00" as the summary.
                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)
                    Dim temp As DocumentPrintEntity = New DocumentPrintEntity()
                    workGenbaKanrihi2.Add(strIndex, temp)
                Next index

                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum As String = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                    If _workAllChoku(strAreaNum) = 0 Then
                        '合計直工＝０
                    Else

                        '(2)  １項目目の対象額
                        ReplaceToWork(AreaCnt, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)  'G1

                        workGenbaKanrihi2(strAreaNum).FirstOrChange = 1  '初回
                        ' The target is built from the work category in _initData, this area's G2
                        ' amount, its net construction cost and the reloaded shared tables. The
                        ' final argument is Nothing.
                        workGenbaKanrihi2(strAreaNum).TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun,
                                                                               costG2Basic(strAreaNum).TargetAmountForMoney,
                                                                               costJyunKoujihi(strAreaNum),
                                                                               _directConstructionCosts,
                                                                               _commonTemporaryConstruction,
                                                                               Nothing)

                        workGenbaKanrihi2(strAreaNum).TargetAmountForRate = workGenbaKanrihi2(strAreaNum).TargetAmountForMoney
                        workGenbaKanrihi2("00").TargetAmountForMoney += workGenbaKanrihi2(strAreaNum).TargetAmountForMoney
                        workGenbaKanrihi2("00").TargetAmountForRate += workGenbaKanrihi2(strAreaNum).TargetAmountForRate

                    End If

                Next

                Dim costRoumukanri2 As New Dictionary(Of String, Decimal)      '経費項目2　労務対象額
                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)
                    costRoumukanri2.Add(strIndex, 0)
                Next

                '費用項目毎の金額（摘要）
                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                    If _workAllChoku.Item(strAreaNum) = 0 Then
                        '合計直工＝０
                    Else

                        ' Item code "2" is split with the completed "00" rate total, and each
                        ' area's resulting Costs is added into the "00" Costs.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), workGenbaKanrihi2(strAreaNum), "2", workGenbaKanrihi2("00").TargetAmountForRate, 1)
                        workGenbaKanrihi2("00").Costs += workGenbaKanrihi2(strAreaNum).Costs

                    End If
                Next

                Dim costKyotsuhi4 As New Dictionary(Of String, Decimal)   '範囲毎の金額

                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)
                    costKyotsuhi4.Add(strIndex, 0)
                Next

                For AreaCnt As Integer = 1 To _workAreaCnt
                    Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                    ' Computed for every area without the zero-direct-work check. Example: net
                    ' cost 1200 plus item 2 Costs 150 gives 1350.
                    costKyotsuhi4(strAreaNum) = costJyunKoujihi(strAreaNum) + workGenbaKanrihi2(strAreaNum).Costs
                    costKyotsuhi4("00") += costKyotsuhi4(strAreaNum)
                    Console.WriteLine("工事原価 " & costKyotsuhi4(strAreaNum) & " = " & costJyunKoujihi(strAreaNum) & " + " & workGenbaKanrihi2(strAreaNum).Costs)
                Next

                '経費項目２～５合計（一般管理費の対象額算出のため）

                entGeneralManagementCosts("00").TargetAmountForMoney = 0                      '対象額（摘要）
                ' Both "00" targets are zeroed so that the accumulation below starts fresh. Only
                ' TargetAmountForRate is re-summed later; the money total is kept in
                ' workGenbaKanrihi3("00").
                entGeneralManagementCosts("00").TargetAmountForRate = 0                       '対象額（摘要レート）

                ' Holds each area's general-management money target plus its "00" sum, which is
                ' the total handed to the item 3 split.
                Dim workGenbaKanrihi3 As New Dictionary(Of String, Decimal)   '一般管理費３対象額エリア別


                For index As Integer = 0 To 10
                    Dim strIndex As String = CommonDocumentPrint.ChangeStrings(index, 2)

                    workGenbaKanrihi3.Add(strIndex, 0)

                Next

                '機関区分が 3 が含まれているか場合の一般管理費の計算
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 _
                OrElse (_workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 And _workExpensesBasic("00").WorkKubun = 3) Then

                    ' This block is entered only when the first character of the summary
                    ' order-organ code equals 1 under VB's implicit conversion. An empty code
                    ' makes Substring throw, and the DbException handler does not catch that
                    ' exception.
                    For AreaCnt As Integer = 1 To _workAreaCnt
                        Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                        If _workAllChoku(strAreaNum) = 0 Then
                            '合計直工＝０
                        Else

                            '(2)  １項目目の対象額
                            ReplaceToWork(AreaCnt, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)  'G1

                            entGeneralManagementCosts(strAreaNum).FirstOrChange = 1

                            ' The general-management target uses the area's combined cost, the
                            ' reloaded shared tables and its G2 disposal amount.
                            entGeneralManagementCosts(strAreaNum).TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(
                                                    costKyotsuhi4(strAreaNum),
                                                    _directConstructionCosts,
                                                    _commonTemporaryConstruction,
                                                    costG2Basic(strAreaNum).TargetAmountForMoney
                                                    )

                            entGeneralManagementCosts(strAreaNum).TargetAmountForRate = entGeneralManagementCosts(strAreaNum).TargetAmountForMoney
                            entGeneralManagementCosts("00").TargetAmountForRate += entGeneralManagementCosts(strAreaNum).TargetAmountForRate

                            ' The same amount is mirrored here so that the later guarantee step
                            ' can read per-area and total figures without touching the entities.
                            workGenbaKanrihi3(strAreaNum) = entGeneralManagementCosts(strAreaNum).TargetAmountForMoney
                            workGenbaKanrihi3("00") += workGenbaKanrihi3(strAreaNum)

                            Console.WriteLine("一般管理費の対象額（G15)＝G14-D2-D6+D8+(-E6+E8)+(-D\F2+F6+F8)+G2  " & entGeneralManagementCosts(strAreaNum).TargetAmountForMoney & " = " & costKyotsuhi4(strAreaNum) & " - " & _directConstructionCosts.Item("D2") & " - " & _directConstructionCosts.Item("D6") & " + " & _directConstructionCosts.Item("D8") & " + " & -_commonTemporaryConstruction.Item("E", "6") & " + " & _commonTemporaryConstruction.Item("E", "8") & "  + " & -_commonTemporaryConstruction.Item("F", "2") & " - " & _commonTemporaryConstruction.Item("F", "6") & " + " & _commonTemporaryConstruction.Item("F", "8") & " + " & costG2Basic(strAreaNum).TargetAmountForMoney)

                        End If

                    Next

                End If


                '●契約による保証等に関する法律上の保険料等［範囲（２）の金額］（対象額を指定する）
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 _
                OrElse (_workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 And _workExpensesBasic("00").WorkKubun = 3) Then

                    ' Runs under the same order-organ condition as the block above, so
                    ' workGenbaKanrihi3 is filled before it is read here.
                    For AreaCnt As Integer = 1 To _workAreaCnt
                        Dim strAreaNum = CommonDocumentPrint.ChangeStrings(AreaCnt, 2)

                        If _workAllChoku.Item(strAreaNum) = 0 Then
                            '合計直工＝０
                        Else

                            '費用項目毎の金額（摘要）
                            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), entGeneralManagementCosts(strAreaNum), "3", workGenbaKanrihi3("00"), 1)
                            contractIndemnifyName(strAreaNum) = ""        '契約保証法人名称
                            contractIndemnifyRate(strAreaNum) = 0         '契約保証料率（レート)
                            ' The area's name and rate are reset to empty and zero first, then
                            ' passed to GetHosyohi together with this area's target and the
                            ' connection name. The returned guarantee amount is stored per area.
                            contractIndemnifyCostTargetAmount(strAreaNum) = CommonDocumentPrint.GetHosyohi(_workExpensesBasic("00"), workGenbaKanrihi3(strAreaNum), contractIndemnifyRate(strAreaNum), contractIndemnifyName(strAreaNum), DatabaseConnectionName)
                        End If
                    Next
                    ' The summary slot copies area 01's rate and name. If area 01 was skipped for
                    ' zero direct work, these are whatever the caller's dictionaries held for
                    ' "01"; a missing "01" key throws.
                    contractIndemnifyRate("00") = contractIndemnifyRate("01")
                    contractIndemnifyName("00") = contractIndemnifyName("01")
                End If
            Catch ex As DbException
                ' Only DbException is logged and rethrown here; any other exception leaves the
                ' method without being logged.
                Logger.WriteError(ex)
                Throw ex
            End Try


        End Sub

#End Region

#Region "詳細データ作成"

        ''' <summary>
        ''' 詳細データ作成
        ''' </summary>
        ''' <param name="ent">エンティティ(消費税)</param>
        ''' <param name="data">データテーブル</param>
        ''' <remarks></remarks>
        Private Sub SetMitumoriDetailData(ByVal ent As ConstructionEstimatesEntity, _
                                          ByRef data As DataTable, _
                                          ByVal expensesName As Integer)

            ' The row is created outside Try and is added to the table only after every field is
            ' set, so a failure leaves the table unchanged.
            Dim row As DataRow = data.NewRow()

            Try

                row.Item("Indent") = ent.Indent
                row.Item("Himoku1") = ent.Himoku1
                row.Item("Himoku2") = ent.Himoku2
                row.Item("Volume") = ent.Volume
                row.Item("Tani") = ent.Tani
                row.Item("Kingaku") = ent.Kingaku

                ' An empty correction value is copied to the row unformatted.
                If ent.Hosei = String.Empty Or ent.Hosei.ToString.Length = 0 Then
                Else
                    ' Codes 0, 1, 2, 3, 5 and 10 treat Hosei as a ratio: 0.125 becomes "12.50 %".
                    ' Codes 6, 7 and 13 keep the value unscaled with four decimals: 0.125 becomes
                    ' "0.1250 %". Code 12 keeps it unscaled with two decimals. Any other code
                    ' leaves Hosei untouched, and a non-numeric Hosei makes CDec throw.
                    Select Case expensesName
                        Case 0
                            ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") + " %"
                        Case 1
                            ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") + " %"
                        Case 2
                            ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") + " %"
                        Case 3
                            ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") + " %"
                        Case 5
                            ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") + " %"
                        Case 6
                            ent.Hosei = (CDec(ent.Hosei)).ToString("#0.0000") + " %"
                        Case 7
                            ent.Hosei = (CDec(ent.Hosei)).ToString("#0.0000") + " %"
                        Case 10
                            ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") + " %"
                        Case 12
                            ent.Hosei = (CDec(ent.Hosei).ToString("#0.00")) + " %"
                        Case 13
                            ent.Hosei = (CDec(ent.Hosei)).ToString("#0.0000") + " %"
                    End Select
                End If

                ' ent.Hosei now holds the formatted text instead of the raw number, and that text
                ' is what goes into the row.
                row.Item("Hosei") = ent.Hosei
                row.Item("BaseKingaku") = ent.BaseKingaku
                data.Rows.Add(row)
                ' Console trace of each item's base amount, written after the row is added.
                Console.WriteLine(ent.Himoku1 & " 調査基準価格　=　" & ent.BaseKingaku)

            Catch ex As Exception
                ' Any failure, including a missing column name or a CDec conversion error, is
                ' logged and rethrown.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

#End Region

#Region "フッター情報を設定する"

        ''' <summary>
        ''' フッター情報を設定する
        ''' </summary>
        ''' <param name="data">内訳書データ</param>
        ''' <remarks></remarks>
        Private Sub SetMitumoriDataFooter(ByRef data As DataSet)

            Try
                ' The left footer table takes its name from SetTableName(5) and joins the data set
                ' only when MakeReportDataFooterLeft returns True.
                Dim dtFooterLeft As New DataTable(SetTableName(5))
                If MakeReportDataFooterLeft(dtFooterLeft) = True Then
                    '左側データ定義を追加

                    data.Tables.Add(dtFooterLeft)
                End If

                ' User master data is fetched before the right footer is built and is passed to
                ' its builder.
                Dim dtUser As DataTable = GetUserMasterData()

                '右側データ定義を追加
                Dim dtFooterRight As New DataTable(SetTableName(4))
                ' The right footer, named by SetTableName(4), is added after the left one only if
                ' its builder reports success.
                If MakeReportDataFooterRight(dtFooterRight, dtUser) = True Then
                    data.Tables.Add(dtFooterRight)
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' フッター（右）データ出力
        ''' </summary>
        ''' <param name="data"></param>
        ''' <param name="userdata"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MakeReportDataFooterRight(ByRef data As DataTable, _
                                                   ByVal userdata As DataTable) As Boolean
            Try
                'データテーブルへの項目追加
                data.Columns.Add("font", GetType(String))
                ' The columns are added to the table passed in, so the table must not already
                ' contain these names. A duplicate column name throws, which is caught below and
                ' reported as False.
                data.Columns.Add("fontSize", GetType(String))
                data.Columns.Add("page", GetType(Boolean))
                data.Columns.Add("Tekiyo", GetType(String))

                ' Exactly one row is written, holding the form's FontName and FontSize, page set
                ' to False and an empty Tekiyo.
                Dim row As DataRow = data.NewRow()

                row.Item("font") = FontName
                row.Item("fontSize") = FontSize
                row.Item("page") = False
                row.Item("Tekiyo") = ""

                data.Rows.Add(row)

            Catch ex As Exception
                Logger.WriteError(ex)
                ' Unlike the other methods, errors here are logged and turned into False instead
                ' of rethrown, so SetMitumoriDataFooter leaves the table out and carries on.
                Return False
            End Try
            Return True

        End Function

#End Region

    End Class

End Namespace
