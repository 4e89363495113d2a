' Builds the estimate breakdown rows for an ordinary construction job without indirect work and
' appends them to the given DataTable. For each area from 1 to _workAreaCnt, the method reloads
' the shared working tables with ReplaceToWork. It then computes that area's disposal, common
' temporary, site management and general management figures and adds each into the "00" entry.
' Each stage reads per-area dictionaries filled by earlier stages, so the regions must run in
' their written order. After each stage, CulcBaseKingaku turns the total into an adjustment and a
' base amount, and one reused entity is filled and written as a row by SetMitumoriDetailData.
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Entities.Base
Imports Evdadex.Operation

Namespace Forms

    Partial Public Class C0240Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "見積内訳用データを作成する(普通工事(間接工事なし))"

        ''' <summary>見積内訳用データを作成する(普通工事(間接工事なし))</summary>
        ''' <param name="data"></param>
        Private Sub MakeMitumoriDataNormalIndustrialSpecies(ByVal data As DataTable)

            '工事費内訳1の合計額のエリアをString型に変換する
            Dim areaString As String = String.Empty

            ' Only database exceptions are caught and logged; any other exception leaves the
            ' method unlogged.
            Try

                'エンティティクラスの設定
                Dim ce As New Evdadex.DocumentPrint.Entities.ConstructionEstimatesEntity

                '****************************************
                '----------直接工事費--------------------
                '****************************************

                '基本 a* = D30
                Dim sa As Decimal = 0
                ' CulcBaseKingaku fills sa and kiso from the all-area direct cost; kiso is also
                ' the first term of pureCost further down.
                Dim kiso As Decimal = 0
                ' The first argument picks the calculation case for each stage; the same call
                ' pattern is repeated below with 1, 3, 5, 10 and 11.
                CulcBaseKingaku(0, _workAllChoku("00"), sa, kiso)

                'データセットに情報を設定する
                'インデント
                ce.Indent = 0

                '項目1
                ce.Himoku1 = "直接工事費"

                '項目2
                ce.Himoku2 = ""

                '数量
                ce.Volume = 1

                '単位
                ce.Tani = "式"

                '金額
                ce.Kingaku = _workAllChoku("00").ToString
                '補正
                ce.Hosei = sa.ToString
                '基礎(E30)
                ce.BaseKingaku = kiso.ToString

                '見積内訳データセットに追加
                SetMitumoriDetailData(ce, data, 0)

                '****************************************
                '----------処分費対象額-----------------
                '****************************************


