' Builds the miscellaneous-expense total for the cost document from the form's shared cost tables
' (_workAllChoku, _workExpensesBasic, _directConstructionCosts, _commonTemporaryConstruction),
' using their "00" entries. The method fills a chain of DocumentPrintEntity objects in a fixed
' order: disposal targets, the subtotal rate, the 現場環境改善費 rate, site management, then general
' management. Each step adds to a running sum that a later step reads. CommonDocumentPrint does
' the amount and rate calculations, while this code decides which steps run and what each one
' receives. Results leave through the ByRef entGeneralManagementCosts and the three contract
' guarantee parameters.
Imports System.Data.Common
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities


Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "諸経費計"

    ''' <summary>
    ''' 諸経費計の値を取得する
    ''' </summary>
    ''' <param name="contractIndemnifyCostTargetAmount">契約保証費（対象額）</param>
    ''' <param name="contractIndemnifyRate">契約保証費（率）</param>
    ''' <param name="contractIndemnifyName">契約保証費（名称）</param>
    ''' <param name="koujiGenka">工事原価（各工区の工事原価の合計）</param>
    Private Sub GetTotalIpankanrihi(ByRef entGeneralManagementCosts As DocumentPrintEntity,
                                    ByRef contractIndemnifyCostTargetAmount As Decimal,
                                    ByRef contractIndemnifyRate As Decimal,
                                    ByRef contractIndemnifyName As String,
                                    ByVal koujiGenka As Decimal)

        ' Only DbException is caught, logged and rethrown, so other exceptions pass through
        ' without being logged here. A failure partway through can leave the caller's
        ' entGeneralManagementCosts partly filled.
        Try

            Dim subTotalAmout As Decimal
            Dim costAtEndOfPeriod As Decimal
            Dim totalKeijyou As Decimal
            Dim beforeTotalKeijyou As Decimal
            Dim totalKingaku As Decimal

            ' Eleven entries are created, one for each i from 0 to 10, keyed by ChangeStrings(i,
            ' 2). Dictionary.Add throws if two keys came out equal, and only the "00" entry is
            ' read below.
            Dim dicSyokeihiShoukei As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)
            For i As Integer = 0 To 10
                Dim key As String = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim entValue As DocumentPrintEntity = New DocumentPrintEntity
                dicSyokeihiShoukei.Add(key, entValue)
            Next
            '諸経費の対象額
            Dim entgeneralManagementCostSubtotal As DocumentPrintEntity = New DocumentPrintEntity
            ' When the "00" amount is zero, this block and the subtotal and site-management blocks
            ' are skipped. Those entities stay as freshly constructed, so the later sums use
            ' whatever Costs a new entity holds.
            If _workAllChoku("00") <> 0 Then
                dicSyokeihiShoukei("00").TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun,
                                                                                                              _directConstructionCosts,
                                                                                                              _commonTemporaryConstruction)
                entgeneralManagementCostSubtotal.WorkKubun = _workExpensesBasic("00").WorkKubun.ToString
                entgeneralManagementCostSubtotal.TypeNbr = _workExpensesBasic("00").TypeNbr.ToString
                entgeneralManagementCostSubtotal.OrderOrgan = _workExpensesBasic("00").OrderOrgan.ToString
                ' The disposal target computed on the line above is passed in here, so the
                ' dictionary entry must be filled first.
                entgeneralManagementCostSubtotal.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(entgeneralManagementCostSubtotal,
                                                                                                              _directConstructionCosts,
                                                                                                              _commonTemporaryConstruction,
                                                                                                              dicSyokeihiShoukei("00").TargetAmountForMoney)
            End If

            '諸経費の率
            Dim entSubtotal As DocumentPrintEntity = New DocumentPrintEntity
            If _workAllChoku("00") <> 0 Then
                ' The target is the sum of both disposal figures: for example, 1,000 from the
                ' dictionary entry plus 200 from the subtotal entity gives 1,200. That figure
                ' serves as both the money and the rate base, and entSubtotal.Costs is read after
                ' this block as this item's share of the subtotal.
                entSubtotal.TargetAmountForMoney = dicSyokeihiShoukei("00").TargetAmountForMoney + entgeneralManagementCostSubtotal.TargetAmountForMoney
                entSubtotal.TargetAmountForRate = entSubtotal.TargetAmountForMoney
                Call CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), entSubtotal, "1",
                                                          entSubtotal.TargetAmountForRate, 1)
            End If

            '契約保証費の率
            Dim con As DocumentPrintEntity = New DocumentPrintEntity
            ' This gate requires a positive amount, while the other blocks only require a non-zero
            ' one, so a negative "00" amount skips the 現場環境改善費 figures but still runs
            ' the others. ImageUp on the "00" basic record must also be above zero.
            If CLng(_workAllChoku("00")) > 0 AndAlso
               CInt(_workExpensesBasic("00").ImageUp) > 0 Then
                ' Work kind, type number and ordering organ are copied from the "00" basic record
                ' before the target calculation, which receives this entity. FirstOrChange is
                ' fixed to "1" and the water-and-sewage image-up value to 0.
                con.WorkKubun = _workExpensesBasic("00").WorkKubun.ToString
                con.TypeNbr = _workExpensesBasic("00").TypeNbr.ToString
                con.OrderOrgan = _workExpensesBasic("00").OrderOrgan.ToString
                con.FirstOrChange = "1"
                con.ImageUpForWaterAndSewage = 0

                con.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(con,
                                                                                            _directConstructionCosts,
                                                                                            _commonTemporaryConstruction)
                ' The money target doubles as the rate base before CalcExpenseRatio runs with code
                ' "4" against the "00" basic record.
                con.TargetAmountForRate = con.TargetAmountForMoney
                Call CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"),
                                                          con,
                                                          "4",
                                                          con.TargetAmountForRate,
                                                          1)
            Else
                ' Costs is zeroed explicitly so that this item adds nothing to the sum below when
                ' the gate fails.
                con.TargetAmountForRate = 0D
                con.Costs = 0D
            End If

            'NO.16の建設副産物（対象額）
            subTotalAmout = _commonTemporaryConstruction("E", "11") +
                            _commonTemporaryConstruction("F", "11") +
                            entSubtotal.Costs + con.Costs

            ' subTotalAmout, built just above, is the E and F "11" cells of the common temporary
            ' table plus the two Costs values, for example 300 + 100 + 50 + 0 = 450. Only report
            ' kind 2 passes it to CulcBaseKingaku, with kind 1. totalKeijyou then adds the D11
            ' direct cost, read through its string form, for example 5,000 + 450 = 5,450.
            If _reportKbn = 2 Then
                Call CulcBaseKingaku(1, subTotalAmout, costAtEndOfPeriod, beforeTotalKeijyou)
            End If

            '合計
            totalKeijyou = Convert.ToDecimal(_directConstructionCosts("D11").ToString) + subTotalAmout

            '諸経費計
            Dim entProspectiveCost As DocumentPrintEntity = New DocumentPrintEntity
            If _workAllChoku("00") <> 0 Then

                '時限的措置のため動荒表示か判定
                entProspectiveCost.FirstOrChange = "1"
                Dim prospectiveCostAtEndOfPeriod As Decimal
                Dim prospectiveBeforeTotalKeijyou As Decimal
                Dim displayText As String = Nothing
                ' totalKeijyou must already be computed here, because it is the base handed to
                ' Genbakanritaisyogaku together with the subtotal target. displayText starts as
                ' Nothing.
                entProspectiveCost.TargetAmountForMoney =
                    CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun,
                                                             entgeneralManagementCostSubtotal.TargetAmountForMoney,
                                                             totalKeijyou,
                                                             _directConstructionCosts,
                                                             _commonTemporaryConstruction,
                                                             displayText)
                ' The returned target becomes the rate base for CalcExpenseRatio with code "2".
                ' entProspectiveCost.Costs then joins totalKeijyou in the amount total that
                ' follows.
                entProspectiveCost.TargetAmountForRate = entProspectiveCost.TargetAmountForMoney
                Call CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), entProspectiveCost, "2",
                                                          entProspectiveCost.TargetAmountForRate, 1)

                If _reportKbn = 2 Then
                    ' For report kind 2 the site-management cost goes to CulcBaseKingaku with kind
                    ' 3, writing into locals that exist only inside this block.
                    Call CulcBaseKingaku(3, entProspectiveCost.Costs, prospectiveCostAtEndOfPeriod, prospectiveBeforeTotalKeijyou)
                End If
            End If

            '金額合計
            totalKingaku =
               totalKeijyou + entProspectiveCost.Costs


            '一般管理費の対象額
            entGeneralManagementCosts.FirstOrChange = "1"
            ' 点在見積書（一般管理費のみ合併）: 共通仮設費・現場管理費は工区ごとに算出するため、一般管理費の
            ' 対象額は各工区の工事原価の合計（koujiGenka）から求める。以前は合併額で率を取り直した
            ' totalKingaku を使い、印刷する工事原価と食い違っていた（一般管理費・契約保証費がずれた）。
            entGeneralManagementCosts.TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(koujiGenka,
                                                                                                                 _directConstructionCosts,
                                                                                                                 _commonTemporaryConstruction,
                                                                                                                 entgeneralManagementCostSubtotal.
                                                                                                                 TargetAmountForMoney)
            '一般管理費の率
            entGeneralManagementCosts.TargetAmountForRate = entGeneralManagementCosts.TargetAmountForMoney
            ' Each CalcExpenseRatio call passes its own code: "1" for the miscellaneous subtotal,
            ' "4" for 現場環境改善費, "2" for site management and "3" here.
            Call CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), entGeneralManagementCosts, "3",
                                                      entGeneralManagementCosts.TargetAmountForRate,
                                                      1)

            '契約保証費の率
            contractIndemnifyCostTargetAmount =
                CommonDocumentPrint.GetHosyohi(_workExpensesBasic("00"), entGeneralManagementCosts.TargetAmountForMoney,
                                               contractIndemnifyRate, contractIndemnifyName, DatabaseConnectionName)

        Catch exDb As DbException
            ' The error is written to the log before the rethrow, so the caller receives the same
            ' DbException already logged.
            Logger.WriteError(exDb)

            Throw exDb
        End Try
    End Sub

#End Region

End Class
End Namespace
