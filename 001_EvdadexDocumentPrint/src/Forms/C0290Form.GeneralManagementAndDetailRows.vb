' Computes general management costs and builds breakdown-statement detail rows with their rounding
' codes for the C0290Form print. GetTotalIpankanrihi runs one three-stage calculation for the T2,
' S1 and T1 data sets. It scales S1's cost by _rakusatuRate to get T1's, spreads T1 to T2 by
' target amount and rate, and returns both cost and target pairs through ByRef parameters.
' SetUchiwakeDataColumn lays out the table columns, and EditUchiwakeDetailData copies one DataRow
' into a ConstructionDetailEntity. SetRoundCodeDetailData then sets that entity's RoundCode from
' the SyubetsuNbr and TaiwaKumiawase that editing filled.
Imports System.Data.Common

Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.Forms
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation.OriginalFunctions

Imports Tortalix.Standard
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " 定数・変数定義 "
    '初期処理値
    '工事原価内訳書(直接工事費)
    '縦方向  = 費目
    '横方向  = 地区データのキー  

    '工事原価内訳書(共通仮設費・管理部門経費）
    '縦方向  = 金額(E)
    '横方向  = 管理部門経費名称

    '工事原価内訳書（展開処分費）
    '縦方向  =
    '        1:使用する
    '        2:上記(1)以外
    '横方向  = 内訳書再表示コード

    '工事原価内訳書（展開処分費）
    '縦方向  =
    '        1:再委託区分が「1:自社施工含む」 かつ 対象区分が「1：自社」の場合のみ「1:使用する」
    '                                                 上記以外の場合は「2：上記（１）以外」
    '        2:上記(1)以外
    '横方向  = 内訳書再表示コード
    '落札率

    '費目別基本マスタ

    '全直（作業員経費以外）