#Region "処分費"
                ' The Console.WriteLine calls only trace progress to standard output and have no
                ' effect on the rows.
                Console.WriteLine("*** 処分費対象額　start ***")
                ' The per-area disposal target amounts are kept here because later stages read
                ' them again, in Genbakanritaisyogaku and CalcGeneralManagementCostAmount.
                Dim targetAmount As New Dictionary(Of String, Decimal)

                '処分費用(間接工事費)
                Dim DisposalCommon As New Dictionary(Of String, Decimal)

                'エンティティ
                Dim docEn As New Dictionary(Of String, DocumentPrintEntity)

                '****************************************************************************************
                '直接工事費～共通仮設費（Ｒ5単価は直接工事費内訳～諸経費まで）で使用する為、初期化しておく
                '****************************************************************************************
                'エリア分(0-10)ループ
                For count As Integer = 0 To 10
                    ' Index 0 becomes the "00" key, which accumulates the sum over all areas.
                    ' Indexes 1 to 10 are the per-area slots, so _workAreaCnt above 10 would cause
                    ' a key lookup failure in the loops below.
                    areaString = CommonDocumentPrint.ChangeStrings(count, 2)
                    ' Every dictionary starts at zero for all keys, so areas skipped by the checks
                    ' below still contribute nothing when totals are read.
                    DisposalCommon.Add(areaString, 0)
                    targetAmount.Add(areaString, 0)
                    Dim Entity As New DocumentPrintEntity
                    ' A separate entity is created per key; the "00" entity collects the sums of
                    ' the per-area ones.
                    docEn.Add(areaString, Entity)
                Next

                '所在エリア数分(01～XX)
                For count As Integer = 1 To _workAreaCnt
                    ' The zero-padded key, for example "03" for area 3, must match the keys added
                    ' in the initialisation loop.
                    areaString = count.ToString.PadLeft(2, "0"c)
                    ' Areas with no direct cost are skipped, so their disposal amounts stay at the
                    ' initial 0.
                    If _workAllChoku(areaString) <> 0 Then

                        '直接工事費内訳、共通仮設費内訳を作成する
                        ReplaceToWork(count, _directConstructionCosts, _commonTemporaryConstruction,
                                      _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                        ' This must come after ReplaceToWork, because it reads
                        ' _directConstructionCosts and _commonTemporaryConstruction, which at that
                        ' point hold the tables for this area only.
                        DisposalCommon(areaString) = CommonDocumentPrint.CulcCommonTempExDisposal(
                                                        _initData.WorkKubun,
                                                        _directConstructionCosts,
                                                        _commonTemporaryConstruction)

                        ' The common temporary disposal amount just computed is passed in, so the
                        ' two calls must stay in this order.
                        targetAmount(areaString) = CommonDocumentPrint.CalcDisposalCosts(
                                                        _workExpensesBasic(areaString),
                                                        _directConstructionCosts,
                                                        _commonTemporaryConstruction,
                                                        DisposalCommon(areaString))
                        ' The "00" key is built as a running sum, so it is only complete once the
                        ' loop has finished.
                        targetAmount("00") += targetAmount(areaString)
                    End If
                Next

                '処分費(間接工事費) 対象額（金額）,対象額（率）
                For count As Integer = 1 To _workAreaCnt
                    areaString = count.ToString.PadLeft(2, "0"c)
                    If _workAllChoku(areaString) <> 0 Then
                        ' The disposal target for an area is the common part plus the direct part;
                        ' for example, 40,000 + 160,000 gives 200,000.
                        docEn(areaString).TargetAmountForMoney = DisposalCommon(areaString) + targetAmount(areaString)
                        ' The money target and the rate target are set equal here; the rate
                        ' target's "00" sum is the value that CalcExpenseRatio uses below.
                        docEn(areaString).TargetAmountForRate = docEn(areaString).TargetAmountForMoney
                        docEn("00").TargetAmountForMoney += docEn(areaString).TargetAmountForMoney
                        docEn("00").TargetAmountForRate += docEn(areaString).TargetAmountForRate
                    End If
                Next

                '共通仮設・現場管理費算出のため、估算率内訳の各経費の比を求める必要がある
                For count As Integer = 1 To _workAreaCnt
                    areaString = count.ToString.PadLeft(2, "0"c)
                    If _workAllChoku(areaString) <> 0 Then
                        ' docEn("00").TargetAmountForRate must already hold the full sum from the
                        ' previous loop, since each area's Costs is computed against that all-area
                        ' total.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaString), docEn(areaString), "1", docEn("00").TargetAmountForRate, 0)

                        ' The summed Costs in "00" are not used for a row directly; the per-area
                        ' Costs feed CommonTempExes further down.
                        docEn("00").Costs += docEn(areaString).Costs
                    End If
                Next

#End Region


#Region "間接工事費に関する計算"
                '****************************************
                '間接工事費
                '  共通仮設費
                '****************************************


                '共通仮設費等用対象となる金額
                Dim commonTempExpenseForTargetAmount As New Dictionary(Of String, DocumentPrintEntity) '(10)
                ' These dictionaries hold, per area, the common temporary cost target, and "00"
                ' holds their sum.
                Dim CommonTempExes As New Dictionary(Of String, Decimal) '(10)
                For count As Integer = 0 To 10
                    areaString = count.ToString.PadLeft(2, "0"c)

                    Dim en As New DocumentPrintEntity
                    commonTempExpenseForTargetAmount.Add(areaString, en)
                    CommonTempExes.Add(areaString, 0)
                Next

                ' 所在エリア数分(01～XX)
                For count As Integer = 1 To _workAreaCnt

                    ' The condition below also requires ImageUp > 0 in the area's basic expenses.
                    ' Areas without it keep an unfilled entity.
                    areaString = count.ToString.PadLeft(2, "0"c)

                    '輸送費の金額がある場合
                    If _workAllChoku(areaString) <> 0 AndAlso Me._workExpensesBasic(areaString).ImageUp > 0 Then
                        '直接工事費内訳、共通仮設費内訳を作成する
                        ReplaceToWork(count, _directConstructionCosts, _commonTemporaryConstruction,
                                      _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)


                        '工事区分
                        commonTempExpenseForTargetAmount(areaString).WorkKubun = _workExpensesBasic(areaString).WorkKubun
                        '工種形状寸法番号
                        commonTempExpenseForTargetAmount(areaString).TypeNbr = _workExpensesBasic(areaString).TypeNbr
                        '施工団体
                        commonTempExpenseForTargetAmount(areaString).OrderOrgan = _workExpensesBasic(areaString).OrderOrgan
                        '上下水道費
                        commonTempExpenseForTargetAmount(areaString).ImageUpForWaterAndSewage = _workExpensesBasic(areaString).ImageUpForWaterAndSewage
                        ' 新設・変更の設定(I32でセットした値を設定)
                        commonTempExpenseForTargetAmount(areaString).FirstOrChange = _workExpensesBasic(areaString).FirstOrChange
                        '対象額（金額）
                        commonTempExpenseForTargetAmount(areaString).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(commonTempExpenseForTargetAmount(areaString), _directConstructionCosts, _commonTemporaryConstruction)
                        '対象額（率）
                        commonTempExpenseForTargetAmount(areaString).TargetAmountForRate = commonTempExpenseForTargetAmount(areaString).TargetAmountForMoney
                    End If

                    ' This accumulation sits outside the If, so it runs for every area, including
                    ' the skipped ones.
                    commonTempExpenseForTargetAmount("00").TargetAmountForMoney += commonTempExpenseForTargetAmount(areaString).TargetAmountForMoney
                    commonTempExpenseForTargetAmount("00").TargetAmountForRate += commonTempExpenseForTargetAmount(areaString).TargetAmountForRate

                Next

                '輸送費関連の各経費の比を求める
                For count As Integer = 1 To _workAreaCnt
                    areaString = count.ToString.PadLeft(2, "0"c)
                    '輸送費の金額がある場合
                    If _workAllChoku(areaString) <> 0 AndAlso Me._workExpensesBasic(areaString).ImageUp > 0 Then
                        ' Kind "4" is passed in place of the "1" used for disposal. The "00" rate
                        ' total must be complete, which is why this runs in a second loop after
                        ' the summing loop.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaString), commonTempExpenseForTargetAmount(areaString),
                                                             "4", commonTempExpenseForTargetAmount("00").TargetAmountForRate, 0)
                    End If
                    ' Like the money total above, Costs is added for every area, including those
                    ' the If skipped.
                    commonTempExpenseForTargetAmount("00").Costs += commonTempExpenseForTargetAmount(areaString).Costs
                Next

                '地域地区等・または輸送費金額があった場合、それぞれから求めた金額を合算する
                For count As Integer = 1 To _workAreaCnt
                    areaString = count.ToString.PadLeft(2, "0"c)
                    '共通仮設費等用対象額にその他分を加算
                    '共通仮設費等の対象額 = 地域地区等の額 + 摘要欄 + 一般分(F11) + 輸送費
                    ReplaceToWork(count, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' The common temporary amount for an area is E11 + F11 + disposal Costs +
                    ' transport Costs. For example, 50,000 + 30,000 + 12,000 + 8,000 gives
                    ' 100,000. ReplaceToWork runs here without the zero check, so that E11 and F11
                    ' come from this area's table.
                    CommonTempExes(areaString) = _commonTemporaryConstruction("E", "11") + _commonTemporaryConstruction("F", "11") + docEn(areaString).Costs + commonTempExpenseForTargetAmount(areaString).Costs
                    CommonTempExes("00") += CommonTempExes(areaString)
                Next

                '***** E11とF11(摘要欄分と一般分)は対象額になります。 *****

                '共通仮設費に関する計算
                Dim wWork As Decimal = 0
                Dim WKISO As Decimal = 0
                ' The common temporary row shows the all-area sum as its amount, plus the
                ' adjustment and base that CulcBaseKingaku derives from that sum.
                CulcBaseKingaku(1, CommonTempExes("00"), wWork, WKISO)

                'データセットに情報を設定する
                'インデント
                ce.Indent = 0

                '項目1
                ce.Himoku1 = ""

                '項目2
                ce.Himoku2 = "共通仮設費等"

                '数量
                ce.Volume = 1

                '単位
                ce.Tani = "式"

                '金額
                ce.Kingaku = CommonTempExes("00")
                '補正
                ce.Hosei = wWork
                '基礎
                ce.BaseKingaku = WKISO
                ' The entity is reused from the previous row, so every field is set again before
                ' each call.
                SetMitumoriDetailData(ce, data, 1)
#End Region


#Region "現場管理費"
                '****************************************
                '間接工事費
                '  現場管理費
                '****************************************

                Dim pureConstructionCost As New Dictionary(Of String, Decimal) '(10)
                ' targetAmountTotal holds the site management target per area, and its Costs
                ' become the site management amount.
                Dim targetAmountTotal As New Dictionary(Of String, DocumentPrintEntity) '(10)
                Dim total As New Dictionary(Of String, Decimal) '(10)
                For count As Integer = 0 To 10
                    areaString = count.ToString.PadLeft(2, "0"c)
                    pureConstructionCost.Add(areaString, 0)
                    Dim Entity As New DocumentPrintEntity
                    targetAmountTotal.Add(areaString, Entity)
                    total.Add(areaString, 0)

                Next

                '純工事費(直接工事費＋共通仮設費等)
                For count As Integer = 1 To _workAreaCnt
                    areaString = count.ToString.PadLeft(2, "0"c)
                    ' The pure construction cost of an area is its direct cost plus its common
                    ' temporary amount. For example, 1,000,000 + 100,000 gives 1,100,000.
                    pureConstructionCost(areaString) = CDec(_workAllChoku(areaString).ToString) + CommonTempExes(areaString)
                    pureConstructionCost("00") += pureConstructionCost(areaString)
                Next

                ' The base column is summed from the stage bases (kiso + WKISO) and is not
                ' recomputed from the pure cost amount.
                Dim pureCost As Decimal = kiso + WKISO

                '純工事費
                'データセットに情報を設定する
                ce.Indent = 0
                ce.Himoku1 = "純工事費"
                ce.Himoku2 = ""
                ce.Volume = 1
                ce.Tani = "式"
                ce.Kingaku = pureConstructionCost("00")
                ce.Hosei = ""
                ce.BaseKingaku = pureCost
                ' This row has no adjustment value; Hosei is cleared so that the previous row's
                ' value is not carried over.
                SetMitumoriDetailData(ce, data, 2)

                For count As Integer = 1 To _workAreaCnt

                    areaString = count.ToString.PadLeft(2, "0"c)
                    If _workAllChoku(areaString) <> 0 Then

                        ReplaceToWork(count, _directConstructionCosts, _commonTemporaryConstruction,
                                      _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                        ' The site management target per area uses the disposal target and pure
                        ' cost found earlier, plus the area tables that ReplaceToWork has just
                        ' loaded.
                        targetAmountTotal(areaString).TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun, targetAmount(areaString), pureConstructionCost(areaString), _directConstructionCosts, _commonTemporaryConstruction, Nothing)
                        targetAmountTotal(areaString).TargetAmountForRate = targetAmountTotal(areaString).TargetAmountForMoney

                        targetAmountTotal("00").TargetAmountForMoney += targetAmountTotal(areaString).TargetAmountForMoney
                        targetAmountTotal("00").TargetAmountForRate += targetAmountTotal(areaString).TargetAmountForRate

                    End If

                Next

                For count As Integer = 1 To _workAreaCnt

                    areaString = count.ToString.PadLeft(2, "0"c)
                    If _workAllChoku(areaString) <> 0 Then
                        ' Kind "2" selects the site management case. The "00" rate total comes
                        ' from the completed loop above, so these two loops cannot be merged.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(areaString), targetAmountTotal(areaString),
                                                             "2", targetAmountTotal("00").TargetAmountForRate, 0)

                        targetAmountTotal("00").Costs += targetAmountTotal(areaString).Costs
                    End If

                Next

                '現場管理費に関する計算
                Dim t3 As Decimal = 0
                Dim t1 As Decimal = 0
                ' The amount shown for site management is the sum of the per-area Costs. t3 and t1
                ' are its adjustment and base, and t1 is added into cost below.
                CulcBaseKingaku(3, targetAmountTotal("00").Costs, t3, t1)

                'インデント
                ce.Indent = 0

                '項目1
                ce.Himoku1 = ""

                '項目2
                ce.Himoku2 = "現場管理費"

                '数量
                ce.Volume = 1

                '単位
                ce.Tani = "式"

                '金額
                ce.Kingaku = targetAmountTotal("00").Costs
                '補正
                ce.Hosei = t3
                '基礎
                ce.BaseKingaku = t1
                SetMitumoriDetailData(ce, data, 3)

                ' 直接工事費～現場管理費(Ｒ5単価は工事原価検算の現場管理費)までの計算
                For count As Integer = 1 To _workAreaCnt
                    areaString = count.ToString.PadLeft(2, "0"c)
                    ' The cost of an area up to site management is its pure cost plus its site
                    ' management Costs. For example, 1,100,000 + 300,000 gives 1,400,000.
                    total(areaString) = pureConstructionCost(areaString) + targetAmountTotal(areaString).Costs
                    total("00") += total(areaString)
                Next

                ' 直接工事費～現場管理費までの計算
                Dim cost As Decimal = pureCost + t1

                '工事費関連の計算
                '工事原価
                'データセットに情報を設定する
                ce.Indent = 0
                ce.Himoku1 = "工事原価"
                ce.Himoku2 = ""
                ce.Volume = 1
                ce.Tani = "式"
                ce.Kingaku = total("00")
                ce.Hosei = ""
                ce.BaseKingaku = cost
                ' The construction cost row pairs the summed amount with the base chain pureCost +
                ' t1.
                SetMitumoriDetailData(ce, data, 4)
