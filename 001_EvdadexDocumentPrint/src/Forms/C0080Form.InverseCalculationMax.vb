' Part of C0080Form that inverts the price calculation: from the planned price typed into
' YoteiKakakuTextBoxEx, it searches for the direct construction cost that produces that price.
' Each trial value goes through the whole chain of common temporary cost, site environment cost,
' site management cost, construction cost, and general administration with guarantee cost. The
' chain ends in the construction price from CommonDocumentPrint.IPankanrihikeisan, and that price
' steers a bisection. The form fields _Expense, _initData and _Header, and the combo and radio
' controls, must be set before the call. Results are written into slot 2 of the form's cost
' arrays, and each rate lookup is skipped when its target amount has not changed since the
' previous trial.
Option Explicit On

Imports Evdadex.Common
Imports Tortalix.Standard.Data
Imports Evdadex.Common.DocumentPrint.Forms
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Evdadex.Operation
Imports Tortalix.Standard.Utilities

Namespace Forms
    Partial Public Class C0080Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        '一括入力時に保存するヘッダー情報

        ''' <summary>
        ''' 見積金額から直接工事費（計上済項目）を求める
        ''' </summary>
        ''' <param name="YoteiMin"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function InverseCalculationDirectMax(YoteiMin As Decimal) As Decimal

            ' Works back from the planned price in YoteiKakakuTextBoxEx to the direct construction
            ' cost whose construction price fits within the allowed range. It first bisects over
            ' the whole range, then bisects a fixed window above that result for the highest
            ' cost whose price equals YoteiMax. _KojiKakaku and the related arrays are left
            ' holding the figures for slot 2.
            Dim YoteiMax As Decimal = 0    '見積上限額
            ' A fresh DocumentPrintEntity is created before every CalcExpenseRatio call, and its
            ' Costs (and CostRate for general administration) are read straight back after the
            ' call.
            Dim middleData As DocumentPrintEntity

            '直接工事費計(MAX)
            Dim SumChokohiMax As Decimal = 0
            '直接工事費計(MIN)
            Dim SumChokohiMin As Decimal = 0
            ' Holds the previous evaluated midpoint. Both loops treat SumChokohiPre =
            ' SumChokohiMid as the sign that snapping stopped the midpoint from moving, and that
            ' is how each search decides it has converged.
            Dim SumChokohiPre As Decimal = 0
            ' Return value. It takes the first search's final midpoint and is replaced in the
            ' second search only at a converged trial whose price equals YoteiMax exactly;
            ' otherwise the first result is returned.
            Dim SumChokohiDigi As Decimal = 0    '戻り値
            ' These hold the last target amount passed to each rate lookup. They start at 0 and
            ' are shared by both searches, so a lookup runs only when its target changes. A target
            ' of exactly 0 on the first trial skips the lookup and leaves the matching Ritubun
            ' field as it was.
            Dim Kyotu_KasetuPre As Decimal = 0
            Dim Genba_KankyoPre As Decimal = 0
            Dim Genba_KanriPre As Decimal = 0
            Dim SumIpanKanrihiPre As Decimal = 0

            ' Any exception, including a non-numeric price in CDec, goes to the Catch below.
            ' Commit is then skipped, and the Using block still disposes the operator.
            Try
                Using ExpenseRateDataOperator As New ExpenseRateDataOperator("local")

                    ' The transaction on the "local" operator spans both searches and is committed
                    ' only after both have finished.
                    ExpenseRateDataOperator.BeginTransaction()

                    ' An empty box counts as 0. The price then feeds both YoteiMax and the first
                    ' search's upper bound.
                    If YoteiKakakuTextBoxEx.Text.Equals(String.Empty) Then
                        _YoteiKingaku = 0
                    Else
                        _YoteiKingaku = CDec(YoteiKakakuTextBoxEx.Text)
                    End If

                    Dim Burden1 As Decimal = _YoteiKingaku

                    ' Upper limit on the construction price. A planned 12,345,000 gives 12,354,000
                    ' for work division "3" and 12,345,999 for any other division. The same 9000
                    ' and 999 figures reappear as the widths of the refining window further down.
                    If _initData.WorkKubun = "3" Then
                        YoteiMax = Burden1 + 9000
                    Else
                        YoteiMax = Burden1 + 999
                    End If

                    ' The loops read expense categories from this cloned array. Only
                    ' Kiki_HiChokohiFree, Genba_ExpenseKei_Pipe and element 9's total still read
                    ' _Expense directly.
                    _MaxExpense = CType(_Expense.Clone(), ExpenseCategory())

                    Dim Kiki_HiChokohiFree As Decimal = 0

                    ' These free parts (total less standard) are kept outside the rounding of the
                    ' direct cost. Element 10 is read through CombinedSlot.
                    Kiki_HiChokohiFree = _Expense(0).TotalExpense - _Expense(0).Standard
                    Dim Kiki_JigyoFree As Decimal = _Expense(1).TotalExpense - _Expense(1).Standard
                    Dim SozaiKiki_HiChokohiFree As Decimal = _Expense(CombinedSlot).TotalExpense - _Expense(CombinedSlot).Standard

                    ' These sums do not depend on the direct cost, so they are built once before
                    ' the searches rather than on every trial.
                    Dim Genba_KanriWaripikiGaku As Decimal = 0
                    Dim Genba_ExpenseKei_JigyoSon As Decimal = 0
                    Dim Genba_ExpenseKei_Codefaceted As Decimal = 0
                    Dim Genba_ExpenseKei_Pipe As Decimal = 0

                    Dim SumChokohiMid As Decimal
                    Dim i As Integer

                    ' Over elements 0 to 8, the first sum (site management, expenses and general
                    ' administration Ex parts) is taken out of the site management target. The
                    ' second sum (expenses and general administration Ex parts) is taken out of
                    ' the general administration target. The third sum (free loan machines and
                    ' supplied items) is added back to the site management target.
                    For j = 0 To 8 '社員人件費のとこです
                        Genba_KanriWaripikiGaku = Genba_KanriWaripikiGaku + _MaxExpense(j).SiteManagementCostsEx + _MaxExpense(j).ExpensesEx + _MaxExpense(j).EneralAdministrativeEx
                        Genba_ExpenseKei_JigyoSon = Genba_ExpenseKei_JigyoSon + _MaxExpense(j).ExpensesEx + _MaxExpense(j).EneralAdministrativeEx
                        Genba_ExpenseKei_Codefaceted = Genba_ExpenseKei_Codefaceted + _MaxExpense(j).FreeLoanMachine + _MaxExpense(j).SupplyCosts_General + _MaxExpense(j).SupplyCosts_Digits + _MaxExpense(j).SupplyCosts_PipeMateria
                    Next

                    ' Demolition work counts half of element 0's pipe material and half of its
                    ' supplied pipe material, each passed through TC separately, and this sum is
                    ' taken out of the site management target. Other divisions take out nothing.
                    If _initData.WorkKubun = EstimateDivisions.DemolitionWork.ToString("D") Then
                        Genba_ExpenseKei_Pipe = OriginalFunctions.TC(_Expense(0).PipeMaterialCost / 2, 1) + OriginalFunctions.TC(_Expense(0).SupplyCosts_PipeMateria / 2, 1)
                    Else
                        Genba_ExpenseKei_Pipe = 0
                    End If

                    ' Search range for the direct cost runs from 0 up to the planned price less
                    ' element 0's ExpensesEx and element 9's total, passed through TC.
                    SumChokohiMin = 0
                    SumChokohiMax = OriginalFunctions.TC(Burden1 - _MaxExpense(0).ExpensesEx - _Expense(9).TotalExpense, 1)
                    SumChokohiMid = (SumChokohiMin + SumChokohiMax) / 2
                    ' At most 999 trials; the loop normally ends earlier through one of the Exit
                    ' For branches below.
                    For i = 1 To 999

                        ' Each trial snaps the midpoint plus element 0's free part with RO
                        ' (division 3) or TC (other divisions), then strips the free part again.
                        ' SumChokohiMid therefore becomes the value actually evaluated and can be
                        ' compared with SumChokohiPre below. A non-numeric WorkKubun makes CDbl
                        ' throw.
                        If CDbl(_initData.WorkKubun) = 3 Then
                            _SumChokohi(2) = OriginalFunctions.RO(SumChokohiMid + Kiki_HiChokohiFree, -2)
                        Else
                            _SumChokohi(2) = OriginalFunctions.TC(SumChokohiMid + Kiki_HiChokohiFree, 1)
                        End If
                        SumChokohiMid = _SumChokohi(2) - Kiki_HiChokohiFree

                        '事業損失は最大（損失計の最大）
                        _SumJigyoSon(2) = _MaxExpense(1).TotalExpense
                        '処分費は最小
                        _SumSyobunhi(2) = _MaxExpense(0).DisposalCost

                        ' Disposal cost of the combined slot. It is added to element 0's disposal
                        ' cost in every disposal check and is subtracted with it from the later
                        ' targets.
                        Dim SozaiKiki_HiTo As Decimal = _MaxExpense(CombinedSlot).DisposalCost

                        ' Base for the disposal limit: the direct cost without element 0's
                        ' disposal cost, plus business loss and the free loan machine and supplied
                        ' items of elements 0 and 1, less their common temporary, site management
                        ' and expenses Ex parts. In demolition work, half of element 0's pipe
                        ' material is taken out and half of its supplied pipe material is added,
                        ' instead of the full supplied pipe material.
                        If _initData.WorkKubun = EstimateDivisions.DemolitionWork.ToString("D") Then
                            _KyotuSyobun(2) = _SumChokohi(2) - _SumSyobunhi(2) + _SumJigyoSon(2) - _
                                OriginalFunctions.TC(_MaxExpense(0).PipeMaterialCost / 2, 1) + OriginalFunctions.TC(_MaxExpense(0).SupplyCosts_PipeMateria / 2, 1) + _
                                _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General + _
                                _MaxExpense(1).FreeLoanMachine + _MaxExpense(1).SupplyCosts_General - _
                                _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _MaxExpense(0).ExpensesEx - _
                                _MaxExpense(1).CommonTemporaryEx - _MaxExpense(1).SiteManagementCostsEx - _MaxExpense(1).ExpensesEx
                        Else
                            _KyotuSyobun(2) = _SumChokohi(2) - _SumSyobunhi(2) + _SumJigyoSon(2) + _
                                _MaxExpense(0).SupplyCosts_PipeMateria + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General + _
                                _MaxExpense(1).FreeLoanMachine + _MaxExpense(1).SupplyCosts_General - _
                                _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _MaxExpense(0).ExpensesEx - _
                                _MaxExpense(1).CommonTemporaryEx - _MaxExpense(1).SiteManagementCostsEx - _MaxExpense(1).ExpensesEx
                        End If

                        ' Limits the disposal cost admitted into the common temporary target.
                        ' Organs "11" and "12" cap it at 3/97 of the base, so a base of 9,700,000
                        ' with disposal 400,000 admits TC of 300,000. Others cap it at 3 percent
                        ' of base plus disposal: the same figures give 400,000/10,100,000 ≈ 0.0396
                        ' > 0.03, so 303,000 goes through TC. A disposal of 300,000 on that base
                        ' is taken as is in both branches.
                        If _Header.OrderOrgan = "11" Or _Header.OrderOrgan = "12" Then '残土受け入れ
                            '処分費のチェック
                            If _SumSyobunhi(2) + SozaiKiki_HiTo <= (3 * _KyotuSyobun(2) / 97) Then

                                _SyobunKeihi(2) = _SumSyobunhi(2) + SozaiKiki_HiTo
                            Else
                                _SyobunKeihi(2) = OriginalFunctions.TC(3 * _KyotuSyobun(2) / 97, 1)
                            End If
                            '処分費　（R05.4.1ver2.03修正）
                        ElseIf ((_SumSyobunhi(2) + SozaiKiki_HiTo) / (_KyotuSyobun(2) + _SumSyobunhi(2) + SozaiKiki_HiTo) <= 0.03) Then
                            _SyobunKeihi(2) = _SumSyobunhi(2) + SozaiKiki_HiTo
                        Else
                            _SyobunKeihi(2) = OriginalFunctions.TC((_KyotuSyobun(2) + _SumSyobunhi(2) + SozaiKiki_HiTo) * 0.03, 1)
                        End If

                        '法令改正：R2.5.15～（旧：1,000万）
                        If _SyobunKeihi(2) > 30000000 Then
                            ' Whichever branch was taken, the admitted disposal cost never exceeds
                            ' 30,000,000.
                            _SyobunKeihi(2) = 30000000
                        End If

                        ' Target for the common temporary rate (kind "1") is the base plus the
                        ' admitted disposal cost, not the full disposal cost.
                        _KyotuKasetu(2) = _KyotuSyobun(2) + _SyobunKeihi(2)

                        '共通仮設費
                        If Kyotu_KasetuPre <> _KyotuKasetu(2) Then
                            '共通仮設費率
                            middleData = New DocumentPrintEntity
                            ' Reached only when the target moved since the last trial; otherwise
                            ' _Kyotu_Ritubun(2) keeps the amount from the earlier trial with the
                            ' same target.
                            middleData.FirstOrChange = "1"                                 '初回変更区分
                            middleData.TargetAmountForMoney = _KyotuKasetu(2)              '対象金額
                            middleData.TargetAmountForRate = middleData.TargetAmountForMoney  '対象金額（率分）
                            CommonDocumentPrint.CalcExpenseRatio(_Header, middleData, "1", middleData.TargetAmountForRate, 0) '率計算関数処理
                            _Kyotu_Ritubun(2) = middleData.Costs
                            Kyotu_KasetuPre = _KyotuKasetu(2)
                        End If

                        ' Selection "0" drops the site environment cost by zeroing its rate and
                        ' amount. In that case _GenbaKankyo(2) and Genba_KankyoPre are left
                        ' untouched, and the sum below leaves the amount out.
                        If ImageUpComboBoxEx.SelectedValue = "0" Then
                            _Genba_Hiritu(2) = 0
                            _Genba_Ritubun(2) = 0
                        Else

                            '20191205 土工事の場合半分とするか
                            If _initData.WorkKubun = EstimateDivisions.DemolitionWork.ToString("D") AndAlso HalfRadioButtonEx.Checked Then
                                ' Both variants start from the direct cost less element 0's
                                ' disposal and Ex parts. Demolition with HalfRadioButtonEx checked
                                ' takes out half of element 0's pipe material and adds half of its
                                ' supplied pipe material. Otherwise the full supplied pipe
                                ' material is added.
                                _GenbaKankyo(2) = (_SumChokohi(2) - _MaxExpense(0).DisposalCost - _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _MaxExpense(0).ExpensesEx - _
                                               OriginalFunctions.TC(_MaxExpense(0).PipeMaterialCost / 2, 1) + OriginalFunctions.TC(_MaxExpense(0).SupplyCosts_PipeMateria / 2, 1) + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General)
                            Else
                                _GenbaKankyo(2) = (_SumChokohi(2) - _MaxExpense(0).DisposalCost - _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _
                               _MaxExpense(0).ExpensesEx + _MaxExpense(0).SupplyCosts_PipeMateria + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General)
                            End If


                            '現場環境費
                            If Genba_KankyoPre <> _GenbaKankyo(2) Then
                                '現場管理費率料率
                                middleData = New DocumentPrintEntity
                                middleData.FirstOrChange = "1"                                 '初回変更区分
                                middleData.TargetAmountForMoney = _GenbaKankyo(2)              '対象金額
                                middleData.TargetAmountForRate = middleData.TargetAmountForMoney  '対象金額（率分）
                                ' Kind "4" turns the site environment target into
                                ' _Genba_Ritubun(2); _Genba_Hiritu(2) is set only by the "0"
                                ' branch above.
                                CommonDocumentPrint.CalcExpenseRatio(_Header, middleData, "4", middleData.TargetAmountForRate, 0) '率計算関数処理
                                _Genba_Ritubun(2) = middleData.Costs  '現場管理費(率伏）
                                Genba_KankyoPre = _GenbaKankyo(2)
                            End If

                        End If

                        Dim Genba_ExpenseKei As Decimal
                        Genba_ExpenseKei = 0

                        ' Elements 1 and 10 are added as lump amounts, on top of the rate-based
                        ' common temporary cost.
                        Genba_ExpenseKei = _MaxExpense(1).TotalExpense + _MaxExpense(CombinedSlot).TotalExpense

                        ' ''共通仮設費率+現場環境費(率伏）
                        If ImageUpComboBoxEx.SelectedValue = "0" Then
                            _SumKyotuhi(2) = Genba_ExpenseKei + _Kyotu_Ritubun(2)
                        Else
                            ' The rate-based site environment amount is added only when the
                            ' selection is not "0". _SumKyotuhi(2) plus the direct cost then gives
                            ' the net construction cost _JunKojihi(2).
                            _SumKyotuhi(2) = Genba_ExpenseKei + _Kyotu_Ritubun(2) + _Genba_Ritubun(2)
                        End If
                        ' ''==================================================================================================================================================================================================================================================================
                        ' ''純工事費の純工事費
                        _JunKojihi(2) = _SumChokohi(2) + _SumKyotuhi(2)
                        ' ''純工事費の現場管理費
                        _GenbaKanri(2) = _JunKojihi(2) - _SumSyobunhi(2) - SozaiKiki_HiTo + _SyobunKeihi(2) _
                            - Genba_KanriWaripikiGaku _
                            + Genba_ExpenseKei_Codefaceted - Genba_ExpenseKei_Pipe

                        '現場管理費

                        If Genba_KanriPre <> _GenbaKanri(2) Then

                            '現場管理費率料率
                            middleData = New DocumentPrintEntity
                            ' Site management target: the net cost with the combined disposal
                            ' costs swapped for the admitted amount, less the Ex sum of elements 0
                            ' to 8, plus their free loan and supplied items, less the halved pipe
                            ' amount in demolition. Kind "2" turns it into _GenKanri_Ritubun(2),
                            ' again only when the target changed.
                            middleData.FirstOrChange = "1"                           '初回変更区分
                            middleData.TargetAmountForMoney = _GenbaKanri(2)         '対象金額
                            middleData.TargetAmountForRate = middleData.TargetAmountForMoney       '対象金額（率分）
                            CommonDocumentPrint.CalcExpenseRatio(_Header, middleData, "2", middleData.TargetAmountForRate, 0) '率計算関数処理
                            _GenKanri_Ritubun(2) = middleData.Costs   '現場管理費(率伏）
                            Genba_KanriPre = _GenbaKanri(2)

                        End If

                        '工事原価 = 純工事費 + 現場管理費(率分)
                        _KojiGenka(2) = _JunKojihi(2) + _GenKanri_Ritubun(2)

                        '一般管理費計 = 工事原価 - 処分費（残土あり・汚泥）- 処分費(残土なし分) + 処分費(残土なし分）×率
                        _IpanKanrihi(2) = _KojiGenka(2) - _SumSyobunhi(2) - SozaiKiki_HiTo + _SyobunKeihi(2) - Genba_ExpenseKei_JigyoSon

                        '一般管理費のチェック
                        '比較用の項目がなければ計算をする
                        If SumIpanKanrihiPre <> _IpanKanrihi(2) Then
                            '一般管理費率
                            middleData = New DocumentPrintEntity
                            ' General administration target: the cost price _KojiGenka(2) with
                            ' disposal swapped for the admitted amount and the expenses and
                            ' general administration Ex sum of elements 0 to 8 taken out. Kind "3"
                            ' yields both a rate (CostRate) and an amount.
                            middleData.FirstOrChange = "1"                           '初回変更区分
                            middleData.TargetAmountForMoney = _IpanKanrihi(2)        '対象金額
                            middleData.TargetAmountForRate = middleData.TargetAmountForMoney        '対象金額（率分）
                            CommonDocumentPrint.CalcExpenseRatio(_Header, middleData, "3", middleData.TargetAmountForRate, 0) '率計算関数処理
                            _Ipan_Hiritu(2) = CDbl(middleData.CostRate) '一般管理費時係数
                            _Ipan_Ritubun(2) = middleData.Costs  '一般管理費(率分)

                            ''保証費を求める
                            '一般管理費(率分)＋保証費(率分)
                            Dim Go_CostRate As Decimal = 0
                            Dim GetsKubun As String = String.Empty
                            ' The guarantee amount for the same target comes back as the return
                            ' value, and Go_CostRate is read after the call as its rate. Both are
                            ' recomputed only together with general administration, so they share
                            ' SumIpanKanrihiPre.
                            _Keiyaku_Ritubun(2) = CommonDocumentPrint.GetHosyohi(_Header, _IpanKanrihi(2), Go_CostRate, GetsKubun, "local") '保証費の率と額を求める関数処理
                            _Keiyaku_Hiritu(2) = CDbl(Go_CostRate) '保証費率
                            SumIpanKanrihiPre = _IpanKanrihi(2)

                        End If

                        '一般管理費等　一式調整 = 工事原価に対する割合 × 一般管理費　（小数点以下第一位四捨五入　単位：円）
                        '工事価格 = 工事原価　＋　一般管理費等（一式）

                        CommonDocumentPrint.IPankanrihikeisan(_Header, _KojiGenka(2), _Ipan_Ritubun(2), _Keiyaku_Ritubun(2), _Ipan_Cyosei(2), _KojiKakaku(2), 0, _Expense(9).TotalExpense)


                        ' Reads _KojiKakaku(2) as left by IPankanrihikeisan just above. Once
                        ' snapping stops the midpoint moving, the search ends. If that price is
                        ' below YoteiMax and SumChokohiMin is below YoteiMin, the current midpoint
                        ' stands. Otherwise it falls back to SumChokohiMin, the last trial priced
                        ' under YoteiMax, or 0 if no trial was.
                        If SumChokohiPre = SumChokohiMid Then
                            If _KojiKakaku(2) < YoteiMax Then
                                If SumChokohiMin < YoteiMin Then
                                    Exit For
                                Else
                                    SumChokohiMid = SumChokohiMin
                                End If
                            Else
                                SumChokohiMid = SumChokohiMin
                            End If
                            Exit For
                        Else
                            SumChokohiPre = SumChokohiMid
                            ' Plain bisection on the price. A price above YoteiMax lowers the
                            ' upper bound, a price below it raises the lower bound, and an exact
                            ' match ends the search with SumChokohiMid on that trial.
                            If _KojiKakaku(2) > YoteiMax Then
                                SumChokohiMax = SumChokohiMid
                            ElseIf _KojiKakaku(2) = YoteiMax Then
                                Exit For
                                '見積額は上限を超えない
                            Else
                                SumChokohiMin = SumChokohiMid
                            End If
                        End If

                        ' If all 999 trials run without an exit, the result is this unsnapped
                        ' average rather than an evaluated value.
                        SumChokohiMid = (SumChokohiMin + SumChokohiMax) / 2

                    Next

                    ' First result. SumChokohiPre is set to it, so the second search's convergence
                    ' test starts from this value.
                    SumChokohiDigi = SumChokohiMid
                    SumChokohiPre = SumChokohiMid


                    Select Case _initData.WorkKubun

                        ' Division 2 skips the refinement and returns the first search's result.
                        Case 2

                        Case Else
                            '20191125 mod start
                            Dim Syouryou1 As Decimal = 1
                            ' Step, window width and trial count for the refinement. The default
                            ' is 1, 999 and 1000, giving up to 999 trials; division 3 uses 1000,
                            ' 9000 and 10, giving up to 9 trials. The window matches the margin
                            ' added to YoteiMax.
                            Dim Syouryou2 As Decimal = 999
                            Dim Kaisuu As Integer = 1000
                            If CDbl(_initData.WorkKubun) = 3 Then
                                Syouryou1 = 1000
                                Syouryou2 = 9000
                                Kaisuu = 10
                            End If

                            ' The window starts at the first result and reaches Syouryou2 above
                            ' it.
                            SumChokohiMax = SumChokohiMid + Syouryou2
                            SumChokohiMin = SumChokohiMid
                            SumChokohiMid = (SumChokohiMin + SumChokohiMax) / 2
                            ' Each trial repeats the first search's chain on _MaxExpense, with two
                            ' differences. The admitted disposal cost also goes through Int, and
                            ' _Ipan_Hiritu(2) is not refreshed, so it keeps its value from the
                            ' first search.
                            For i = 1 To Kaisuu - 1
                                If CDbl(_initData.WorkKubun) = 3 Then
                                    _SumChokohi(2) = OriginalFunctions.RO(SumChokohiMid + Kiki_HiChokohiFree, -2)
                                Else
                                    _SumChokohi(2) = OriginalFunctions.TC(SumChokohiMid + Kiki_HiChokohiFree, 1)
                                End If
                                SumChokohiMid = _SumChokohi(2) - Kiki_HiChokohiFree
                                '事業損失は最大（損失計の最大）
                                _SumJigyoSon(2) = _MaxExpense(1).TotalExpense
                                '処分費は最小
                                _SumSyobunhi(2) = _MaxExpense(0).DisposalCost

                                Dim SozaiKiki_HiTo As Decimal = _MaxExpense(CombinedSlot).DisposalCost

                                If _initData.WorkKubun = EstimateDivisions.DemolitionWork.ToString("D") Then
                                    _KyotuSyobun(2) = _SumChokohi(2) - _SumSyobunhi(2) + _SumJigyoSon(2) -
                            OriginalFunctions.TC(_MaxExpense(0).PipeMaterialCost / 2, 1) + OriginalFunctions.TC(_MaxExpense(0).SupplyCosts_PipeMateria / 2, 1) +
                            _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General +
                            _MaxExpense(1).FreeLoanMachine + _MaxExpense(1).SupplyCosts_General -
                            _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _MaxExpense(0).ExpensesEx -
                            _MaxExpense(1).CommonTemporaryEx - _MaxExpense(1).SiteManagementCostsEx - _MaxExpense(1).ExpensesEx
                                Else
                                    _KyotuSyobun(2) = _SumChokohi(2) - _SumSyobunhi(2) + _SumJigyoSon(2) + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General + _
                                                _MaxExpense(0).SupplyCosts_Digits + _MaxExpense(0).SupplyCosts_PipeMateria + _MaxExpense(1).FreeLoanMachine + _MaxExpense(1).SupplyCosts_General - _
                                                _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _
                                                _MaxExpense(0).ExpensesEx - _MaxExpense(0).SupplyCosts_Digits - _MaxExpense(1).CommonTemporaryEx - _
                                                _MaxExpense(1).SiteManagementCostsEx - _
                                                _MaxExpense(1).ExpensesEx
                                End If

                                If _Header.OrderOrgan = "11" Or _Header.OrderOrgan = "12" Then '残土受け入れ
                                    '処分費のチェック
                                    If _SumSyobunhi(2) + SozaiKiki_HiTo <= (3 * _KyotuSyobun(2) / 97) Then

                                        _SyobunKeihi(2) = _SumSyobunhi(2) + SozaiKiki_HiTo
                                    Else
                                        _SyobunKeihi(2) = Int(OriginalFunctions.TC(3 * _KyotuSyobun(2) / 97, 1))
                                    End If
                                    '処分費　（R05.4.1ver2.03修正）
                                ElseIf ((_SumSyobunhi(2) + SozaiKiki_HiTo) / (_KyotuSyobun(2) + _SumSyobunhi(2) + SozaiKiki_HiTo) <= 0.03) Then
                                    _SyobunKeihi(2) = _SumSyobunhi(2) + SozaiKiki_HiTo
                                Else
                                    _SyobunKeihi(2) = Int(OriginalFunctions.TC((_SumSyobunhi(2) + _KyotuSyobun(2) + SozaiKiki_HiTo) * 0.03, 1))
                                End If

                                '法令改正：R2.5.15～（旧：1,000万）
                                If _SyobunKeihi(2) > 30000000 Then
                                    _SyobunKeihi(2) = 30000000
                                End If

                                _KyotuKasetu(2) = _KyotuSyobun(2) + _SyobunKeihi(2)

                                '共通仮設費
                                If Kyotu_KasetuPre <> _KyotuKasetu(2) Then
                                    '共通仮設費率
                                    middleData = New DocumentPrintEntity
                                    middleData.FirstOrChange = "1"                                 '初回変更区分
                                    middleData.TargetAmountForMoney = _KyotuKasetu(2)              '対象金額
                                    middleData.TargetAmountForRate = middleData.TargetAmountForMoney  '対象金額（率分）
                                    CommonDocumentPrint.CalcExpenseRatio(_Header, middleData, "1", middleData.TargetAmountForRate, 0) '率計算関数処理
                                    _Kyotu_Ritubun(2) = middleData.Costs
                                    Kyotu_KasetuPre = _KyotuKasetu(2)
                                End If

                                If ImageUpComboBoxEx.SelectedValue = "0" Then
                                    _Genba_Hiritu(2) = 0
                                    _Genba_Ritubun(2) = 0
                                Else

                                    '20191205 土工事の場合半分とするか
                                    If _initData.WorkKubun = EstimateDivisions.DemolitionWork.ToString("D") AndAlso HalfRadioButtonEx.Checked Then
                                        _GenbaKankyo(2) = (_SumChokohi(2) - _MaxExpense(0).DisposalCost - _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _MaxExpense(0).ExpensesEx - _
                                                       OriginalFunctions.TC(_MaxExpense(0).PipeMaterialCost / 2, 1) + OriginalFunctions.TC(_MaxExpense(0).SupplyCosts_PipeMateria / 2, 1) + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General)
                                    Else
                                        _GenbaKankyo(2) = (_SumChokohi(2) - _MaxExpense(0).DisposalCost - _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _
                                       _MaxExpense(0).ExpensesEx + _MaxExpense(0).SupplyCosts_PipeMateria + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General)
                                    End If


                                    '現場環境費
                                    If Genba_KankyoPre <> _GenbaKankyo(2) Then
                                        '現場管理費率料率
                                        middleData = New DocumentPrintEntity
                                        middleData.FirstOrChange = "1"                                 '初回変更区分
                                        middleData.TargetAmountForMoney = _GenbaKankyo(2)              '対象金額
                                        middleData.TargetAmountForRate = middleData.TargetAmountForMoney  '対象金額（率分）
                                        CommonDocumentPrint.CalcExpenseRatio(_Header, middleData, "4", middleData.TargetAmountForRate, 0) '率計算関数処理
                                        _Genba_Ritubun(2) = middleData.Costs  '現場管理費(率伏）
                                        Genba_KankyoPre = _GenbaKankyo(2)

                                    End If


                                End If

                                Dim Genba_ExpenseKei2 As Decimal
                                Genba_ExpenseKei2 = 0

                                Genba_ExpenseKei2 = _MaxExpense(1).TotalExpense + _MaxExpense(CombinedSlot).TotalExpense

                                ' ''共通仮設費率+現場環境費(率伏）
                                If ImageUpComboBoxEx.SelectedValue = "0" Then
                                    _SumKyotuhi(2) = Genba_ExpenseKei2 + _Kyotu_Ritubun(2)
                                Else
                                    _SumKyotuhi(2) = Genba_ExpenseKei2 + _Kyotu_Ritubun(2) + _Genba_Ritubun(2)
                                End If
                                ' ''==================================================================================================================================================================================================================================================================
                                ' ''純工事費の純工事費
                                _JunKojihi(2) = _SumChokohi(2) + _SumKyotuhi(2)
                                ' ''純工事費の現場管理費
                                _GenbaKanri(2) = _JunKojihi(2) - _SumSyobunhi(2) - SozaiKiki_HiTo + _SyobunKeihi(2) _
                                    - Genba_KanriWaripikiGaku _
                                    + Genba_ExpenseKei_Codefaceted - Genba_ExpenseKei_Pipe

                                '現場管理費

                                If Genba_KanriPre <> _GenbaKanri(2) Then

                                    '現場管理費率料率
                                    middleData = New DocumentPrintEntity
                                    middleData.FirstOrChange = "1"                           '初回変更区分
                                    middleData.TargetAmountForMoney = _GenbaKanri(2)         '対象金額
                                    middleData.TargetAmountForRate = middleData.TargetAmountForMoney       '対象金額（率分）
                                    CommonDocumentPrint.CalcExpenseRatio(_Header, middleData, "2", middleData.TargetAmountForRate, 0) '率計算関数処理
                                    _GenKanri_Ritubun(2) = middleData.Costs   '現場管理費(率伏）
                                    Genba_KanriPre = _GenbaKanri(2)

                                End If

                                '工事原価 = 純工事費 + 現場管理費(率分)
                                _KojiGenka(2) = _JunKojihi(2) + _GenKanri_Ritubun(2)

                                '一般管理費計 = 工事原価 - 処分費（残土あり・汚泥）- 処分費(残土なし分) + 処分費(残土なし分）×率
                                _IpanKanrihi(2) = _KojiGenka(2) - _SumSyobunhi(2) - SozaiKiki_HiTo + _SyobunKeihi(2) - Genba_ExpenseKei_JigyoSon

                                '一般管理費のチェック
                                '比較用の項目がなければ計算をする
                                If SumIpanKanrihiPre <> _IpanKanrihi(2) Then
                                    '一般管理費率
                                    middleData = New DocumentPrintEntity
                                    middleData.FirstOrChange = "1"                           '初回変更区分
                                    middleData.TargetAmountForMoney = _IpanKanrihi(2)        '対象金額
                                    middleData.TargetAmountForRate = middleData.TargetAmountForMoney        '対象金額（率分）
                                    CommonDocumentPrint.CalcExpenseRatio(_Header, middleData, "3", middleData.TargetAmountForRate, 0) '率計算関数処理
                                    _Ipan_Ritubun(2) = middleData.Costs  '一般管理費(率分)

                                    ''保証費を求める
                                    '一般管理費(率分)＋保証費(率分)
                                    Dim Go_CostRate As Decimal = 0
                                    Dim GetsKubun As String = String.Empty
                                    _Keiyaku_Ritubun(2) = CommonDocumentPrint.GetHosyohi(_Header, _IpanKanrihi(2), Go_CostRate, GetsKubun, "local") '保証費の率と額を求める関数処理
                                    _Keiyaku_Hiritu(2) = CDbl(Go_CostRate) '保証費率
                                    SumIpanKanrihiPre = _IpanKanrihi(2)

                                End If

                                '一般管理費等　一式調整 = 工事原価に対する割合 × 一般管理費　（小数点以下第一位四捨五入　単位：円）
                                '工事価格 = 工事原価　＋　一般管理費等（一式）

                                CommonDocumentPrint.IPankanrihikeisan(_Header, _KojiGenka(2), _Ipan_Ritubun(2), _Keiyaku_Ritubun(2), _Ipan_Cyosei(2), _KojiKakaku(2), 0, _Expense(9).TotalExpense)

                                ' Converged trial. An exact price match is the only path that
                                ' replaces SumChokohiDigi. Otherwise, if the midpoint sits on the
                                ' upper bound, that bound drops by one step (1 or 1000) so the
                                ' next midpoint can move; if not, the bound is pulled down to the
                                ' midpoint.
                                If SumChokohiPre = SumChokohiMid Then
                                    If _KojiKakaku(2) = YoteiMax Then
                                        SumChokohiDigi = SumChokohiMid
                                        Exit For
                                    Else
                                        If SumChokohiMax = SumChokohiMid Then
                                            SumChokohiMax = SumChokohiMax - Syouryou1
                                        Else
                                            SumChokohiMax = SumChokohiMid
                                        End If

                                    End If
                                Else
                                    SumChokohiPre = SumChokohiMid
                                    ' Unconverged trial. Only an exact YoteiMax match raises the
                                    ' lower bound, to look for a higher cost with the same price;
                                    ' a price either above or below YoteiMax lowers the upper
                                    ' bound.
                                    If _KojiKakaku(2) = YoteiMax Then
                                        SumChokohiMin = SumChokohiMid
                                    Else
                                        SumChokohiMax = SumChokohiMid
                                    End If
                                End If

                                ' When the trial count runs out, SumChokohiDigi keeps its last
                                ' accepted value.
                                SumChokohiMid = (SumChokohiMin + SumChokohiMax) / 2
                            Next
                            '20191125 mod end

                    End Select

                    ' Reached only when neither search threw an exception.
                    ExpenseRateDataOperator.Commit()

                End Using

            Catch ex As Exception
                ' Logged and rethrown, so the caller sees the failure and no result is returned.
                Logger.WriteError(ex)
                Throw ex
            End Try

            ' The slot 2 arrays, including _KojiKakaku(2), hold the figures of the last trial
            ' evaluated. After the second search, that trial need not be the value returned.
            Return SumChokohiDigi

        End Function

    End Class

End Namespace
