' Computes the general management cost figures by running a chain of cost stages: disposal cost,
' common temporary works, image-up costs, site management and then general management. Each
' stage's target amount is built from the results of the stages before it. Each stage goes through
' CalcExpenseRatio with its own code ("1", "4", "2", "3"), and its Costs then feed the next sum.
' Every stage reads the class fields _workAllChoku, _workExpensesBasic, _directConstructionCosts
' and _commonTemporaryConstruction at key "00", so they must be filled before the call. The caller
' gets the filled entity back, along with the contract guarantee values passed on to GetHosyohi
' through ByRef parameters.
Option Explicit On

Imports System.Data.Common
Imports Evdadex
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Forms
Imports Evdadex.DocumentPrint.DataAccess
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard
Imports Tortalix.Standard.Commands
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Entities
Imports Tortalix.Standard.Forms.DetailForms
Imports XC = Evdadex.Common.CommonConst
Imports XE = Evdadex.Common.CommonEnum
Imports XF = Evdadex.DocumentPrint.CommonFunc
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Messages
Imports Tortalix.Standard.Logging

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    '単価工事工種別直接明細部費目データ

    ''' <summary>
    ''' 一般管理費等計算処理
    ''' </summary>
    ''' <param name="entGeneralManagementCosts">一般管理費等計算項目</param>
    ''' <param name="contractIndemnifyCostTargetAmount">契約保証費相当額</param>
    ''' <param name="contractIndemnifyRate">契約保証費相当額</param>
    ''' <param name="contractIndemnifyName">契約保証費相当名</param>
    Private Sub GetTotalIpankanrihi(ByRef entGeneralManagementCosts As DocumentPrintEntity, ByRef contractIndemnifyCostTargetAmount As Decimal,
                                    ByRef contractIndemnifyRate As Decimal, ByRef contractIndemnifyName As String)
        Try
            ' Eleven empty entities are stored under keys built by ChangeStrings, but only the
            ' "00" entry is read below, where it holds the common temporary target amount.
            Dim dicTempTaisyogaku As New Dictionary(Of String, DocumentPrintEntity)
            For i As Integer = 0 To 10
                Dim inx As String = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim entTemp As New DocumentPrintEntity
                dicTempTaisyogaku.Add(inx, entTemp)
            Next
            '0.一般管理費対象額_1
            Dim ent2 As New DocumentPrintEntity
            ' Disposal costs are computed only when the "00" work amount is nonzero; otherwise
            ' ent2 stays as newly created and later sums take its unchanged TargetAmountForMoney.
            If _workAllChoku("00") <> 0 Then
                dicTempTaisyogaku("00").TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCosts, _commonTemporaryConstruction)
                ' The work kind, type number and ordering body are copied from the "00" basic row
                ' onto ent2, because CalcDisposalCosts receives the entity itself.
                ent2.WorkKubun = _workExpensesBasic("00").WorkKubun.ToString()
                ent2.TypeNbr = _workExpensesBasic("00").TypeNbr.ToString()
                ent2.OrderOrgan = _workExpensesBasic("00").OrderOrgan.ToString()
                ent2.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(ent2, _directConstructionCosts, _commonTemporaryConstruction, dicTempTaisyogaku("00").TargetAmountForMoney)
            End If
            '2.共通仮設工事対象額_1
            Dim ent4 As New DocumentPrintEntity
            If _workAllChoku("00") <> 0 Then
                ' The target is the common temporary base plus the disposal costs, for example
                ' 1,000,000 + 50,000 = 1,050,000, and the same figure becomes the rate base.
                ent4.TargetAmountForMoney = dicTempTaisyogaku("00").TargetAmountForMoney + ent2.TargetAmountForMoney
                ent4.TargetAmountForRate = ent4.TargetAmountForMoney
                ' Code "1" is passed for this stage, and the ent4.Costs it yields is summed into
                ' the item 12 base below.
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), ent4, "1", ent4.TargetAmountForRate, 1)
            End If

            '3.共通仮設費_1
            Dim ent5 As New DocumentPrintEntity
            ' Unlike the other guards, this one needs a strictly positive work amount and an
            ' ImageUp value above zero, so a negative amount skips the image-up stage.
            If CLng(_workAllChoku("00")) > 0 AndAlso CInt(_workExpensesBasic("00").ImageUp) > 0 Then
                ent5.WorkKubun = _workExpensesBasic("00").WorkKubun.ToString()
                ent5.TypeNbr = _workExpensesBasic("00").TypeNbr.ToString()
                ent5.OrderOrgan = _workExpensesBasic("00").OrderOrgan.ToString()
                ent5.FirstOrChange = 1
                ent5.ImageUpForWaterAndSewage = 0
                ent5.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(ent5, _directConstructionCosts, _commonTemporaryConstruction)
                ent5.TargetAmountForRate = ent5.TargetAmountForMoney
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), ent5, "4", ent5.TargetAmountForRate, 1)
            Else
                ' Zeroing Costs keeps the image-up share out of the sum below when this stage does
                ' not apply.
                ent5.TargetAmountForRate = 0
                ent5.Costs = 0
            End If
            '4.一般管理費対象額_2
            '項目12の計算
            Dim investigateCmaterialsTaisyogaku2 As Decimal = _commonTemporaryConstruction("E", "11") + _commonTemporaryConstruction("F", "11") + ent4.Costs + ent5.Costs
            Dim constructionManagerCostsRate As Decimal = 0
            Dim constructionManagerCostsCost As Decimal = 0
            If _reportKbn = 2 Then
                CulcBaseKingaku(1, investigateCmaterialsTaisyogaku2, constructionManagerCostsRate, constructionManagerCostsCost)
            End If
            ' D11 is turned into text and then parsed as a Decimal, so a non-numeric value throws
            ' here, and that error is not caught by the DbException handler.
            Dim contractIndemnifyCostTargetAmount2 As Decimal = Convert.ToDecimal(_directConstructionCosts("D11").ToString()) + investigateCmaterialsTaisyogaku2
            '5.現場管理費_1_3
            Dim ent7 As New DocumentPrintEntity
            If _workAllChoku("00") <> 0 Then
                ' The site management target is derived from the disposal amount and the contract
                ' target built so far.
                ent7.FirstOrChange = 1
                'ブロックの請負対象額計算
                ent7.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun, ent2.TargetAmountForMoney,
                                                                                     contractIndemnifyCostTargetAmount2, _directConstructionCosts, _commonTemporaryConstruction, Nothing)
                'ブロックの請負対象額×回数＝率
                ent7.TargetAmountForRate = ent7.TargetAmountForMoney
                ' Code "2" is passed for site management, and its Costs are added to the contract
                ' target next.
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), ent7, "2", ent7.TargetAmountForRate, 1)
                Dim constructionManagerCostsRate2 As Decimal = 0
                Dim constructionManagerCostsCost2 As Decimal = 0
                If _reportKbn = 2 Then
                    CulcBaseKingaku(3, ent7.Costs, constructionManagerCostsRate2, constructionManagerCostsCost2)
                End If
            End If
            '7.契約保証費相当額_4
            Dim contractIndemnifyCostTargetAmount3 As Decimal = contractIndemnifyCostTargetAmount2 + ent7.Costs

            '一般管理費対象額_4
            entGeneralManagementCosts.FirstOrChange = 1
            'ブロックの請負対象額計算
            entGeneralManagementCosts.TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(contractIndemnifyCostTargetAmount3, _directConstructionCosts, _commonTemporaryConstruction, ent2.TargetAmountForMoney)
            'ブロックの請負対象額×回数＝率
            entGeneralManagementCosts.TargetAmountForRate = entGeneralManagementCosts.TargetAmountForMoney
            ' The general management target and its ratio (code "3") are computed even when the
            ' "00" work amount is zero, unlike the earlier stages.
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), entGeneralManagementCosts, "3", entGeneralManagementCosts.TargetAmountForRate, 1)
            '一般管理費等計算項目
            contractIndemnifyCostTargetAmount = CommonDocumentPrint.GetHosyohi(_workExpensesBasic("00"), entGeneralManagementCosts.TargetAmountForMoney, contractIndemnifyRate, contractIndemnifyName, Me.DatabaseConnectionName)
        Catch ex As DbException
            ' Only database exceptions are logged before being rethrown; any other exception
            ' leaves the method without a log entry.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
End Class
End Namespace