#End Region


#Region "一般管理費に関する計算"
                '****************************************
                '工事原価
                '  一般管理費等
                '****************************************

                ' 一般管理費
                Console.WriteLine("*** 一般管理費　start ***")
                Dim GeneralExpensesTargetAmount As New Dictionary(Of String, DocumentPrintEntity) '(10)
                ' This sum is only filled when the first character of OrderOrgan is 1; it later
                ' divides each area's share in the proportional branch.
                Dim wGeneralExpensesTargetAmountForMoneyTotal As Decimal = 0 ' 一般管理費 対象額（金額）合計用

                For count As Integer = 0 To 10
                    ' The keys here are produced by ChangeStrings, while earlier dictionaries use
                    ' PadLeft keys; lookups across them such as total(areaString) depend on both
                    ' giving the same text.
                    areaString = CommonDocumentPrint.ChangeStrings(count, 2)
                    Dim en As New DocumentPrintEntity
                    GeneralExpensesTargetAmount.Add(areaString, en)
                Next

                ' 一般管理費 対象額（金額）まで計算
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    For count As Integer = 1 To _workAreaCnt

                        areaString = CommonDocumentPrint.ChangeStrings(count, 2)

                        ReplaceToWork(count, _directConstructionCosts, _commonTemporaryConstruction,
                                      _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        ' The general management target per area is computed from the area's cost
                        ' up to site management and its disposal target. It runs for every area,
                        ' with no direct-cost check.
                        GeneralExpensesTargetAmount(areaString).TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(total(areaString), _directConstructionCosts, _commonTemporaryConstruction,
                                                                                                                                                   targetAmount(areaString))
                        wGeneralExpensesTargetAmountForMoneyTotal += GeneralExpensesTargetAmount(areaString).TargetAmountForMoney
                    Next
                End If

                ' 一般管理費のうち請負者相互援助金等分の計算
                Dim contractTargetName As New Dictionary(Of String, String) '(10)
                ' These five dictionaries are filled through the calls below; each "00" entry is
                ' either the sum over areas or the only value computed.
                Dim contractTargetRate As New Dictionary(Of String, Decimal) '(10)

                Dim ConstructionGeneralManagementExpense As New Dictionary(Of String, Decimal) '(10)
                Dim GeneralManagementCostCulcAfter As New Dictionary(Of String, Decimal) '(10)

                Dim ConstructionPrice As New Dictionary(Of String, Decimal) '(10)

                '請負者相互援助金等分の初期化
                For count As Integer = 0 To 10
                    areaString = CommonDocumentPrint.ChangeStrings(count, 2)
                    contractTargetName.Add(areaString, "")
                    contractTargetRate.Add(areaString, 0)

                    ConstructionGeneralManagementExpense.Add(areaString, 0)
                    GeneralManagementCostCulcAfter.Add(areaString, 0)

                    ConstructionPrice.Add(areaString, 0)

                Next

                ' There are three paths. If OrderOrgan starts with 1 and WorkKubun is 1, each area
                ' is computed on its own. If OrderOrgan starts with 1 and WorkKubun is not 1, one
                ' combined figure is split across the areas. Otherwise only the combined "00"
                ' figures are computed.
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then

                    If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 And
                      _workExpensesBasic("00").WorkKubun = 1 Then
                        'CALL 請負者相互援助金等分合計
                        GetTotalIpankanrihi1(GeneralExpensesTargetAmount, ConstructionGeneralManagementExpense, contractTargetRate, contractTargetName)

                        ' These accumulators build the "00" values, which then overwrite whatever
                        ' GetTotalIpankanrihi1 left in those entries.
                        Dim gCEPATJ As Decimal = 0
                        Dim gIPTSWS As Decimal = 0
                        Dim gWCPRCA As Decimal = 0

                        If _workAllChoku("00") <> 0 Then
                            '所在エリア数分(01～XX)
                            For count As Integer = 1 To _workAreaCnt

                                areaString = CommonDocumentPrint.ChangeStrings(count, 2)
                                ' Areas with no direct cost skip the calculation but are still
                                ' added below, with whatever value their entries hold.
                                If _workAllChoku(areaString) <> 0 Then

                                    'CALL Ⅰ＝
                                    CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(areaString),
                                                                             total(areaString), GeneralExpensesTargetAmount(areaString).Costs,
                                                                             ConstructionGeneralManagementExpense(areaString),
                                                                             GeneralManagementCostCulcAfter(areaString),
                                                                             ConstructionPrice(areaString), 0,
                                                                             _dispExpensesCommon(areaString, "54"))
                                End If
                                gCEPATJ += ConstructionGeneralManagementExpense(areaString)
                                gIPTSWS += GeneralManagementCostCulcAfter(areaString)
                                gWCPRCA += ConstructionPrice(areaString)
                            Next
                        End If
                        ' When the total direct cost is 0, the loop is skipped and the "00"
                        ' entries are set to 0.
                        ConstructionGeneralManagementExpense("00") = gCEPATJ
                        GeneralManagementCostCulcAfter("00") = gIPTSWS
                        ConstructionPrice("00") = gWCPRCA

                    Else
                        ' Area 0 loads the combined tables, so GetTotalIpankanrihi works on the
                        ' "00" entries as a whole.
                        ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction,
                                      _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        'CALL 請負者相互援助金等分合計
                        GetTotalIpankanrihi(GeneralExpensesTargetAmount("00"), ConstructionGeneralManagementExpense("00"), contractTargetRate("00"), contractTargetName("00"))
                        Dim WSXXEP As Decimal = 0
                        Dim WSXIPK As Decimal = 0
                        Dim WSXWCP As Decimal = 0
                        If _workAllChoku("00") <> 0 Then
                            '所在エリア数分(01～XX)
                            For count As Integer = 1 To _workAreaCnt

                                areaString = CommonDocumentPrint.ChangeStrings(count, 2)
                                If _workAllChoku(areaString) <> 0 Then

                                    ' The combined Costs are split in proportion to each area's
                                    ' target money and truncated with Int. For example, 900 × 300
                                    ' / 1,200 gives 225. Because of the truncation, the area parts
                                    ' can sum to slightly less than the combined figure.
                                    GeneralExpensesTargetAmount(areaString).Costs = Int(GeneralExpensesTargetAmount("00").Costs * GeneralExpensesTargetAmount(areaString).TargetAmountForMoney / wGeneralExpensesTargetAmountForMoneyTotal)
                                    ' The combined contractor share is split with the same ratio
                                    ' and truncation as the Costs on the line above.
                                    ConstructionGeneralManagementExpense(areaString) = Int(ConstructionGeneralManagementExpense("00") * GeneralExpensesTargetAmount(areaString).TargetAmountForMoney / wGeneralExpensesTargetAmountForMoneyTotal)

                                    'CALL Ⅰ＝
                                    CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(areaString),
                                                                             total(areaString), GeneralExpensesTargetAmount(areaString).Costs,
                                                                             ConstructionGeneralManagementExpense(areaString),
                                                                             GeneralManagementCostCulcAfter(areaString),
                                                                             ConstructionPrice(areaString), 0,
                                                                             _dispExpensesCommon(areaString, "54"))
                                End If

                                WSXXEP += ConstructionGeneralManagementExpense(areaString)
                                WSXIPK += GeneralManagementCostCulcAfter(areaString)
                                WSXWCP += ConstructionPrice(areaString)

                            Next

                        End If

                        ' The "00" entries are replaced by the sums of the area results, so the
                        ' totals match the truncated area parts rather than the figure used for
                        ' the split.
                        ConstructionGeneralManagementExpense("00") = WSXXEP
                        GeneralManagementCostCulcAfter("00") = WSXIPK
                        ConstructionPrice("00") = WSXWCP


                    End If
                Else

                    ' On this path nothing is computed per area; the "00" entries are filled only
                    ' if the total direct cost is positive, and otherwise they stay 0.
                    If _workAllChoku("00") > 0 Then
                        ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction,
                                      _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        'CALL 請負者相互援助金等分合計
                        GetTotalIpankanrihi(GeneralExpensesTargetAmount("00"), ConstructionGeneralManagementExpense("00"), contractTargetRate("00"), contractTargetName("00"))

                        'CALL Ⅰ＝
                        CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"),
                                                          total("00"), GeneralExpensesTargetAmount("00").Costs,
                                                          ConstructionGeneralManagementExpense("00"),
                                                          GeneralManagementCostCulcAfter("00"),
                                                          ConstructionPrice("00"), 0,
                                                          _dispExpensesCommon("00", "54"))
                    End If

                End If


                '一般管理費に関する計算
                'データセットに情報を設定する

                Console.WriteLine("補償名 contractIndemnifyName( " & "00" & " ) = " & contractTargetName("00"))
                Console.WriteLine("契約補償費率 contractIndemnifyRate( " & "00" & " ) = " & contractTargetRate("00"))
                Console.WriteLine("契約補償費 contractIndemnifyCostTargetAmount( " & "00" & " ) " & ConstructionGeneralManagementExpense("00"))
                Console.WriteLine("一般管理費補正後金額 generalManagementCostCulcAfter( " & "00" & " ) " & GeneralManagementCostCulcAfter("00"))
                Console.WriteLine("工事価格 ConstructionPrice( " & "00" & " ) = " & ConstructionPrice("00"))

                ' 一般管理費 etcを計算
                Dim generalManagementCostEtc As Decimal ' 一般管理費 etc

                ' General management and related costs are the adjusted general management amount
                ' plus the contractor mutual aid share.
                generalManagementCostEtc = GeneralManagementCostCulcAfter("00") + ConstructionGeneralManagementExpense("00")

                Console.WriteLine("一般管理費 generalManagementCostEtc = " & generalManagementCostEtc)

                Console.WriteLine("*** 一般管理費　end ***")

                ' 一般管理費 etc の補正、基礎額を求める 基礎額はE36
                Dim WSCEPK As Decimal = 0
                Dim WSCKIS As Decimal = 0

                ' WSCKIS becomes the base for this row, and it is also added into TOTALS for the
                ' construction price row.
                CulcBaseKingaku(5, generalManagementCostEtc, WSCEPK, WSCKIS)

                'インデント
                ce.Indent = 0

                '項目1
                ce.Himoku1 = ""

                '項目2
                ce.Himoku2 = "一般管理費等"

                '数量
                ce.Volume = 1

                '単位
                ce.Tani = "式"

                '金額
                ce.Kingaku = generalManagementCostEtc
                '補正
                ce.Hosei = WSCEPK
                '基礎
                ce.BaseKingaku = WSCKIS
                SetMitumoriDetailData(ce, data, 5)

                ' 請負者相互援助金等分のうち の 一般管理費を求める
                Dim tt41 As Decimal = _dispExpensesCommon("00", "54")

                ' Despite its name and comment, syouhizei is set to the construction price a few
                ' lines below and is used as the divisor for the last row.
                Dim syouhizei As Decimal = 0 ' 消費税
                Dim tWAE7 As Decimal = 0
                Dim Kisoth As Decimal = 0
                Dim Hoseit As Decimal = 0

                ' This row is only added when the area-"00" value at column "54" of
                ' _dispExpensesCommon is non-zero.
                If tt41 <> 0 Then

                    '補正＝一般管理費金額を基に経済対策の補正を求める
                    'CALL 一般管理費（県施工分）：W－１１
                    CulcBaseKingaku(10, tt41, Hoseit, Kisoth)

                    'インデント
                    ce.Indent = 0

                    '項目1
                    ce.Himoku1 = ""

                    '項目2
                    If _workExpensesBasic("00").OrderOrgan.ToString.Substring(0, 1) = 0 Then
                        ' The label depends on the first character of OrderOrgan: 0 gives one
                        ' label, and any other value gives the alternative.
                        ce.Himoku2 = "業務委託料"
                    Else
                        ce.Himoku2 = "一括計上価格"
                    End If

                    '数量
                    ce.Volume = 1

                    '単位
                    ce.Tani = "式"

                    '金額
                    ce.Kingaku = tt41
                    '補正
                    ce.Hosei = Hoseit
                    '基礎
                    ce.BaseKingaku = Kisoth
                    SetMitumoriDetailData(ce, data, 10)

                End If