#End Region

    ''' <summary>
    ''' Fills the four ByRef outputs: the ...1 pair with T1's final target amount and cost, the ...2
    ''' pair with T2's. Each stage (G1, G4, G1G2, final) gives T2, S1 and T1 a target amount and a
    ''' CalcExpenseRatio call. T1's cost is then replaced by Int(S1 cost × _rakusatuRate), and T2's
    ''' is derived from T1's. Later stages build on earlier ones, since the G1 and G4 costs go into
    ''' the per-set totals used by G1G2 and the final stage.
    ''' </summary>
    Private Sub GetTotalIpankanrihi(ByRef entGeneralManagementCosts1 As Decimal, ByRef entGeneralManagementCosts2 As Decimal,
                                    ByRef entGeneralManagementCostTargetAmount1 As Decimal, ByRef entGeneralManagementCostTargetAmount2 As Decimal)
        Try
            '一括計上用
            Dim entTotalConT1 As New DocumentPrintEntity
            Dim entTotalConT2 As New DocumentPrintEntity
            Dim entTotalConS1 As New DocumentPrintEntity

            ' Single key used for every _workExpensesBasic and _workAllChoku lookup in this
            ' method, so all three data sets share one _workExpensesBasic entry.
            Dim totalCode As String = "00"   '合計扱い

            ' These three entities hold the disposal amounts of T1, T2 and S1, and their
            ' TargetAmountForMoney is passed again to the G1G2 and final stages.
            Dim entTotalT1ToP As New DocumentPrintEntity
            Dim tokenteT2 As New DocumentPrintEntity
            Dim entTotalToP As New DocumentPrintEntity

            '合計一般管理費計T2
            Dim entTotalSumT2G1G3 As New DocumentPrintEntity
            '合計一般管理費計T1
            Dim entTotalSumT1G1G3 As New DocumentPrintEntity
            '合計一般管理費計S1
            Dim entTotalSumS1G1G3 As New DocumentPrintEntity

            'T2一括計上の算出
            Call ReplaceToWork(0, _directConstructionCostsT2, _commonTemporaryConstructionT2, _workAllChokuT2, _dispExpensesDirectT2, _dispExpensesCommonT2)
            ' T2's G1 base amount, computed from the T2 direct and common temporary tables and the
            ' work kind in _initData, the same tables ReplaceToWork was just given.
            entTotalConT2.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCostsT2, _commonTemporaryConstructionT2)

            tokenteT2.OrderOrgan = _initData.OrderOrgan
            tokenteT2.WorkKubun = _initData.WorkKubun
            ' tokenteT2 gets the order organ and work kind first because CalcDisposalCosts
            ' receives the entity itself along with the G1 amount.
            tokenteT2.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(tokenteT2, _directConstructionCostsT2, _commonTemporaryConstructionT2, entTotalConT2.TargetAmountForMoney)

            ' Writes the two T2 amounts to standard output; nothing reads it back.
            Console.WriteLine("(標) G1:" & entTotalConT2.TargetAmountForMoney & "G2:" & tokenteT2.TargetAmountForMoney)

            ' The G1 rate base is the sum of the two amounts, e.g. 800,000 + 50,000 = 850,000, and
            ' the same figure is used as the rate target.
            entTotalSumT2G1G3.TargetAmountForMoney = entTotalConT2.TargetAmountForMoney + tokenteT2.TargetAmountForMoney
            entTotalSumT2G1G3.TargetAmountForRate = entTotalSumT2G1G3.TargetAmountForMoney
            ' FirstOrChange is 2 for T2 and 1 for S1 and T1 on every CalcExpenseRatio call in this
            ' method; because the "00" entry is shared, it is set again right before each call.
            _workExpensesBasic(totalCode).FirstOrChange = 2
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), entTotalSumT2G1G3, "1", entTotalSumT2G1G3.TargetAmountForRate, 0)

            'S1の算出準備
            Call ReplaceToWork(0, _directConstructionCostsS1, _commonTemporaryConstructionS1, _workAllChokuS1, _dispExpensesDirectS1, _dispExpensesCommonS1)
            ' S1 is computed before T1 because T1's cost at every stage is taken from S1's, not
            ' from T1's own CalcExpenseRatio result.
            entTotalConS1.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCostsS1, _commonTemporaryConstructionS1)
            entTotalToP.OrderOrgan = _initData.OrderOrgan
            entTotalToP.WorkKubun = _initData.WorkKubun
            entTotalToP.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(entTotalToP, _directConstructionCostsS1, _commonTemporaryConstructionS1, entTotalConS1.TargetAmountForMoney)

            Console.WriteLine("(標) G1:" & entTotalConS1.TargetAmountForMoney & "G2:" & entTotalToP.TargetAmountForMoney)


            entTotalSumS1G1G3.TargetAmountForMoney = entTotalConS1.TargetAmountForMoney + entTotalToP.TargetAmountForMoney
            entTotalSumS1G1G3.TargetAmountForRate = entTotalSumS1G1G3.TargetAmountForMoney
            _workExpensesBasic(totalCode).FirstOrChange = 1
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), entTotalSumS1G1G3, "1", entTotalSumS1G1G3.TargetAmountForRate, 0)


            'T1一括計上の算出
            Call ReplaceToWork(0, _directConstructionCostsT1, _commonTemporaryConstructionT1, _workAllChokuT1, _dispExpensesDirectT1, _dispExpensesCommonT1)
            entTotalConT1.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCostsT1, _commonTemporaryConstructionT1)
            entTotalT1ToP.OrderOrgan = _initData.OrderOrgan
            entTotalT1ToP.WorkKubun = _initData.WorkKubun
            entTotalT1ToP.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(entTotalT1ToP, _directConstructionCostsT1, _commonTemporaryConstructionT1, entTotalConT1.TargetAmountForMoney)

            Console.WriteLine("(標) G1:" & entTotalConT1.TargetAmountForMoney & "G2:" & entTotalT1ToP.TargetAmountForMoney)

            entTotalSumT1G1G3.TargetAmountForMoney = entTotalConT1.TargetAmountForMoney + entTotalT1ToP.TargetAmountForMoney
            entTotalSumT1G1G3.TargetAmountForRate = entTotalSumT1G1G3.TargetAmountForMoney
            _workExpensesBasic(totalCode).FirstOrChange = 1
            ' T1 still goes through CalcExpenseRatio although its Costs is replaced next; the T2
            ' proportion reads T1's target amount and RateAssignment.
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), entTotalSumT1G1G3, "1", entTotalSumT1G1G3.TargetAmountForRate, 0)

            ' Int floors the product, e.g. S1 Costs 123,457 × 0.95 = 117,284.15 gives 117,284. T2
            ' then takes T1's cost in proportion to target amounts and rate assignments, e.g.
            ' 1,000,000 × 117,284 / 900,000 = 130,315.56, × 8 / 10 = 104,252.44, which is handed
            ' to TC with 1.
            entTotalSumT1G1G3.Costs = Int(entTotalSumS1G1G3.Costs * _rakusatuRate)

            'T2区分(G1)の算出（切り捨て）
            entTotalSumT2G1G3.Costs = TC((entTotalSumT2G1G3.TargetAmountForMoney * entTotalSumT1G1G3.Costs / entTotalSumT1G1G3.TargetAmountForMoney) *
                                            entTotalSumT2G1G3.RateAssignment / entTotalSumT1G1G3.RateAssignment, 1)

            'T2区分(G4)の算出（切り捨て）
            Dim tokenteT2G4 As New DocumentPrintEntity
            Dim tokenteT1G4 As New DocumentPrintEntity
            Dim tokenteS1G4 As New DocumentPrintEntity

            ' G4 repeats the G1 pattern with CalcImageUpCostsTargetAmount as the base and "4" as
            ' the type; no disposal amount is added to it.
            tokenteT2G4.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(tokenteT2G4, _directConstructionCostsT2, _commonTemporaryConstructionT2)
            tokenteT2G4.TargetAmountForRate = tokenteT2G4.TargetAmountForMoney
            _workExpensesBasic(totalCode).FirstOrChange = 2
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), tokenteT2G4, "4", tokenteT2G4.TargetAmountForRate, 0)

            tokenteS1G4.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(tokenteS1G4, _directConstructionCostsS1, _commonTemporaryConstructionS1)
            tokenteS1G4.TargetAmountForRate = tokenteS1G4.TargetAmountForMoney
            _workExpensesBasic(totalCode).FirstOrChange = 1
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), tokenteS1G4, "4", tokenteS1G4.TargetAmountForRate, 0)


            tokenteT1G4.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(tokenteT1G4, _directConstructionCostsT1, _commonTemporaryConstructionT1)
            tokenteT1G4.TargetAmountForRate = tokenteT1G4.TargetAmountForMoney
            _workExpensesBasic(totalCode).FirstOrChange = 1
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), tokenteT1G4, "4", tokenteT1G4.TargetAmountForRate, 0)

            ' As in G1, T1's G4 cost is S1's scaled and floored, and T2's is derived from it on
            ' the next line.
            tokenteT1G4.Costs = Int(tokenteS1G4.Costs * _rakusatuRate)

            tokenteT2G4.Costs = TC((tokenteT2G4.TargetAmountForMoney * tokenteT1G4.Costs / tokenteT1G4.TargetAmountForMoney) *
                                            tokenteT2G4.RateAssignment / tokenteT1G4.RateAssignment, 1)

            '合計の計算
            Dim totalT2 As Decimal = 0
            Dim totalT1 As Decimal = 0
            Dim totalS1 As Decimal = 0

            'T2商品合計
            'ア）「T2一括計上(D)」の金額＋「T2共通仮設(D)」の金額＋「T2区分(G1)」の金額＋「T2区分(G4)」の金額
            totalT2 = _commonTemporaryConstructionT2("E", "11") + _commonTemporaryConstructionT2("F", "11") + entTotalSumT2G1G3.Costs + tokenteT2G4.Costs

            'T1商品合計
            'ア）「T1一括計上(D)」の金額＋「T1共通仮設(D)」の金額＋「T1区分(G1)」の金額＋「T1区分(G4)」の金額
            totalT1 = _commonTemporaryConstructionT1("E", "11") + _commonTemporaryConstructionT1("F", "11") + entTotalSumT1G1G3.Costs + tokenteT1G4.Costs

            'S１商品合計
            'ア）「S１一括計上(D)」の金額＋「S１共通仮設(D)」の金額＋「S１区分(G1)」の金額＋「S１区分(G4)」の金額
            totalS1 = _commonTemporaryConstructionS1("E", "11") + _commonTemporaryConstructionS1("F", "11") + entTotalSumS1G1G3.Costs + tokenteS1G4.Costs

            '工事費(品)
            'T2全直金額
            Dim sumT2 As Decimal = 0
            'T1全直金額
            Dim sumT1 As Decimal = 0
            'S1全直金額
            Dim sumS1 As Decimal = 0

            '現場管理費T2計
            sumT2 = Convert.ToDecimal(_workAllChokuT2(totalCode).ToString) + totalT2

            '現場管理費T1計
            sumT1 = Convert.ToDecimal(_workAllChokuT1(totalCode).ToString) + totalT1

            '現場管理費S1計
            sumS1 = Convert.ToDecimal(_workAllChokuS1(totalCode).ToString) + totalS1

            '地区計T2一般管理費G1(品)
            Dim tokenteT2G1G2 As New DocumentPrintEntity
            '地区計T1一般管理費G1(品)
            Dim tokenteT1G1G2 As New DocumentPrintEntity
            '地区計S1一般管理費G1(品)
            Dim tokenteS1G1G2 As New DocumentPrintEntity
            '地区計T2一般管理費G1(品)
            tokenteT2G1G2.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(totalCode, tokenteT2.TargetAmountForMoney, sumT2,
                                                                                          _directConstructionCostsT2, _commonTemporaryConstructionT2, Nothing)
            ' The base just computed uses tokenteT2's disposal amount and sumT2, which is T2's
            ' all-direct amount plus its E and F entries at "11" and its G1 and G4 costs, so those
            ' stages must already be done.
            tokenteT2G1G2.TargetAmountForRate = tokenteT2G1G2.TargetAmountForMoney
            _workExpensesBasic(totalCode).FirstOrChange = 2
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), tokenteT2G1G2, "2", tokenteT2G1G2.TargetAmountForRate, 0)

            '地区計S1一般管理費G1(品)
            tokenteS1G1G2.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(totalCode, entTotalToP.TargetAmountForMoney, sumS1,
                                                                                          _directConstructionCostsS1, _commonTemporaryConstructionS1, Nothing)
            tokenteS1G1G2.TargetAmountForRate = tokenteS1G1G2.TargetAmountForMoney
            _workExpensesBasic(totalCode).FirstOrChange = 1
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), tokenteS1G1G2, "2", tokenteS1G1G2.TargetAmountForRate, 0)

            '地区計T1一般管理費G1(品)
            tokenteT1G1G2.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(totalCode, entTotalT1ToP.TargetAmountForMoney, sumT1,
                                                                                          _directConstructionCostsT1, _commonTemporaryConstructionT1, Nothing)
            tokenteT1G1G2.TargetAmountForRate = tokenteT1G1G2.TargetAmountForMoney
            _workExpensesBasic(totalCode).FirstOrChange = 1
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), tokenteT1G1G2, "2", tokenteT1G1G2.TargetAmountForRate, 0)

            '地区計T1一般管理費G1(品)
            tokenteT1G1G2.Costs = Int(tokenteS1G1G2.Costs * _rakusatuRate)

            '地区計T2一般管理費G1(品)
            tokenteT2G1G2.Costs = TC((tokenteT2G1G2.TargetAmountForMoney * tokenteT1G1G2.Costs / tokenteT1G1G2.TargetAmountForMoney) *
                                            tokenteT2G1G2.RateAssignment / tokenteT1G1G2.RateAssignment, 1)

            'T2工事費(品)
            '		現場管理費(品)T2(F)		＋	地区計(品)T2一般管理費(G1)
            Dim totalT2G1G2 As Decimal = sumT2 + tokenteT2G1G2.Costs

            'T1工事費(品)
            '		現場管理費(品)T1(F)		＋	地区計(品)T1一般管理費(G1)
            Dim totalT1G1G2 As Decimal = sumT1 + tokenteT1G1G2.Costs

            'S1工事費(品)
            '		現場管理費(品)S1(F)		＋	地区計(品)S1一般管理費(G1)
            Dim totalS1G1G2 As Decimal = sumS1 + tokenteS1G1G2.Costs

            '合計一般管理費(品)
            Dim entTotalSumT2G1G3G4 As New DocumentPrintEntity
            Dim entTotalSumT1G1G3G4 As New DocumentPrintEntity
            Dim entTotalSumS1G1G3G4 As New DocumentPrintEntity

            '合計S1一般管理費率の計算
            entTotalSumS1G1G3G4.TargetAmountForMoney = CalcGeneralManagementCostAmount(totalS1G1G2, _directConstructionCostsS1, _commonTemporaryConstructionS1, entTotalToP.TargetAmountForMoney)
            ' The final base comes from S1's construction total (sumS1 plus its G1G2 cost) and
            ' S1's disposal amount.
            entTotalSumS1G1G3G4.TargetAmountForRate = entTotalSumS1G1G3G4.TargetAmountForMoney

            ' The final stage runs S1 first because output cost 1 is S1's final cost scaled by
            ' _rakusatuRate.
            _workExpensesBasic(totalCode).FirstOrChange = 1
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), entTotalSumS1G1G3G4, "3", entTotalSumS1G1G3G4.TargetAmountForRate, 0)

            '合計T1一般管理費率の計算
            entTotalSumT1G1G3G4.TargetAmountForMoney = CalcGeneralManagementCostAmount(totalT1G1G2, _directConstructionCostsT1, _commonTemporaryConstructionT1, entTotalT1ToP.TargetAmountForMoney)
            entTotalSumT1G1G3G4.TargetAmountForRate = entTotalSumT1G1G3G4.TargetAmountForMoney
            ' Output target 1 is T1's target amount and is also passed as the rate target. It
            ' later divides the T2 proportion, so a zero here makes that Decimal division throw
            ' DivideByZeroException, which the DbException handler does not catch.
            entGeneralManagementCostTargetAmount1 = entTotalSumT1G1G3G4.TargetAmountForRate
            _workExpensesBasic(totalCode).FirstOrChange = 1
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), entTotalSumT1G1G3G4, "3", entGeneralManagementCostTargetAmount1, 0)


            ' Output cost 1 comes from S1's final cost, not from the Costs that CalcExpenseRatio
            ' gave the T1 entity, e.g. 2,000,000 × 0.95 = 1,900,000.
            entGeneralManagementCosts1 = Int(entTotalSumS1G1G3G4.Costs * _rakusatuRate)

            '合計T2一般管理費率の計算
            entTotalSumT2G1G3G4.TargetAmountForMoney = CalcGeneralManagementCostAmount(totalT2G1G2, _directConstructionCostsT2, _commonTemporaryConstructionT2, tokenteT2.TargetAmountForMoney)
            entTotalSumT2G1G3G4.TargetAmountForRate = entTotalSumT2G1G3G4.TargetAmountForMoney
            ' Output target 2 is set before CalcExpenseRatio so the call receives it as the rate
            ' target.
            entGeneralManagementCostTargetAmount2 = entTotalSumT2G1G3G4.TargetAmountForRate
            _workExpensesBasic(totalCode).FirstOrChange = 2
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(totalCode), entTotalSumT2G1G3G4, "3", entGeneralManagementCostTargetAmount2, 0)

            '一般管理費合計T2	（切り捨て）

            entGeneralManagementCosts2 = TC((entGeneralManagementCostTargetAmount2 * entGeneralManagementCosts1 / entGeneralManagementCostTargetAmount1) *
                                            entTotalSumT2G1G3G4.RateAssignment / entTotalSumT1G1G3G4.RateAssignment, 1)


        Catch ex As DbException
            ' Only database exceptions are logged here; any other exception propagates without
            ' being logged by this method.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 内訳書データの列を追加する
    ''' </summary>
    ''' <param name="data">DBデータ</param>
    ''' <remarks></remarks>
    Private Sub SetUchiwakeDataColumn(ByRef data As DataTable)

        Try

            ' Columns.Add throws DuplicateNameException when a name already exists, so this must
            ' run once on a table that has none of these columns.
            data.Columns.Add("WorkArea", GetType(String))
            data.Columns.Add("Indent", GetType(String))
            ' Nbr, KousyuNbr, the flag and RoundCode are Integer and the two sums are Decimal;
            ' volumes, prices and amounts are text columns.
            data.Columns.Add("Nbr", GetType(Integer))
            data.Columns.Add("KousyuNbr", GetType(Integer))
            data.Columns.Add("Himoku1", GetType(String))
            data.Columns.Add("Himoku2", GetType(String))
            data.Columns.Add("Himoku3", GetType(String))
            data.Columns.Add("Volume1", GetType(String))
            data.Columns.Add("Tani", GetType(String))
            data.Columns.Add("Tanka1", GetType(String))
            data.Columns.Add("Kingaku1", GetType(String))
            data.Columns.Add("SumKingaku1", GetType(Decimal))
            data.Columns.Add("Volume2", GetType(String))
            data.Columns.Add("Tanka2", GetType(String))
            data.Columns.Add("Kingaku2", GetType(String))
            data.Columns.Add("SumKingaku2", GetType(Decimal))
            data.Columns.Add("KeihiKbn", GetType(String))
            data.Columns.Add("SyubetsuNbr", GetType(String))
            data.Columns.Add("TaiwaKumiawase", GetType(String))
            data.Columns.Add("BreakdownDetailDataFlag", GetType(Integer))
            ' Rows added without a value get 0 for this flag.
            data.Columns("BreakdownDetailDataFlag").DefaultValue = 0
            data.Columns.Add("RoundCode", GetType(Integer))
            ' Rows added without a RoundCode get RoundCodeDivisions.Round, the same value
            ' SetRoundCodeDetailData falls back to.
            data.Columns("RoundCode").DefaultValue = Evdadex.Common.RoundCodeDivisions.Round
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' 内訳書明細のデータを編集する
    ''' </summary>
    Private Sub EditUchiwakeDetailData(ByVal row As DataRow, ByRef ent As ConstructionDetailEntity, ByVal areaCnt As Integer)

        Try

            ' kousyu_nbr is parsed as a Double, so text such as "6.0" also takes this branch,
            ' while a missing or non-numeric value throws and is logged and rethrown. Only kind 6
            ' keeps the unit prices and the KeihiKbn, SyubetsuNbr and TaiwaKumiawase codes.
            If CType(row("kousyu_nbr").ToString, Double) = 6 Then
                ' Indent keeps the raw text of kousyu_nbr, while KousyuNbr holds its Integer
                ' conversion.
                ent.Indent = row("kousyu_nbr").ToString
                ent.Nbr = CType(row("nbr").ToString, Integer)
                ent.KousyuNbr = CType(row("kousyu_nbr").ToString, Integer)
                ent.Himoku1 = row("meisyo").ToString

                ent.Himoku2 = row("kikaku").ToString
                ent.Himoku3 = row("tekiyo1").ToString
                ent.Tani = row("tani_name").ToString
                ent.KeihiKbn = row("keihi_kbn").ToString
                ' These two codes are what SetRoundCodeDetailData filters the title table by.
                ent.SyubetsuNbr = row("syubetsu_nbr").ToString
                ent.TaiwaKumiawase = row("taiwa_kumiawase").ToString

                ent.Volume1 = row("suryo1").ToString
                ent.Tanka1 = row("tanka").ToString
                ' Converting the amount text to Long rounds to the nearest even whole number
                ' ("1234.5" gives 1234, "1235.5" gives 1236). It throws for text that is not a
                ' number.
                ent.Kingaku1 = CType(row("kingaku").ToString, Long).ToString()
                ent.Volume2 = row("suryo2").ToString
                ent.Tanka2 = row("tanka2").ToString
                ent.Kingaku2 = CType(row("kingaku2").ToString, Long).ToString()

            Else
                ' For every other kind the prices and the three codes are cleared, so only kind-6
                ' rows carry the codes SetRoundCodeDetailData filters by.
                ent.Indent = row("kousyu_nbr").ToString
                ent.Nbr = CType(row("nbr").ToString, Integer)
                ent.KousyuNbr = CType(row("kousyu_nbr").ToString, Integer)
                ent.Himoku1 = row("meisyo").ToString
                ' The order organ is read from the _workExpensesBasic entry whose key
                ' CommonDocumentPrint.ChangeStrings builds from areaCnt. For organ "01", every
                ' occurrence of 一括計上価格 in the name becomes 業務委託料.
                If _workExpensesBasic(CommonDocumentPrint.ChangeStrings(areaCnt, 2)).OrderOrgan.ToString() = "01" Then
                    ent.Himoku1 = Replace(ent.Himoku1, "一括計上価格", "業務委託料")
                End If
                ent.Himoku2 = row("kikaku").ToString
                ent.Himoku3 = row("tekiyo1").ToString
                ent.Volume1 = row("suryo1").ToString
                ent.Tani = row("tani_name").ToString
                ent.Tanka1 = ""
                ent.Kingaku1 = CType(row("kingaku").ToString, Long).ToString()
                ent.Volume2 = row("suryo2").ToString
                ent.Tanka2 = ""
                ent.Kingaku2 = CType(row("kingaku2").ToString, Long).ToString()
                ent.KeihiKbn = ""
                ent.SyubetsuNbr = ""
                ent.TaiwaKumiawase = ""
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 内訳書明細のデータを編集する
    ''' </summary>
    Private Sub EditUchiwakeDetailData(ByVal row As DataRow, ByRef ent As ConstructionDetailEntity, ByVal areaCnt As Integer, ByRef hoseikingaku As List(Of Decimal), ByRef calcTanka As List(Of String), ByVal marumeFlg As Boolean)
        ' Same mapping as the first overload except for kind-6 rows. There, rows flagged "*" take
        ' prices and amounts from the row, and others take them from calcTanka and hoseikingaku,
        ' with index 0 for the first column pair and 1 for the second. marumeFlg blanks the second
        ' price and amount on both paths.
        Try
            If CType(row("kousyu_nbr").ToString, Double) = 6 Then
                ent.Indent = row("kousyu_nbr").ToString
                ent.Nbr = CType(row("nbr").ToString, Integer)
                ent.KousyuNbr = CType(row("kousyu_nbr").ToString, Integer)
                ent.Himoku1 = row("meisyo").ToString
                ent.Himoku2 = row("kikaku").ToString
                ent.Himoku3 = row("tekiyo1").ToString
                ent.Tani = row("tani_name").ToString
                ent.KeihiKbn = row("keihi_kbn").ToString
                ent.SyubetsuNbr = row("syubetsu_nbr").ToString
                ent.TaiwaKumiawase = row("taiwa_kumiawase").ToString

                ent.Volume1 = row("suryo1").ToString
                ' The row values are used only for exactly "*"; any other flag text switches to
                ' the supplied lists.
                If row("shinki_kosyu_flg").ToString = "*" Then
                    ent.Tanka1 = row("tanka").ToString
                    ent.Kingaku1 = CType(row("kingaku").ToString, Long).ToString()
                    ent.Volume2 = row("suryo2").ToString
                    If marumeFlg Then
                        ent.Tanka2 = ""
                        ent.Kingaku2 = ""
                    Else
                        ent.Tanka2 = row("tanka2").ToString
                        ent.Kingaku2 = CType(row("kingaku2").ToString, Long).ToString()
                    End If

                Else
                    ' calcTanka and hoseikingaku need at least one item here and two when
                    ' marumeFlg is False, otherwise the index throws ArgumentOutOfRangeException;
                    ' both lists are only read.
                    ent.Tanka1 = calcTanka(0)
                    ' The Decimal's own text is used, so unlike the row path no conversion to a
                    ' whole number is applied.
                    ent.Kingaku1 = hoseikingaku(0).ToString()
                    ent.Volume2 = row("suryo2").ToString
                    If marumeFlg Then
                        ent.Tanka2 = ""
                        ent.Kingaku2 = ""
                    Else
                        ent.Tanka2 = calcTanka(1)
                        ent.Kingaku2 = hoseikingaku(1).ToString()
                    End If

                End If

            Else
                ' Non-kind-6 rows are handled exactly as in the first overload, ignoring the lists
                ' and marumeFlg.
                ent.Indent = row("kousyu_nbr").ToString
                ent.Nbr = CType(row("nbr").ToString, Integer)
                ent.KousyuNbr = CType(row("kousyu_nbr").ToString, Integer)
                ent.Himoku1 = row("meisyo").ToString
                If _workExpensesBasic(CommonDocumentPrint.ChangeStrings(areaCnt, 2)).OrderOrgan.ToString() = "01" Then
                    ent.Himoku1 = Replace(ent.Himoku1, "一括計上価格", "業務委託料")
                End If
                ent.Himoku2 = row("kikaku").ToString
                ent.Himoku3 = row("tekiyo1").ToString
                ent.Volume1 = row("suryo1").ToString
                ent.Tani = row("tani_name").ToString
                ent.Tanka1 = ""
                ent.Kingaku1 = CType(row("kingaku").ToString, Long).ToString()
                ent.Volume2 = row("suryo2").ToString
                ent.Tanka2 = ""
                ent.Kingaku2 = CType(row("kingaku2").ToString, Long).ToString()
                ent.KeihiKbn = ""
                ent.SyubetsuNbr = ""
                ent.TaiwaKumiawase = ""
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 内訳書明細に設定するマルメ条件を設定する
    ''' </summary>
    ''' <param name="ent"></param>
    ''' <param name="breakdownTitleData"></param>
    ''' <param name="breakdownDetailData"></param>
    ''' <remarks></remarks>
    Private Sub SetRoundCodeDetailData(ByRef ent As Entities.ConstructionDetailEntity, _
                                       ByVal breakdownTitleData As DataTable, _
                                       ByVal breakdownDetailData As DataTable)
        ' Looks up title rows whose common_code and taiwa_kumiawase equal the entity's SyubetsuNbr
        ' and TaiwaKumiawase. The master type of the trimmed SyubetsuNbr decides the source: "P"
        ' gives Round, and "U" gives Round except for UB codes and UC codes with detail rows,
        ' which take marume_code. All other types take marume_code. With no match RoundCode is
        ' left as it was.
        Try
            ' Both values are placed inside single quotes in the DataTable expression, so both
            ' columns are compared as text.
            Dim filter As String = String.Format("{0} = '{1}' And {2} = '{3}'" _
                                                , "common_code", ent.SyubetsuNbr _
                                                , "taiwa_kumiawase", ent.TaiwaKumiawase)
            Dim targetData() As DataRow = breakdownTitleData.Select(filter)
            ' Only the first matching title row is used, even when several match.
            If Not IsNull(targetData) AndAlso targetData.Count > 0 Then
                Dim masterType As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(ent.SyubetsuNbr.Trim(), True)
                Select Case masterType
                    Case "U"
                        '例外的処理
                        '内訳検索マスタの「UC0E」「UC0F」は常に1：四捨五入
                        ent.RoundCode = Evdadex.Common.RoundCodeDivisions.Round
                        ' UC codes keep Round unless the detail table has a row with the first
                        ' title row's uchiwake_id; e.g. uchiwake_id 7 with detail rows for 7 and
                        ' marume_code 3 gives 3, and with none it stays Round.
                        If ent.SyubetsuNbr.Trim().StartsWith("UC") Then
                            ' uchiwake_id is written unquoted, so it is compared as a number.
                            Dim criteria As String = String.Format("{0} = {1}", "uchiwake_id", Parse.ToInteger(targetData(0).Item("uchiwake_id"), False))
                            Dim breakdownDetailtData() As DataRow = breakdownDetailData.Select(criteria)
                            If Not IsNull(breakdownDetailtData) AndAlso breakdownDetailtData.Count > 0 Then
                                ent.RoundCode = Parse.ToInteger(targetData(0).Item("marume_code"), False)
                            End If
                        ElseIf ent.SyubetsuNbr.Trim().StartsWith("UB") Then
                            ent.RoundCode = Parse.ToInteger(targetData(0).Item("marume_code"), False)
                        End If
                    Case "P"
                        '例外的処理
                        ent.RoundCode = Evdadex.Common.RoundCodeDivisions.Round
                    ' Every master type other than "U" and "P" takes marume_code from the first
                    ' title row.
                    Case Else
                        ent.RoundCode = Parse.ToInteger(targetData(0).Item("marume_code"), False)
                End Select
            End If
            ' Runs whether or not a title row matched, so a marume_code of 0, or a RoundCode of 0
            ' with no match, ends as Round.
            If ent.RoundCode = 0 Then
                ent.RoundCode = Evdadex.Common.RoundCodeDivisions.Round
            End If
        Catch ex As Exception
            ' Rethrows with the original stack trace and, unlike the other methods here, writes
            ' nothing to the log.
            Throw
        End Try
    End Sub

End Class
End Namespace
