Option Explicit On
Imports System.Data.Common
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities

Namespace Forms

    ''' <summary>
    ''' 内訳書兼見積書帳票クラス 
    ''' </summary>
    Partial Public Class C0240Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        ''' <summary>
        ''' 通常工事内訳データ編集
        ''' </summary>
        ''' <param name="data">内訳個別データテーブル</param>
        ''' <param name="areaCnt">エリア数</param>
        Private Sub MakeUchiwakeDataNormalIndustrialSpeciesPrefectures _
                (ByRef data As DataTable _
               , ByVal areaCnt As Integer)

            ' Every dictionary below is keyed by the two-character codes from ChangeStrings for 0
            ' to 10. Key "00" holds the running total over all areas, and the other keys hold
            ' individual areas. A _workAreaCnt or areaCnt above 10 therefore raises
            ' KeyNotFoundException. workCnt selects which area's figures are printed.
            Dim workCnt As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
            ' DataCounter starts three rows past the direct construction row count and grows by
            ' one for each copied detail row. The summary section further down does not keep this
            ' value: it reloads DataCounter from the entity's Nbr before numbering its own rows.
            Try
                '行数管理
                Dim DataCounter As Integer = _directConstructionDataCnt + 3

                '内訳共通データエンティティ定義
                Dim _uchiwakeEntity As New ConstructionDetailEntity

                ' Report kind 4 copies no detail rows. Every other kind copies the rows of the
                ' per-area work table whose name ends in areaCnt, for example KK_DETAILS_WK2 when
                ' areaCnt is 2, in that table's row order.
                If _reportKbn <> 4 Then
                    For Each dr As DataRow In reportData.Tables("KK_DETAILS_WK" & areaCnt).Rows
                        Dim nr As DataRow = data.NewRow() '新規行
                        ' From here nr refers to dr itself, not to the new row. The renumbering
                        ' below is written into the source row of the KK_DETAILS_WK table, and
                        ' ImportRow then copies that row into data.
                        nr = dr
                        ' Numbering continues from _directConstructionDataCnt + 3. With 20 direct
                        ' construction rows, the first copied row gets Nbr 24, the next 25, and so
                        ' on.
                        DataCounter = DataCounter + 1
                        nr("Nbr") = DataCounter
                        ' Copied rows are moved one category number and two indent levels deeper
                        ' than in the source table. Int accepts the text only if it converts to a
                        ' number.
                        nr("KousyuNbr") = Int(dr("KousyuNbr").ToString) + 1
                        nr("Indent") = Int(dr("Indent").ToString) + 2
                        data.ImportRow(nr)
                    Next
                End If

                ' Each dictionary below holds one figure or entity per key. Each one is seeded
                ' with a zero, an empty string or a new entity for keys "00" to "10" just before
                ' the loop that first writes it. That seeding is why every += on key "00" starts
                ' from zero.
                Dim _commonTempKen As New Dictionary(Of String, DocumentPrintEntity)
                Dim _commonTempKen101 As New Dictionary(Of String, DocumentPrintEntity)
                Dim _allKeiCollectTaxation As New Dictionary(Of String, DocumentPrintEntity)
                ' The 10 here is only an initial capacity, so adding the eleven keys "00" to "10"
                ' below is still allowed.
                Dim _genbaKankyou As New Dictionary(Of String, DocumentPrintEntity)(10)
                ' Figures flow down this list. The site cost in _genyooHi feeds the net
                ' construction cost in _junKouItf. That feeds the site management target in
                ' _genkankei and _kouSuu. _kouSuuTotal then adds the site management cost back to
                ' give the cost price.
                Dim _genyooHi As New Dictionary(Of String, Decimal)
                Dim _junKouItf As New Dictionary(Of String, Decimal)
                Dim _kouSuu As New Dictionary(Of String, DocumentPrintEntity)
                ' Holds only the site management cost for each area, copied from the matching
                ' _kouSuu entity once its ratio has been calculated.
                Dim _kouljiGenka As New Dictionary(Of String, Decimal)
                Dim _genkankei As New Dictionary(Of String, Decimal)
                Dim _genyoukanri As New Dictionary(Of String, Decimal)
                Dim _kouSuuTotal As New Dictionary(Of String, Decimal)
                Dim _ippanKanrihi As New Dictionary(Of String, DocumentPrintEntity)
                ' Per-area general administrative targets. Their "00" sum is the denominator, and
                ' each area's value the weight, in the proportional split further down.
                Dim _ippanKanrihiTotal As New Dictionary(Of String, Decimal)
                ' Receives the all-area general administrative cost under "00" and the printed
                ' area's proportional share under workCnt.
                Dim _kouzi As New Dictionary(Of String, Decimal)
                ' The only string dictionary. Its "00" entry receives the name argument that
                ' GetTotalIpankanrihi passes on to GetHosyohi.
                Dim _keisanKeisiki As New Dictionary(Of String, String)
                Dim _genka As New Dictionary(Of String, Decimal)
                ' Its "00" entry receives the amount GetTotalIpankanrihi gets from GetHosyohi. The
                ' workCnt entry then receives either a proportional share of it or what
                ' GetTotalIpankanrihi1 leaves there.
                Dim _tesuryoTotal As New Dictionary(Of String, Decimal)
                Dim _genkatesuryomyou As New Dictionary(Of String, Decimal)
                Dim _kougen As New Dictionary(Of String, Decimal)

                ' One entity per key lets the area loop and the "00" reads below index without
                ' checking that the key exists.
                For j As Integer = 0 To 10

                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)

                    Dim _commonTempKen101Entity As New DocumentPrintEntity
                    _commonTempKen.Add(juncnt, _commonTempKen101Entity)
                Next

                ' Holds the disposal targets. Only this dictionary's "00" entry is summed in the
                ' next loop. _commonTempKen("00") is never added to and keeps the values of a new
                ' entity.
                For j As Integer = 0 To 10
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    Dim _commonTempKen101Entity As New DocumentPrintEntity
                    _commonTempKen101.Add(juncnt, _commonTempKen101Entity)
                Next

                ' Areas run from 1 to _workAreaCnt. Key "00" is never calculated as an area of its
                ' own here; it only accumulates.
                For j As Integer = 1 To _workAreaCnt
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    ' Areas whose direct cost in _workAllChoku is zero are skipped. Their entries
                    ' keep new-entity values, and they add nothing to "00".
                    If _workAllChoku(juncnt) <> 0 Then
                        'ワーク置き換え'
                        ReplaceToWork(j, _directConstructionCosts, _commonTemporaryConstruction _
                                      , _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        ' The item ① target for the area. The work classification comes from
                        ' _initData, not from the area's own _workExpensesBasic entry.
                        _commonTempKen(juncnt).TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCosts, _commonTemporaryConstruction)
                        _commonTempKen101(juncnt).OrderOrgan = _initData.OrderOrgan
                        ' OrderOrgan has to be set on the entity before it is passed in. The item
                        ' ① target from the line above is also passed in, so the order of these
                        ' three lines matters.
                        _commonTempKen101(juncnt).TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(_commonTempKen101(juncnt), _directConstructionCosts, _commonTemporaryConstruction, _commonTempKen(juncnt).TargetAmountForMoney)

                        ' The all-area disposal total counts only areas with non-zero direct cost.
                        _commonTempKen101("00").TargetAmountForMoney += _commonTempKen101(juncnt).TargetAmountForMoney
                    End If
                Next

                ' Item ① results for each area, plus their all-area sums under "00".
                For j As Integer = 0 To 10
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    Dim _allKeiCollectTaxationEntity As New DocumentPrintEntity
                    _allKeiCollectTaxation.Add(juncnt, _allKeiCollectTaxationEntity)
                Next

                '全経費での項目①②計上
                For j As Integer = 1 To _workAreaCnt
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    If _workAllChoku(juncnt) <> 0 Then
                        ' A console trace of the two targets just computed. It changes no figure.
                        Console.WriteLine("(県)" & " G1:" & _commonTempKen(juncnt).TargetAmountForMoney & " G2:" & _commonTempKen101(juncnt).TargetAmountForMoney)
                        ' Item ① target is the sum of the common temporary target and the disposal
                        ' target, and the same value serves as the rate base.
                        _allKeiCollectTaxation(juncnt).TargetAmountForMoney = _commonTempKen(juncnt).TargetAmountForMoney + _commonTempKen101(juncnt).TargetAmountForMoney
                        _allKeiCollectTaxation(juncnt).TargetAmountForRate = _allKeiCollectTaxation(juncnt).TargetAmountForMoney

                        ' The money and rate targets are both summed area by area. The rate total
                        ' is what the next loop passes as the rate base for every area.
                        _allKeiCollectTaxation("00").TargetAmountForMoney += _allKeiCollectTaxation(juncnt).TargetAmountForMoney
                        _allKeiCollectTaxation("00").TargetAmountForRate += _allKeiCollectTaxation(juncnt).TargetAmountForRate
                    End If
                Next

                '経費（共通・項目①）
                For j As Integer = 1 To _workAreaCnt

                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)

                    If _workAllChoku(juncnt) <> 0 Then
                        ' The rate is looked up against the all-area total in "00", which is only
                        ' complete once the previous loop has visited every area. That is why
                        ' accumulation and rate calculation are kept in separate loops: merging
                        ' them would apply each area's rate to a partial total.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(juncnt), _allKeiCollectTaxation(juncnt), "1", _allKeiCollectTaxation("00").TargetAmountForRate, 0)
                        ' Each area's cost, calculated against the shared total, is summed into
                        ' "00". The last argument here is 0, whereas GetTotalIpankanrihi passes 1
                        ' for the same category.
                        _allKeiCollectTaxation("00").Costs += _allKeiCollectTaxation(juncnt).Costs
                    End If
                Next

                For j As Integer = 0 To 10
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    Dim genbaKankyouEntity As New DocumentPrintEntity
                    _genbaKankyou.Add(juncnt, genbaKankyouEntity)
                Next

                ' ReplaceToWork is called with the area number before each calculation that reads
                ' _directConstructionCosts or _commonTemporaryConstruction. Moving such a read
                ' above that call would pair it with the arguments of an earlier call.
                For j As Integer = 1 To _workAreaCnt
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    ' ImageUp is compared as text, not as a number, so any value that sorts after
                    ' "0" passes. Note that this line uses AndAlso while the matching loop below
                    ' uses And, which evaluates both sides.
                    If _workAllChoku(juncnt) <> 0 AndAlso _workExpensesBasic(juncnt).ImageUp > "0" Then
                        'ワーク置き換え'
                        ReplaceToWork(j, _directConstructionCosts, _commonTemporaryConstruction _
                                      , _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        ' The area's settings are copied onto the entity first, because
                        ' CalcImageUpCostsTargetAmount receives the entity itself.
                        _genbaKankyou(juncnt).WorkKubun = _workExpensesBasic(juncnt).WorkKubun.ToString
                        _genbaKankyou(juncnt).TypeNbr = _workExpensesBasic(juncnt).TypeNbr.ToString
                        _genbaKankyou(juncnt).OrderOrgan = _workExpensesBasic(juncnt).OrderOrgan.ToString
                        ' This loop copies the area's own ImageUpForWaterAndSewage and leaves
                        ' FirstOrChange unset. GetTotalIpankanrihi instead sets those to 0 and 1.
                        _genbaKankyou(juncnt).ImageUpForWaterAndSewage = _workExpensesBasic(juncnt).ImageUpForWaterAndSewage
                        _genbaKankyou(juncnt).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(_genbaKankyou(juncnt), _directConstructionCosts, _commonTemporaryConstruction)
                        _genbaKankyou(juncnt).TargetAmountForRate = _genbaKankyou(juncnt).TargetAmountForMoney
                        ' Both "00" totals grow only for areas that pass the direct cost and
                        ' ImageUp tests.
                        _genbaKankyou("00").TargetAmountForMoney += _genbaKankyou(juncnt).TargetAmountForMoney
                        _genbaKankyou("00").TargetAmountForRate += _genbaKankyou(juncnt).TargetAmountForRate
                    End If
                Next
                '項目②
                For j As Integer = 1 To _workAreaCnt
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    If _workAllChoku(juncnt) <> 0 And _workExpensesBasic(juncnt).ImageUp > "0" Then
                        ' As with item ①, the rate uses the finished all-area total in
                        ' _genbaKankyou("00"). The condition must select the same areas as the
                        ' loop above, or an area would receive a cost without contributing to the
                        ' total.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(juncnt), _genbaKankyou(juncnt), "4", _genbaKankyou("00").TargetAmountForRate, 0)
                        ' Areas that fail the test never reach CalcExpenseRatio. Their Costs stay
                        ' at new-entity values, and those values still enter the site cost sum
                        ' below.
                        _genbaKankyou("00").Costs += _genbaKankyou(juncnt).Costs
                    End If

                Next
                '-----------------------------------------------
                '現場用費
                For j As Integer = 0 To 10
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    _genyooHi.Add(juncnt, 0)
                Next

                '現場用費
                For k As Integer = 1 To _workAreaCnt
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(k, 2)
                    'ワーク置き換え'
                    ReplaceToWork(k, _directConstructionCosts, _commonTemporaryConstruction _
                                  , _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' Site costs for an area are E11 plus F11 of the common temporary table, plus
                    ' item ① and item ② costs. For example, 100 + 50 + 2000 + 300 = 2450. Unlike
                    ' the calculation loops, this loop runs for every area whether or not its
                    ' direct cost is zero.
                    _genyooHi(juncnt) = _commonTemporaryConstruction("E", "11") + _commonTemporaryConstruction("F", "11") + _allKeiCollectTaxation(juncnt).Costs + _genbaKankyou(juncnt).Costs
                    ' A console trace of the site cost formula and its four parts. It changes no
                    ' figure.
                    Console.WriteLine("(県) G9=E11+F11+G5+G8 " & _genyooHi(juncnt) & " = " & _commonTemporaryConstruction("E", "11") & " + " & _commonTemporaryConstruction("F", "11") & " + " & _allKeiCollectTaxation(juncnt).Costs & " + " & _genbaKankyou(juncnt).Costs)

                    '現場用費合計
                    _genyooHi("00") += _genyooHi(juncnt)
                Next

                For j As Integer = 0 To 10
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    _junKouItf.Add(juncnt, 0)
                Next
                '純工事費（項目①～②の計　工種）
                For k As Integer = 1 To _workAreaCnt
                    ' This loop runs for every area, so areas with zero direct cost still get a
                    ' net construction cost and still add it to "00".
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(k, 2)
                    'ワーク置き換え'
                    ReplaceToWork(k, _directConstructionCosts, _commonTemporaryConstruction _
                                  , _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' Net construction cost is the area's D11 direct cost plus its site costs. For
                    ' example, 10000 + 2450 = 12450. D11 goes through ToString and is then parsed
                    ' back to Decimal.
                    _junKouItf(juncnt) = Convert.ToDecimal(_directConstructionCosts("D11").ToString()) + _genyooHi(juncnt)
                    ' The "00" entry ends as the all-area net construction cost, for example 12450
                    ' + 8000 = 20450 for two areas.
                    _junKouItf("00") += _junKouItf(juncnt)
                    ' After the plus sign the trace prints the running "00" total, not the area's
                    ' site cost. It changes no figure.
                    Console.WriteLine("純工事費 ( " & juncnt & " )" & _junKouItf(juncnt) & " = " & _directConstructionCosts("D11").ToString() & " + " & _junKouItf("00"))
                Next

                ' These three dictionaries are seeded together because the next two loops fill
                ' them together.
                For j As Integer = 0 To 10
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    Dim _kouSuuEntity As New DocumentPrintEntity
                    _kouSuu.Add(juncnt, _kouSuuEntity)
                    _kouljiGenka.Add(juncnt, 0)
                    _genkankei.Add(juncnt, 0)
                Next

                For k As Integer = 1 To _workAreaCnt
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(k, 2)
                    If _workAllChoku(juncnt) <> 0 Then
                        'ワーク置き換え'
                        ReplaceToWork(k, _directConstructionCosts, _commonTemporaryConstruction _
                                      , _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        ' The site management target for the area comes from its disposal target
                        ' and its net construction cost. It is stored as the dictionary value and
                        ' as both targets of the entity.
                        _genkankei(juncnt) = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun, _commonTempKen101(juncnt).TargetAmountForMoney, _junKouItf(juncnt), _directConstructionCosts, _commonTemporaryConstruction, Nothing)
                        _kouSuu(juncnt).TargetAmountForMoney = _genkankei(juncnt)
                        _kouSuu(juncnt).TargetAmountForRate = _genkankei(juncnt)
                        ' This all-area sum is the rate base that the next loop passes for every
                        ' area.
                        _genkankei("00") += _genkankei(juncnt)
                    End If
                Next

                For j As Integer = 0 To 10
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    _genyoukanri.Add(juncnt, 0)
                Next

                For k As Integer = 1 To _workAreaCnt
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(k, 2)
                    If _workAllChoku(juncnt) <> 0 Then
                        ' Site management costs are rated against the sum of every area's target
                        ' amount in _genkankei("00"), so this must run after the previous loop has
                        ' finished.
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(juncnt), _kouSuu(juncnt), "2", _genkankei("00"), 0)
                        ' _kouSuu keeps the whole entity, while _kouljiGenka keeps just its cost.
                        ' The printed rows read _kouljiGenka.
                        _kouljiGenka(juncnt) = _kouSuu(juncnt).Costs '項目④を工事原価と一致させる為の修正
                        _kouljiGenka("00") += _kouSuu(juncnt).Costs
                    End If
                Next

                For j As Integer = 0 To 10
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    _kouSuuTotal.Add(juncnt, 0)
                Next

                '工事原価（項目④～⑤の計 工種）
                For k As Integer = 1 To _workAreaCnt
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(k, 2)
                    ' The cost price for an area is its net construction cost plus its site
                    ' management cost, for example 12450 + 1500 = 13950. Areas with zero direct
                    ' cost get their net cost plus 0.
                    _kouSuuTotal(juncnt) = _junKouItf(juncnt) + _kouljiGenka(juncnt)
                    _kouSuuTotal("00") += _kouSuuTotal(juncnt)
                    Console.WriteLine("工事原価 ( " & juncnt & " )" & _kouSuuTotal(juncnt) & " = " & _junKouItf(juncnt) & " + " & _kouSuu(juncnt).Costs)
                Next

                ' The remaining eight dictionaries are seeded in one pass, each with a new entity,
                ' zero or an empty string.
                For j As Integer = 0 To 10
                    Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    Dim _ippanKanrihiEntity As New DocumentPrintEntity
                    _ippanKanrihi.Add(juncnt, _ippanKanrihiEntity)
                    _ippanKanrihiTotal.Add(juncnt, 0)
                    _kouzi.Add(juncnt, 0)
                    _keisanKeisiki.Add(juncnt, "")
                    _genka.Add(juncnt, 0)
                    _tesuryoTotal.Add(juncnt, 0)
                    _genkatesuryomyou.Add(juncnt, 0)
                    _kougen.Add(juncnt, 0)
                Next

                '（本庁のみ）
                '一般管理費等
                '項目④⑤の和が工事価格平均金額にならない為、計算方法を変更
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then

                    ' This runs only when the first character of the all-area OrderOrgan compares
                    ' equal to 1. The one-character string is converted to a number for that
                    ' comparison, so a non-numeric first character throws InvalidCastException.
                    For j As Integer = 1 To _workAreaCnt
                        Dim juncnt As String = CommonDocumentPrint.ChangeStrings(j, 2)
                        'ワーク置き換え'
                        ReplaceToWork(j, _directConstructionCosts, _commonTemporaryConstruction _
                                      , _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        ' Each area's general administrative target comes from its cost price and
                        ' its disposal target. The loop does not check direct cost, so zero-cost
                        ' areas still get a target and add it to "00".
                        _ippanKanrihi(juncnt).TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(_kouSuuTotal(juncnt), _directConstructionCosts, _commonTemporaryConstruction, _commonTempKen101(juncnt).TargetAmountForMoney)
                        _ippanKanrihiTotal(juncnt) = _ippanKanrihi(juncnt).TargetAmountForMoney

                        ' This sum is the denominator in the proportional split below. A zero sum
                        ' makes that division throw.
                        _ippanKanrihiTotal("00") += _ippanKanrihi(juncnt).TargetAmountForMoney

                    Next

                End If

                ' Same condition as the block above, so both blocks run for the same OrderOrgan
                ' values.
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then

                    '一般管理費等
                    If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 And _workExpensesBasic("00").WorkKubun = 1 Then
                        ' For work classification 1, the whole dictionaries go to
                        ' GetTotalIpankanrihi1, and the printed area's own entries feed
                        ' IPankanrihikeisan. Other classifications compute one all-area cost and
                        ' split it.
                        If _workAllChoku(workCnt) <> 0 Then
                            '一般管理費等取得
                            GetTotalIpankanrihi1(_ippanKanrihi, _tesuryoTotal, _genka, _keisanKeisiki)
                            ' _genkatesuryomyou and _kougen are assigned nowhere else in this
                            ' method. Any non-zero amount in the general administrative and
                            ' construction price rows therefore has to come through these
                            ' arguments.
                            CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(workCnt), _kouSuuTotal(workCnt), _ippanKanrihi(workCnt).Costs, _tesuryoTotal(workCnt), _genkatesuryomyou(workCnt), _kougen(workCnt), 0, _dispExpensesCommon(workCnt, "54"))
                        End If
                    Else
                        ' Only the printed area's direct cost is checked here, yet the general
                        ' administrative figures below are computed for all areas together.
                        If _workAllChoku(workCnt) <> 0 Then
                            '一般管理費等取得
                            'ワーク置き換え'
                            ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction _
                                          , _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                            ' Visual Basic copies a ByRef property argument back after the call.
                            ' So _tesuryoTotal("00") receives the GetHosyohi amount, and
                            ' _genka("00") and _keisanKeisiki("00") receive the rate and name
                            ' values.
                            GetTotalIpankanrihi(_ippanKanrihi("00"), _tesuryoTotal("00"), _genka("00"), _keisanKeisiki("00"))

                            '一般管理費等(_kouzi("00"))の各エリア按分
                            _kouzi("00") = _ippanKanrihi("00").Costs
                            ' This allocates the all-area general administrative cost to the
                            ' printed area in proportion to its target amount. Int truncates
                            ' toward negative infinity. For example, with 1000 in total and area
                            ' targets of 300 out of 900, the share is Int(333.33) = 333. Area
                            ' shares can therefore add up to less than the total. A zero "00"
                            ' total makes Decimal division throw DivideByZeroException, which the
                            ' DbException handler does not catch.
                            _kouzi(workCnt) = Int(_kouzi("00") * _ippanKanrihiTotal(workCnt) / _ippanKanrihiTotal("00"))
                            ' The GetHosyohi amount is split the same way, with the same
                            ' truncation. For example, 90 in total with area targets of 300 out of
                            ' 900 gives Int(90 * 300 / 900) = 30.
                            _tesuryoTotal(workCnt) = Int(_tesuryoTotal("00") * _ippanKanrihiTotal(workCnt) / _ippanKanrihiTotal("00"))

                            ' The allocated share is used here in place of
                            ' _ippanKanrihi(workCnt).Costs.
                            CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(workCnt), _kouSuuTotal(workCnt), _kouzi(workCnt), _tesuryoTotal(workCnt), _genkatesuryomyou(workCnt), _kougen(workCnt), 0, _dispExpensesCommon(workCnt, "54"))

                        End If
                    End If
                Else


                    ' For other organizations, general administrative figures are computed only
                    ' when areaCnt is 1. Otherwise the "00" and workCnt entries keep their seeded
                    ' zeros.
                    If areaCnt = 1 Then
                        ' This checks the all-area direct cost, using > 0 rather than the <> 0
                        ' used elsewhere.
                        If _workAllChoku("00") > 0 Then
                            '一般管理費等取得
                            'ワーク置き換え'
                            ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction _
                                          , _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                            ' Same copy-back as in the head-office branch: the GetHosyohi amount
                            ' lands in _tesuryoTotal("00").
                            GetTotalIpankanrihi(_ippanKanrihi("00"), _tesuryoTotal("00"), _genka("00"), _keisanKeisiki("00"))
                            ' Every argument here uses key "00", so these are all-area figures
                            ' with no proportional split.
                            CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"), _kouSuuTotal("00"), _ippanKanrihi("00").Costs, _tesuryoTotal("00"), _genkatesuryomyou("00"), _kougen("00"), 0, _dispExpensesCommon("00", "54"))

                        End If

                    End If
                End If

                '内訳書表示データを出力する
                '******************************
                '共通仮設費
                '******************************
                _uchiwakeEntity.Indent = 1
                ' The first summary row is placed at _directConstructionDataCnt + 2, which is
                ' ahead of the copied detail rows.
                _uchiwakeEntity.Nbr = _directConstructionDataCnt + 2
                ' Every summary row this method adds uses KousyuNbr 9.
                _uchiwakeEntity.KousyuNbr = 9
                '積算書か見積書か確認'
                If _reportKbn = 3 Then
                    ' Report kind 3 gets the shorter label. The other kinds print the label with 計
                    ' appended.
                    _uchiwakeEntity.Himoku1 = "共通仮設費"
                Else
                    _uchiwakeEntity.Himoku1 = "共通仮設費計"
                End If

                _uchiwakeEntity.Himoku2 = ""
                _uchiwakeEntity.Himoku3 = ""
                _uchiwakeEntity.Volume1 = 1
                _uchiwakeEntity.Tani = "式"
                _uchiwakeEntity.Tanka1 = ""
                ' Both amount columns of this row show the printed area's site cost.
                _uchiwakeEntity.Kingaku1 = _genyooHi(workCnt)
                _uchiwakeEntity.Volume2 = ""
                _uchiwakeEntity.Tanka2 = ""
                _uchiwakeEntity.Kingaku2 = _genyooHi(workCnt)
                _uchiwakeEntity.KeihiKbn = ""
                _uchiwakeEntity.Tekiyo1 = ""
                _uchiwakeEntity.Tekiyo2 = ""
                _uchiwakeEntity.Tekiyo3 = ""

                'データを生成'
                SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)
                ' Only work classification 3 lists the breakdown rows under the common temporary
                ' cost row.
                If _workExpensesBasic("00").WorkKubun = 3 Then
                    ' Breakdown rows follow the common temporary row by raising Nbr one at a time,
                    ' so they stay consecutive.
                    _uchiwakeEntity.Indent = 3
                    _uchiwakeEntity.Nbr += 1
                    _uchiwakeEntity.KousyuNbr = 9
                    _uchiwakeEntity.Himoku1 = "運搬費～営繕費等（率計上）"
                    _uchiwakeEntity.Himoku2 = ""
                    _uchiwakeEntity.Himoku3 = ""
                    _uchiwakeEntity.Volume1 = 1
                    _uchiwakeEntity.Tani = "式"
                    _uchiwakeEntity.Tanka1 = ""
                    ' The printed area's item ① cost.
                    _uchiwakeEntity.Kingaku1 = _allKeiCollectTaxation(workCnt).Costs
                    _uchiwakeEntity.Volume2 = ""
                    _uchiwakeEntity.Tanka2 = ""
                    _uchiwakeEntity.Kingaku2 = _allKeiCollectTaxation(workCnt).Costs
                    _uchiwakeEntity.KeihiKbn = ""
                    _uchiwakeEntity.Tekiyo1 = ""
                    _uchiwakeEntity.Tekiyo2 = ""
                    _uchiwakeEntity.Tekiyo3 = ""

                    'データを生成'
                    SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)


                    '全経費の内訳
                    For Each item In _himokuList.n
                        If item.Key = "E" Then
                            Continue For
                        End If
                        If item.Key = "F" Then
                            Continue For
                        End If
                        ' E and F are skipped before this line because CInt would throw on a
                        ' non-numeric key. Any other non-numeric key still throws here. Keys
                        ' numbered 8 and above are never listed.
                        If CInt(item.Key) >= 8 Then
                            Continue For
                        End If
                        ' Items with a zero amount produce no row.
                        If _dispExpensesCommon(workCnt, item.Key) = 0 Then
                            Continue For
                        End If
                        _uchiwakeEntity.Indent = 3
                        _uchiwakeEntity.Nbr += 1
                        _uchiwakeEntity.KousyuNbr = 9
                        ' The label is the _himokuList entry's value, and the amount is looked up
                        ' in _dispExpensesCommon under the same key.
                        _uchiwakeEntity.Himoku1 = item.Value
                        _uchiwakeEntity.Himoku2 = ""
                        _uchiwakeEntity.Himoku3 = ""
                        _uchiwakeEntity.Volume1 = 1
                        _uchiwakeEntity.Tani = "式"
                        _uchiwakeEntity.Tanka1 = ""
                        _uchiwakeEntity.Kingaku1 = _dispExpensesCommon(workCnt, item.Key)
                        _uchiwakeEntity.Volume2 = ""
                        _uchiwakeEntity.Tanka2 = ""
                        _uchiwakeEntity.Kingaku2 = _dispExpensesCommon(workCnt, item.Key)
                        _uchiwakeEntity.KeihiKbn = ""
                        _uchiwakeEntity.Tekiyo1 = ""
                        _uchiwakeEntity.Tekiyo2 = ""
                        _uchiwakeEntity.Tekiyo3 = ""

                        'データを生成'
                        SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)
                    Next
                    '現場環境改善費の計上
                    If _genbaKankyou(workCnt).Costs > 0 Then
                        ' The row is reached only when the printed area's item ② cost is positive,
                        ' so zero and negative amounts are left out.
                        _uchiwakeEntity.Indent = 3
                        _uchiwakeEntity.Nbr += 1
                        _uchiwakeEntity.KousyuNbr = 9
                        _uchiwakeEntity.Himoku1 = "現場環境改善費"
                        _uchiwakeEntity.Himoku2 = ""
                        _uchiwakeEntity.Himoku3 = ""
                        _uchiwakeEntity.Volume1 = 1
                        _uchiwakeEntity.Tani = "式"
                        _uchiwakeEntity.Tanka1 = ""
                        ' The printed area's item ② cost, the same value that entered its site
                        ' cost.
                        _uchiwakeEntity.Kingaku1 = _genbaKankyou(workCnt).Costs
                        _uchiwakeEntity.Volume2 = ""
                        _uchiwakeEntity.Tanka2 = ""
                        _uchiwakeEntity.Kingaku2 = _genbaKankyou(workCnt).Costs
                        _uchiwakeEntity.KeihiKbn = ""
                        _uchiwakeEntity.Tekiyo1 = ""
                        _uchiwakeEntity.Tekiyo2 = ""
                        _uchiwakeEntity.Tekiyo3 = ""

                        'データを生成'
                        SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)
                    End If

                End If

                ''******************************
                ''純工事費
                ''******************************
                DataCounter = _uchiwakeEntity.Nbr
                ' The rows from here continue from the last Nbr used, whether or not the breakdown
                ' rows were written.
                DataCounter = DataCounter + 1
                ' The same entity instance is reused for every row, so each row reassigns all of
                ' its fields before SetUchiwakeDetailData. A field left unset would carry over
                ' from the previous row.
                If _reportKbn = 3 Then
                    ' Report kind 3 indents this subtotal one level. Other kinds put it at level
                    ' 0, and the rows below use the same rule.
                    _uchiwakeEntity.Indent = 1
                Else
                    _uchiwakeEntity.Indent = 0
                End If
                _uchiwakeEntity.Nbr = DataCounter
                _uchiwakeEntity.KousyuNbr = 9
                _uchiwakeEntity.Himoku1 = "純工事費"
                _uchiwakeEntity.Himoku2 = ""
                _uchiwakeEntity.Himoku3 = ""
                _uchiwakeEntity.Volume1 = 1
                _uchiwakeEntity.Tani = "式"
                _uchiwakeEntity.Tanka1 = ""
                ' The printed area's net construction cost.
                _uchiwakeEntity.Kingaku1 = _junKouItf(workCnt)
                _uchiwakeEntity.Volume2 = ""
                _uchiwakeEntity.Tanka2 = ""
                _uchiwakeEntity.Kingaku2 = _junKouItf(workCnt)
                _uchiwakeEntity.KeihiKbn = ""
                _uchiwakeEntity.Tekiyo1 = ""
                _uchiwakeEntity.Tekiyo2 = ""
                _uchiwakeEntity.Tekiyo3 = ""
                'データを生成'
                SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)

                ''******************************
                ''現場管理費
                ''******************************
                DataCounter = DataCounter + 1
                ' The site management row is always indented one level, unlike the subtotal rows
                ' around it.
                _uchiwakeEntity.Indent = 1
                _uchiwakeEntity.Nbr = DataCounter
                _uchiwakeEntity.KousyuNbr = 9
                _uchiwakeEntity.Himoku1 = "現場管理費"
                _uchiwakeEntity.Himoku2 = ""
                _uchiwakeEntity.Himoku3 = ""
                _uchiwakeEntity.Volume1 = 1
                _uchiwakeEntity.Tani = "式"
                _uchiwakeEntity.Tanka1 = ""
                ' Shows only the site management cost, not the cost price.
                _uchiwakeEntity.Kingaku1 = _kouljiGenka(workCnt)
                _uchiwakeEntity.Volume2 = ""
                _uchiwakeEntity.Tanka2 = ""
                _uchiwakeEntity.Kingaku2 = _kouljiGenka(workCnt)
                _uchiwakeEntity.KeihiKbn = ""
                _uchiwakeEntity.Tekiyo1 = ""
                _uchiwakeEntity.Tekiyo2 = ""
                _uchiwakeEntity.Tekiyo3 = ""

                'データを生成'
                SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)

                ''******************************
                ''工事原価小計
                ''******************************
                DataCounter = DataCounter + 1
                If _reportKbn = 3 Then
                    _uchiwakeEntity.Indent = 1
                Else
                    _uchiwakeEntity.Indent = 0
                End If
                _uchiwakeEntity.Nbr = DataCounter
                _uchiwakeEntity.KousyuNbr = 9
                _uchiwakeEntity.Himoku1 = "工事原価"
                _uchiwakeEntity.Himoku2 = ""
                _uchiwakeEntity.Himoku3 = ""
                _uchiwakeEntity.Volume1 = 1
                _uchiwakeEntity.Tani = "式"
                _uchiwakeEntity.Tanka1 = ""
                ' Head-office estimates print per-area figures. Other organizations print the "00"
                ' totals when there is a single area.
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    _uchiwakeEntity.Kingaku1 = _kouSuuTotal(workCnt)
                Else
                    If areaCnt = 1 Then
                        ' When areaCnt is 1, this prints the all-area total rather than the entry
                        ' under workCnt.
                        _uchiwakeEntity.Kingaku1 = _kouSuuTotal("00")
                    Else
                        _uchiwakeEntity.Kingaku1 = _kouSuuTotal(workCnt)
                    End If
                End If

                _uchiwakeEntity.Volume2 = ""
                _uchiwakeEntity.Tanka2 = ""
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    ' The second amount column of the cost price row shows the site management
                    ' cost, not the cost price, so the two columns differ.
                    _uchiwakeEntity.Kingaku2 = _kouljiGenka(workCnt)
                Else
                    If areaCnt = 1 Then
                        _uchiwakeEntity.Kingaku2 = _kouljiGenka("00")
                    Else
                        _uchiwakeEntity.Kingaku2 = _kouljiGenka(workCnt)
                    End If
                End If

                _uchiwakeEntity.KeihiKbn = ""
                _uchiwakeEntity.Tekiyo1 = ""
                _uchiwakeEntity.Tekiyo2 = ""
                _uchiwakeEntity.Tekiyo3 = ""
                'データを生成'
                SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)


                '一括計上価格
                If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then
                    ' Head-office reports always print the general administrative and construction
                    ' price rows. Other organizations print them only when areaCnt is 1.
                    DataCounter = DataCounter + 1
                    _uchiwakeEntity.Indent = 1
                    _uchiwakeEntity.Nbr = DataCounter
                    _uchiwakeEntity.KousyuNbr = 9
                    _uchiwakeEntity.Himoku1 = "一般管理費等"
                    _uchiwakeEntity.Himoku2 = ""
                    _uchiwakeEntity.Himoku3 = ""
                    _uchiwakeEntity.Volume1 = 1
                    _uchiwakeEntity.Tani = "式"
                    _uchiwakeEntity.Tanka1 = ""
                    ' The general administrative row shows the sum of the two amounts produced
                    ' alongside IPankanrihikeisan.
                    _uchiwakeEntity.Kingaku1 = _genkatesuryomyou(workCnt) + _tesuryoTotal(workCnt)
                    _uchiwakeEntity.Volume2 = ""
                    _uchiwakeEntity.Tanka2 = ""
                    _uchiwakeEntity.Kingaku2 = _genkatesuryomyou(workCnt) + _tesuryoTotal(workCnt)
                    _uchiwakeEntity.KeihiKbn = ""
                    _uchiwakeEntity.Tekiyo1 = ""
                    _uchiwakeEntity.Tekiyo2 = ""
                    _uchiwakeEntity.Tekiyo3 = ""

                    'データを生成'
                    SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)


                    ' A console trace of the general administrative cost and the GetHosyohi
                    ' amount. It changes no figure.
                    Console.WriteLine("G18:" & _ippanKanrihi(workCnt).Costs & "G19:" & _tesuryoTotal(workCnt))
                    ' The row for expense key 54 is printed only when its amount is non-zero.
                    If _dispExpensesCommon(workCnt, "54") <> 0 Then
                        DataCounter = DataCounter + 1
                        _uchiwakeEntity.Indent = 1
                        _uchiwakeEntity.Nbr = DataCounter
                        _uchiwakeEntity.KousyuNbr = 9
                        ' The label depends on the first digit of the printed area's own
                        ' OrderOrgan: 0 selects 業務委託料, and any other value selects 一括計上価格.
                        If _workExpensesBasic(workCnt).OrderOrgan.ToString.Substring(0, 1) = 0 Then
                            _uchiwakeEntity.Himoku1 = "業務委託料"
                        Else
                            _uchiwakeEntity.Himoku1 = "一括計上価格"
                        End If

                        _uchiwakeEntity.Himoku2 = ""
                        _uchiwakeEntity.Himoku3 = ""
                        _uchiwakeEntity.Volume1 = 1
                        _uchiwakeEntity.Tani = "式"
                        _uchiwakeEntity.Tanka1 = ""
                        ' The key "54" amount, the same entry passed to IPankanrihikeisan above.
                        _uchiwakeEntity.Kingaku1 = _dispExpensesCommon(workCnt, "54")
                        _uchiwakeEntity.Volume2 = ""
                        _uchiwakeEntity.Tanka2 = ""
                        _uchiwakeEntity.Kingaku2 = _dispExpensesCommon(workCnt, "54")
                        _uchiwakeEntity.KeihiKbn = ""
                        _uchiwakeEntity.Tekiyo1 = ""
                        _uchiwakeEntity.Tekiyo2 = ""
                        _uchiwakeEntity.Tekiyo3 = ""

                        'データを生成'
                        SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)
                    End If

                    ' The construction price row closes the head-office block. Its indent again
                    ' depends on report kind 3.
                    DataCounter = DataCounter + 1
                    If _reportKbn = 3 Then
                        _uchiwakeEntity.Indent = 1
                    Else
                        _uchiwakeEntity.Indent = 0
                    End If
                    _uchiwakeEntity.Nbr = DataCounter
                    _uchiwakeEntity.KousyuNbr = 9
                    _uchiwakeEntity.Himoku1 = "工事価格"
                    _uchiwakeEntity.Himoku2 = ""
                    _uchiwakeEntity.Himoku3 = ""
                    _uchiwakeEntity.Volume1 = 1
                    _uchiwakeEntity.Tani = "式"
                    _uchiwakeEntity.Tanka1 = ""
                    ' Stays 0 when the printed area's direct cost is zero, because
                    ' IPankanrihikeisan is then skipped.
                    _uchiwakeEntity.Kingaku1 = _kougen(workCnt)
                    _uchiwakeEntity.Volume2 = ""
                    _uchiwakeEntity.Tanka2 = ""
                    _uchiwakeEntity.Kingaku2 = _kougen(workCnt)
                    _uchiwakeEntity.KeihiKbn = ""
                    _uchiwakeEntity.Tekiyo1 = ""
                    _uchiwakeEntity.Tekiyo2 = ""
                    _uchiwakeEntity.Tekiyo3 = ""

                    'データを生成'
                    SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)

                Else
                    ' For organizations other than the head office, the general administrative and
                    ' construction price rows exist only for a single-area report, and they use
                    ' the "00" figures.
                    If areaCnt = 1 Then
                        DataCounter = DataCounter + 1
                        ' Indent 2, one level deeper than the head-office version of the same row.
                        _uchiwakeEntity.Indent = 2
                        _uchiwakeEntity.Nbr = DataCounter
                        _uchiwakeEntity.KousyuNbr = 9
                        _uchiwakeEntity.Himoku1 = "一般管理費等"
                        _uchiwakeEntity.Himoku2 = ""
                        _uchiwakeEntity.Himoku3 = ""
                        _uchiwakeEntity.Volume1 = 1
                        _uchiwakeEntity.Tani = "式"
                        _uchiwakeEntity.Tanka1 = ""
                        ' These "00" figures come from the areaCnt 1 branch above. They are still
                        ' 0 if _workAllChoku("00") was not positive.
                        _uchiwakeEntity.Kingaku1 = _genkatesuryomyou("00") + _tesuryoTotal("00")
                        _uchiwakeEntity.Volume2 = ""
                        _uchiwakeEntity.Tanka2 = ""
                        _uchiwakeEntity.Kingaku2 = _genkatesuryomyou("00") + _tesuryoTotal("00")
                        _uchiwakeEntity.KeihiKbn = ""
                        _uchiwakeEntity.Tekiyo1 = ""
                        _uchiwakeEntity.Tekiyo2 = ""
                        _uchiwakeEntity.Tekiyo3 = ""

                        'データを生成'
                        SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)

                        Console.WriteLine("G18:" & _ippanKanrihi("00").Costs & "G19:" & _tesuryoTotal("00"))
                        If _dispExpensesCommon("00", "54") <> 0 Then
                            DataCounter = DataCounter + 1
                            _uchiwakeEntity.Indent = 2
                            _uchiwakeEntity.Nbr = DataCounter
                            _uchiwakeEntity.KousyuNbr = 9
                            ' The label comes from the all-area OrderOrgan here, while the
                            ' head-office branch uses the printed area's OrderOrgan.
                            If _workExpensesBasic("00").OrderOrgan.ToString.Substring(0, 1) = 0 Then
                                _uchiwakeEntity.Himoku1 = "業務委託料"
                            Else
                                _uchiwakeEntity.Himoku1 = "一括計上価格"
                            End If

                            _uchiwakeEntity.Himoku2 = ""
                            _uchiwakeEntity.Himoku3 = ""
                            _uchiwakeEntity.Volume1 = 1
                            _uchiwakeEntity.Tani = "式"
                            _uchiwakeEntity.Tanka1 = ""
                            _uchiwakeEntity.Kingaku1 = _dispExpensesCommon("00", "54")
                            _uchiwakeEntity.Volume2 = ""
                            _uchiwakeEntity.Tanka2 = ""
                            _uchiwakeEntity.Kingaku2 = _dispExpensesCommon("00", "54")
                            _uchiwakeEntity.KeihiKbn = ""
                            _uchiwakeEntity.Tekiyo1 = ""
                            _uchiwakeEntity.Tekiyo2 = ""
                            _uchiwakeEntity.Tekiyo3 = ""


                            'データを生成'
                            SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)
                        End If
                        DataCounter = DataCounter + 1
                        If _reportKbn = 3 Then
                            _uchiwakeEntity.Indent = 1
                        Else
                            _uchiwakeEntity.Indent = 0
                        End If
                        _uchiwakeEntity.Nbr = DataCounter
                        _uchiwakeEntity.KousyuNbr = 9
                        _uchiwakeEntity.Himoku1 = "工事価格"
                        _uchiwakeEntity.Himoku2 = ""
                        _uchiwakeEntity.Himoku3 = ""
                        _uchiwakeEntity.Volume1 = 1
                        _uchiwakeEntity.Tani = "式"
                        _uchiwakeEntity.Tanka1 = ""
                        ' The all-area construction price, the "00" value passed to
                        ' IPankanrihikeisan above.
                        _uchiwakeEntity.Kingaku1 = _kougen("00")
                        _uchiwakeEntity.Volume2 = ""
                        _uchiwakeEntity.Tanka2 = ""
                        _uchiwakeEntity.Kingaku2 = _kougen("00")
                        _uchiwakeEntity.KeihiKbn = ""
                        _uchiwakeEntity.Tekiyo1 = ""
                        _uchiwakeEntity.Tekiyo2 = ""
                        _uchiwakeEntity.Tekiyo3 = ""

                        'データを生成'
                        SetUchiwakeDetailData(_uchiwakeEntity, data, areaCnt)
                    End If
                End If
            Catch er As DbException
                ' Only DbException is logged and rethrown. Other exceptions propagate without
                ' logging.
                Logger.WriteError(er)
                ' Rethrowing the caught variable makes the reported stack trace start at this line
                ' rather than where the error arose.
                Throw er
            End Try
        End Sub
    End Class

End Namespace