#End Region

#Region "工事価格関連の計算"
                ' 工事価格関連の計算

                ' 一般管理費等合計用
                Dim TOTALS As Decimal

                ' 工事費関連の計算
                ' 工事価格
                'データセットに情報を設定する
                TOTALS = cost + WSCKIS
                ' tWAE7 keeps the unclamped base total, because TOTALS is changed by the clamping
                ' below and the last row must start from the value before clamping.
                syouhizei = ConstructionPrice("00") : tWAE7 = TOTALS ' 調査基準価格(県のみ)の工事価格と基礎額（未設定のままでは経済対策率の入力で0除算）

                ce.Indent = 0
                ce.Himoku1 = "工事価格"
                ce.Himoku2 = ""
                ce.Volume = 1
                ce.Tani = "式"
                ce.Kingaku = ConstructionPrice("00")
                ' Hosei is the base as a percentage of the price, truncated to four decimals. For
                ' example, a ratio of 0.876543 becomes Int(876543) / 10000, which gives 87.6543.
                ce.Hosei = Int(TOTALS / ConstructionPrice("00") * 1000000) / 10000
                ce.BaseKingaku = TOTALS
                SetMitumoriDetailData(ce, data, 6)

                ' ck and rk are the lower and upper bounds of the ratio band in percent, and they
                ' are also printed in the label of the survey base price row.
                Dim ck As Decimal = 75
                Dim rk As Decimal = 92

                ' If base/price is above 0.92, the base is set to 92 percent of the price. For
                ' example, a price of 10,000,000 with a base of 9,500,000 becomes 9,200,000. The
                ' checkbox chooses between TC and Function_RoundUp for that step.
                If TOTALS / ConstructionPrice("00") > rk / 100 Then
                    If Me.PriceRoundUpCheckBoxEx1.Checked = False Then
                        TOTALS = OriginalFunctions.TC(ConstructionPrice("00") * rk / 100, 1)
                    Else
                        TOTALS = OriginalFunctions.Function_RoundUp(ConstructionPrice("00") * rk / 100, 0)
                    End If
                Else
                    ' Only ratios below 0.75 are raised, to 75 percent of the price; ratios inside
                    ' the band leave TOTALS unchanged.
                    If TOTALS / ConstructionPrice("00") < ck / 100 Then
                        If Me.PriceRoundUpCheckBoxEx1.Checked = False Then
                            TOTALS = OriginalFunctions.TC(ConstructionPrice("00") * ck / 100, 1)
                        Else
                            TOTALS = OriginalFunctions.Function_RoundUp(ConstructionPrice("00") * ck / 100, 0)
                        End If
                    End If
                End If

                'インデント
                ce.Indent = 0

                '項目1
                ce.Himoku1 = "調査基準価格"

                '項目2
                ce.Himoku2 = ck.ToString("00") & " %　～　" & rk.ToString("00") & " %"
                '数量
                ce.Volume = 1

                '単位
                ce.Tani = "式"

                '金額
                ce.Kingaku = ConstructionPrice("00")
                '補正
                ce.Hosei = Int(TOTALS / ConstructionPrice("00") * 1000000) / 10000
                '基礎
                ce.BaseKingaku = TOTALS
                ' This row repeats the construction price as its amount, and its Hosei shows the
                ' clamped ratio computed the same way as in the row before.
                SetMitumoriDetailData(ce, data, 7)

                Dim economyRate As Decimal = 0
                Dim economyBaseKingaku As Decimal = 0
                'W-15
                CulcBaseKingaku(11, tWAE7, economyRate, economyBaseKingaku)

                'W-16
                If economyRate > 0 Then
                    'データセットに情報を設定する

                    If (economyBaseKingaku / syouhizei) > (rk / 100) Then
                        If Me.PriceRoundUpCheckBoxEx1.Checked = False Then
                            economyBaseKingaku = OriginalFunctions.TC(syouhizei * rk / 100, 1)
                        Else
                            economyBaseKingaku = OriginalFunctions.Function_RoundUp(syouhizei * rk / 100, 0)
                        End If
                    Else
                        If (economyBaseKingaku / syouhizei) < (ck / 100) Then
                            If Me.PriceRoundUpCheckBoxEx1.Checked = False Then
                                economyBaseKingaku = OriginalFunctions.TC(syouhizei * ck / 100, 1)
                            Else
                                economyBaseKingaku = OriginalFunctions.Function_RoundUp(syouhizei * ck / 100, 0)
                            End If
                        End If
                    End If

                    'インデント
                    ce.Indent = 0

                    '項目1
                    ce.Himoku1 = "調査基準価格(県のみ)"

                    '項目2
                    ce.Himoku2 = "経済対策込" & (1 + economyRate).ToString("#.000")
                    '数量
                    ce.Volume = 1

                    '単位
                    ce.Tani = "式"

                    '金額
                    ce.Kingaku = syouhizei
                    '補正
                    ce.Hosei = Int(economyBaseKingaku / syouhizei * 1000000) / 10000
                    '基礎
                    ce.BaseKingaku = economyBaseKingaku
                    SetMitumoriDetailData(ce, data, 13)

                End If

#End Region

            Catch ex As System.Data.Common.DbException
                Logger.WriteError(ex)
                ' The database exception is rethrown after logging, so callers still see the
                ' failure.
                Throw ex
            End Try

        End Sub
#End Region

    End Class

End Namespace
