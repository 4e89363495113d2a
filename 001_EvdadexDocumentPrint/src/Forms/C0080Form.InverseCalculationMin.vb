' Works out, by bisection, the direct construction cost that makes the computed construction price
' reach the planned price typed on the form. Each candidate goes through the same cost chain: the
' common temporary cost with its disposal cap, site environment improvement, site management,
' general administration and the guarantee fee. Each rate lookup runs through CommonDocumentPrint
' only when its base amount has changed since the previous candidate. A first loop narrows from
' zero up to the planned price less fixed items until the price is at least the target. A second
' loop, skipped when WorkKubun is 2, then searches below that result for a candidate giving
' exactly the target; all intermediate figures are written into index 1 of the form's breakdown
' arrays inside a transaction on an ExpenseRateDataOperator.
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms

    Partial Public Class C0080Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        '共通仮設費(現場管理以外)
        '直接工事費
        '事業損失防止施設費の計
        '一般残土等処分費の計 
        '共通的な仮設費の処分費
        '廃棄物処分に係る費用
        '共通仮設費(率分)
        '共通仮設費(率分)率を乗じた額
        '現場環境改善費(率分)
        '現場環境改善費(率分)率
        '現場環境改善費(率分)率を乗じた額
        '純工事費
        '現場管理費
        '現場管理費率を乗じた額
        '工事原価
        '一般管理費（率分）
        '一般管理費（率分）の率を乗じた額
        '一般管理費(調整額)
        '保証費の率
        '保証費(率分)率を乗じた額
        '工事価格


        ''' <summary>
        ''' 直工費（1エクセル基準）からの逆算処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Function InverseCalculationDirectMin() As Decimal

            ' Reused for every rate lookup; each lookup builds a fresh DocumentPrintEntity and
            ' reads only its Costs afterwards.
            Dim entity As DocumentPrintEntity
            '逆算結果
            Dim ret As Decimal = 0

            ' Any exception, including a failed conversion of the planned price text, is logged
            ' and rethrown; the Commit below is then skipped, while Using still disposes ruleAcc.
            Try
                Using ruleAcc As New ExpenseRateDataOperator("local")
                    ' The operator is not read again in this method; the transaction brackets the
                    ' whole search and is committed only after both loops finish.
                    ruleAcc.BeginTransaction()

                    '設計額（目的額）
                    Dim mokutekiKingaku As Decimal = 0
                    '上限
                    Dim Start2 As Decimal = 0
                    '下限
                    Dim End2 As Decimal = 0
                    '前回金額(エクセル基準)
                    Dim zenkaiKingakuMin As Decimal = 0
                    '共通仮設費(率分)の前回計算対象額
                    Dim Kyotuhiritubunsitagaku As Decimal = 0
                    '現場環境改善費(率分)の前回計算対象額
                    Dim Genba_KankyoPre As Decimal = 0
                    '現場管理費の前回計算対象額
                    Dim Genba_KanriPre As Decimal = 0
                    '一般管理費の前回計算対象額
                    Dim SumIpanKanrihiPre As Decimal = 0

                    ' An empty box is taken as a target of zero; any other text is converted to
                    ' Decimal, and non-numeric text fails into the Catch.
                    If Me.YoteiKakakuTextBoxEx.Text.Equals(String.Empty) = True Then
                        Me._YoteiKingaku = 0
                    Else
                        Me._YoteiKingaku = Me.YoteiKakakuTextBoxEx.Text
                    End If

                    Dim yoteiKingaku As Decimal = Me._YoteiKingaku
                    ' The target that every candidate's _KojiKakaku(1) is compared against in both
                    ' loops.
                    mokutekiKingaku = yoteiKingaku

                    ' The loops read per-row amounts from this clone, while the fixed terms below
                    ' and the upper bound still read _Expense directly.
                    Me._MinExpense = CType(Me._Expense.Clone, ExpenseCategory())

                    '共通仮設費(率分)を取得
                    'Ⅰ.⑧
                    Dim Minkyoutuhi As Decimal = 0

                    ' Row 0's total above its Standard amount. It is added to each candidate
                    ' before rounding and taken off again, so the rounding applies to candidate
                    ' plus this extra.
                    Minkyoutuhi = _Expense(0).TotalExpense - _Expense(0).Standard

                    'Ⅰ.⑩
                    Dim Minkyoutuhi1 As Decimal = 0

                    Minkyoutuhi1 = _Expense(1).TotalExpense - _Expense(1).Standard

                    'Ⅰ.㉗
                    Dim MinGenbakankyou As Decimal = 0
                    ' CombinedSlot is 10, so this reads row 10 of the breakdown.
                    MinGenbakankyou = _Expense(CombinedSlot).TotalExpense - _Expense(CombinedSlot).Standard

                    '現場管理費のうち率計上対象外(事副産物処理・リサイクル)
                    Dim keijyoGaikaiAll As Decimal = 0

                    '一般管理費のうち率計上対象外
                    Dim GenbakanrihiJunkojihiTeigaku As Decimal = 0

                    '現場管理費のうち定額の経費(空調設備等)
                    Dim teigakuKeihiAll As Decimal = 0

                    '現場管理費から除く一体計上額
                    Dim Minkyoutuhi3_ As Decimal = 0

                    ' osm counts passes; konkaiKingakuMin is the current candidate direct cost and
                    ' zenkaiKingakuMin the one from the pass before, used to detect that rounding
                    ' has stopped the bisection from moving.
                    Dim osm As Integer
                    '今回金額(エクセル基準)
                    Dim konkaiKingakuMin As Decimal

                    ' Sums over rows 0 to 8 only. These three totals stay fixed during the search
                    ' and are added to or subtracted from the site-management and
                    ' general-administration bases.
                    For k As Integer = 0 To 8

                        '現場管理費の率計上対象除外額を求める
                        keijyoGaikaiAll += _MinExpense(k).SiteManagementCostsEx + _MinExpense(k).ExpensesEx + _MinExpense(k).EneralAdministrativeEx

                        '一般管理費の率計上対象除外額を求める
                        GenbakanrihiJunkojihiTeigaku += _MinExpense(k).ExpensesEx + _MinExpense(k).EneralAdministrativeEx

                        '現場管理費のうち定額の経費(空調設備等)
                        teigakuKeihiAll += _MinExpense(k).FreeLoanMachine + _MinExpense(k).SupplyCosts_General + _MinExpense(k).SupplyCosts_Digits + _MinExpense(k).SupplyCosts_PipeMateria

                    Next

                    ' For the Shunoji division, half of row 0's pipe material cost and half of its
                    ' pipe supply cost, each passed through TC separately, are later subtracted
                    ' from the site-management base; for other divisions nothing is.
                    If _initData.WorkKubun = EstimateDivisions.Shunoji.ToString("D") Then
                        Minkyoutuhi3_ = TC(_Expense(0).PipeMaterialCost / 2, 1) + TC(_Expense(0).SupplyCosts_PipeMateria / 2, 1)
                    Else
                        Minkyoutuhi3_ = 0
                    End If

                    '下限・上限の初期値
                    End2 = 0
                    ' End2 is the low end and Start2 the high end. Example: target 10,000,000, row
                    ' 0 ExpensesEx 200,000 and row 9 total 800,000 give Start2 = TC of 9,000,000,
                    ' and the first candidate is half of that.
                    Start2 = TC(yoteiKingaku - _MinExpense(0).ExpensesEx - _Expense(9).TotalExpense, 1)
                    osm = 1
                    konkaiKingakuMin = (End2 + Start2) / 2

                    ' At most 999 passes; each pass prices the current candidate in full and then
                    ' halves the interval.
                    Do While osm < 1000

                        '現場代理人
                        '排他チェック⑧改修IG(発注者割返-23.2.22)
                        If _Header.OrderOrgan = "12" Then
                            ' The rounding of candidate plus Minkyoutuhi depends on the ordering
                            ' organ: TC with -2 for 12, RO with -2 for 13, TC with 1 for any
                            ' other.
                            _SumChokohi(1) = TC(konkaiKingakuMin + Minkyoutuhi, -2)
                        ElseIf _Header.OrderOrgan = "13" Then
                            _SumChokohi(1) = RO(konkaiKingakuMin + Minkyoutuhi, -2) '排他チェック⑧改修IG(発注者割返-23.3.2)
                        Else
                            _SumChokohi(1) = TC(konkaiKingakuMin + Minkyoutuhi, 1)
                        End If
                        ' Subtracting Minkyoutuhi again puts the candidate itself on the rounded
                        ' grid. This lets two consecutive candidates become equal and end the
                        ' loop, and it is the snapped value that the bounds take.
                        konkaiKingakuMin = _SumChokohi(1) - Minkyoutuhi

                        'Ⅰ.㉕事業損失防止施設費
                        _SumJigyoSon(1) = _MinExpense(1).TotalExpense
                        '一般残土処分費
                        _SumSyobunhi(1) = _MinExpense(0).DisposalCost
                        ' The CombinedSlot row's disposal cost is added to row 0's wherever the
                        ' disposal cap is tested or swapped in.
                        Dim CombinedDisposalCost As Decimal = _MinExpense(CombinedSlot).DisposalCost

                        ' Base for the common temporary rate: direct cost without row 0's
                        ' disposal, plus row 1's total and the free-loan machine and general
                        ' supply costs of rows 0 and 1, less their three Ex amounts. For Shunoji,
                        ' half of row 0's pipe material is removed and half its pipe supply cost
                        ' added; otherwise the full pipe supply cost is added.
                        If _initData.WorkKubun = EstimateDivisions.Shunoji.ToString("D") Then
                            _KyotuSyobun(1) = _SumChokohi(1) - _SumSyobunhi(1) + _SumJigyoSon(1) - TC(_MinExpense(0).PipeMaterialCost / 2, 1) + TC(_MinExpense(0).SupplyCosts_PipeMateria / 2, 1) + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General + _MinExpense(1).FreeLoanMachine + _MinExpense(1).SupplyCosts_General - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx - _MinExpense(1).CommonTemporaryEx - _MinExpense(1).SiteManagementCostsEx - _MinExpense(1).ExpensesEx
                        Else
                            _KyotuSyobun(1) = _SumChokohi(1) - _SumSyobunhi(1) + _SumJigyoSon(1) + _MinExpense(0).SupplyCosts_PipeMateria + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General + _MinExpense(1).FreeLoanMachine + _MinExpense(1).SupplyCosts_General - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx - _MinExpense(1).CommonTemporaryEx - _MinExpense(1).SiteManagementCostsEx - _MinExpense(1).ExpensesEx
                        End If

                        '処分費
                        If _Header.OrderOrgan = "11" Or _Header.OrderOrgan = "12" Then
                            '⑮÷0.97*0.03=⑮÷0.97*3/100<=一般処分費の場合、一般処分費そのまま
                            If _SumSyobunhi(1) + CombinedDisposalCost <= 3 * _KyotuSyobun(1) / 97 Then
                                ' Organs 11 and 12 keep the actual disposal while it is at most
                                ' 3/97 of the base, which is 3% of base plus disposal. Example:
                                ' base 97,000,000 allows 3,000,000, so 2,500,000 is kept and
                                ' 4,000,000 becomes TC of 3,000,000.
                                _SyobunKeihi(1) = _SumSyobunhi(1) + CombinedDisposalCost
                            Else
                                _SyobunKeihi(1) = TC(3 * _KyotuSyobun(1) / 97, 1)
                            End If
                        Else
                            '{(⑧+9)÷(②+9)}<=0.03の場合、一般処分費そのまま
                            If (_SumSyobunhi(1) + CombinedDisposalCost) / (_KyotuSyobun(1) + _SumSyobunhi(1) + CombinedDisposalCost) <= 0.03 Then
                                ' Other organs test the share directly. Example: base 9,700,000
                                ' and disposal 300,000 give 300,000 / 10,000,000 = 0.03, so it is
                                ' kept; 400,000 becomes TC of 303,000. A base plus disposal of
                                ' zero makes the Decimal division throw.
                                _SyobunKeihi(1) = _SumSyobunhi(1) + CombinedDisposalCost
                            Else
                                _SyobunKeihi(1) = TC((_KyotuSyobun(1) + _SumSyobunhi(1) + CombinedDisposalCost) * 0.03, 1)
                            End If
                        End If
                        '3000万を上限とする
                        If _SyobunKeihi(1) > 30000000 Then
                            ' Whichever rule applied, the allowed disposal never exceeds
                            ' 30,000,000.
                            _SyobunKeihi(1) = 30000000
                        End If

                        'Ⅰ.⑪共通仮設費(率分)
                        _KyotuKasetu(1) = _KyotuSyobun(1) + _SyobunKeihi(1)

                        ' Kyotuhiritubunsitagaku remembers the base of the last category 1 lookup,
                        ' so the rate call runs only when the base changes. Otherwise
                        ' _Kyotu_Ritubun(1) is reused from an earlier pass, possibly one of the
                        ' first loop.
                        If Kyotuhiritubunsitagaku <> _KyotuKasetu(1) Then
                            'Ⅰ.⑪×率
                            'Ⅰ.⑫共通仮設費(率分)率を乗じた額
                            entity = New DocumentPrintEntity
                            entity.FirstOrChange = FirstOrChange.First
                            entity.TargetAmountForMoney = _KyotuKasetu(1)
                            entity.TargetAmountForRate = entity.TargetAmountForMoney
                            CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "1", entity.TargetAmountForRate, 0)
                            _Kyotu_Ritubun(1) = entity.Costs
                            Kyotuhiritubunsitagaku = _KyotuKasetu(1)
                        End If

                        ' With the combo value "0", the site environment improvement amounts are
                        ' zeroed; otherwise they come from a base built on row 0 only.
                        If Me.ImageUpComboBoxEx.SelectedValue = "0" Then

                            '現場環境改善費
                            'Ⅰ.㉒
                            _Genba_Hiritu(1) = 0
                            _Genba_Ritubun(1) = 0

                        Else

                            ' The half-pipe handling applies only to Shunoji with
                            ' HalfRadioButtonEx checked; in every other case the full row 0 pipe
                            ' supply cost is added.
                            If _initData.WorkKubun = EstimateDivisions.Shunoji.ToString("D") AndAlso Me.HalfRadioButtonEx.Checked = True Then
                                _GenbaKankyo(1) = _SumChokohi(1) - _MinExpense(0).DisposalCost - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx - TC(_MinExpense(0).PipeMaterialCost / 2, 1) + TC(_MinExpense(0).SupplyCosts_PipeMateria / 2, 1) + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General
                            Else
                                _GenbaKankyo(1) = _SumChokohi(1) - _MinExpense(0).DisposalCost - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx + _MinExpense(0).SupplyCosts_PipeMateria + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General
                            End If

                            ' The same caching as the common temporary rate, with Genba_KankyoPre
                            ' and category "4".
                            If Genba_KankyoPre <> _GenbaKankyo(1) Then
                                'Ⅰ.㉑×率
                                'Ⅰ.㉒
                                entity = New DocumentPrintEntity
                                entity.FirstOrChange = FirstOrChange.First
                                entity.TargetAmountForMoney = _GenbaKankyo(1)
                                entity.TargetAmountForRate = entity.TargetAmountForMoney
                                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "4", entity.TargetAmountForRate, 0)
                                _Genba_Ritubun(1) = entity.Costs
                                Genba_KankyoPre = _GenbaKankyo(1)
                            End If

                        End If


                        '共通仮設費(積上げ分)
                        Dim Minippan26 As Decimal = 0
                        ' This part does not depend on the candidate, so it is the same on every
                        ' pass of both loops.
                        Minippan26 = _MinExpense(1).TotalExpense + _MinExpense(CombinedSlot).TotalExpense

                        'Ⅰ.⑯
                        If Me.ImageUpComboBoxEx.SelectedValue = "0" Then
                            _SumKyotuhi(1) = Minippan26 + _Kyotu_Ritubun(1)
                        Else
                            ' The site environment amount is included only here; with combo "0" it
                            ' was already set to zero above.
                            _SumKyotuhi(1) = Minippan26 + _Kyotu_Ritubun(1) + _Genba_Ritubun(1)
                        End If

                        'Ⅰ.⑱
                        _JunKojihi(1) = _SumChokohi(1) + _SumKyotuhi(1)

                        ' Site-management base: the actual disposal amounts are swapped for the
                        ' limited one, the row 0–8 exclusions are taken off, the fixed amounts added, and the
                        ' Shunoji pipe half is removed.
                        _GenbaKanri(1) = _JunKojihi(1) - _SumSyobunhi(1) - CombinedDisposalCost + _SyobunKeihi(1) - keijyoGaikaiAll + teigakuKeihiAll - Minkyoutuhi3_

                        '現場管理費率
                        If Genba_KanriPre <> _GenbaKanri(1) Then

                            'Ⅰ.㉜×率
                            'Ⅰ.㉝
                            entity = New DocumentPrintEntity
                            ' Category "2" on the site-management base gives _GenKanri_Ritubun(1).
                            ' The construction cost _KojiGenka(1) is _JunKojihi(1) plus that
                            ' amount.
                            entity.FirstOrChange = FirstOrChange.First
                            entity.TargetAmountForMoney = _GenbaKanri(1)
                            entity.TargetAmountForRate = entity.TargetAmountForMoney
                            CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "2", entity.TargetAmountForRate, 0)
                            _GenKanri_Ritubun(1) = entity.Costs
                            Genba_KanriPre = _GenbaKanri(1)
                        End If

                        'Ⅰ.⑲
                        _KojiGenka(1) = _JunKojihi(1) + _GenKanri_Ritubun(1)

                        '一般管理費計算 開始
                        _IpanKanrihi(1) = _KojiGenka(1) - _SumSyobunhi(1) - CombinedDisposalCost + _SyobunKeihi(1) - GenbakanrihiJunkojihiTeigaku

                        '一般管理費
                        If SumIpanKanrihiPre <> _IpanKanrihi(1) Then

                            'Ⅰ.㉗×率
                            'Ⅰ.㉘
                            entity = New DocumentPrintEntity
                            ' The general-administration base is the construction cost with actual
                            ' disposal swapped for the allowed amount, less the row 0 to 8
                            ' ExpensesEx and EneralAdministrativeEx. Category "3" gives the rate
                            ' amount.
                            entity.FirstOrChange = FirstOrChange.First
                            entity.TargetAmountForMoney = _IpanKanrihi(1)
                            entity.TargetAmountForRate = entity.TargetAmountForMoney
                            CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "3", entity.TargetAmountForRate, 0)
                            _Ipan_Ritubun(1) = entity.Costs

                            '保証費
                            Dim Keiyaku_HiritsuTmp As Decimal = 0
                            Dim Keiyaku_HiritsutsuulTmp As String = String.Empty
                            ' The guarantee amount comes from the same base; _Keiyaku_Hiritu(1)
                            ' takes whatever GetHosyohi leaves in Keiyaku_HiritsuTmp.
                            _Keiyaku_Ritubun(1) = CommonDocumentPrint.GetHosyohi(_Header, _IpanKanrihi(1), Keiyaku_HiritsuTmp, Keiyaku_HiritsutsuulTmp, "local")
                            _Keiyaku_Hiritu(1) = Keiyaku_HiritsuTmp
                            ' One cache covers both lookups, so the guarantee amount is
                            ' recalculated only when the general-administration base changes.
                            SumIpanKanrihiPre = _IpanKanrihi(1)
                        End If

                        'Ⅰ.㉙
                        CommonDocumentPrint.IPankanrihikeisan(_Header, _KojiGenka(1), _Ipan_Ritubun(1), _Keiyaku_Ritubun(1), _Ipan_Cyosei(1), _KojiKakaku(1), 0, _Expense(9).TotalExpense)

                        '前回と同じ金額になった場合は終了
                        If zenkaiKingakuMin = konkaiKingakuMin Then
                            ' Rounding pinned the candidate to the previous one, so halving no
                            ' longer moves it. If the price left in _KojiKakaku(1) by
                            ' IPankanrihikeisan reaches the target, this candidate stays;
                            ' otherwise Start2 is returned: the initial bound or the last
                            ' candidate priced above the target.
                            If _KojiKakaku(1) >= mokutekiKingaku Then
                                Exit Do
                            End If
                            konkaiKingakuMin = Start2
                            Exit Do
                        End If

                        ' Recorded before the bounds move, so the next pass can tell whether its
                        ' rounded candidate changed.
                        zenkaiKingakuMin = konkaiKingakuMin

                        ' An exact hit stops at once; above the target the candidate becomes the
                        ' new high end, below it the new low end. Example: high 9,000,000, low 0,
                        ' candidate 4,500,000 priced above target gives a next candidate of
                        ' 2,250,000.
                        If _KojiKakaku(1) >= mokutekiKingaku Then
                            If _KojiKakaku(1) = mokutekiKingaku Then
                                Exit Do
                            End If
                            '上限：現在の工事金額
                            Start2 = konkaiKingakuMin
                        Else
                            '下限：現在の工事金額
                            End2 = konkaiKingakuMin
                        End If
                        konkaiKingakuMin = (End2 + Start2) / 2

                        osm = osm + 1

                    Loop

                    ' After a stop, ret is the candidate or Start2. After 999 passes it is the
                    ' last midpoint, which was never priced.
                    ret = konkaiKingakuMin
                    ' The second loop starts with ret as the previous candidate, so a first
                    ' candidate that rounds back to ret counts as stuck.
                    zenkaiKingakuMin = konkaiKingakuMin

                    '単価施工以外の場合は下限を探す
                    If _initData.WorkKubun <> 2 Then

                        ' WorkKubun 2 skips this and keeps ret. Otherwise the defaults are step 1,
                        ' a window of 999 below ret and up to 998 passes; WorkKubun 3 uses step
                        ' 1000, a window of 9000 and up to 8 passes.
                        Dim decrement As Decimal = 1
                        Dim Kuritagaido As Decimal = 999
                        Dim times As Integer = 999
                        If _initData.WorkKubun = 3 Then
                            decrement = 1000
                            Kuritagaido = 9000
                            times = 9
                        End If

                        ' The window runs from ret down to ret minus Kuritagaido. Example for
                        ' WorkKubun 3 with ret 1,000,000: Start2 1,000,000, End2 991,000, first
                        ' candidate 995,500 before rounding.
                        Start2 = konkaiKingakuMin
                        End2 = konkaiKingakuMin - Kuritagaido
                        osm = 1
                        konkaiKingakuMin = (End2 + Start2) / 2

                        ' This body repeats the first loop's price calculation, except for Int
                        ' around the split disposal amount.
                        ' A formula change has to be made in both loops.
                        Do While osm < times   '回数

                            '現場代理人
                            '排他チェック⑧改修IG(発注者割返-23.2.22)
                            If _Header.OrderOrgan = "12" Then

                                _SumChokohi(1) = TC(konkaiKingakuMin + Minkyoutuhi, -2)

                            ElseIf _Header.OrderOrgan = "13" Then

                                _SumChokohi(1) = RO(konkaiKingakuMin + Minkyoutuhi, -2) '排他チェック⑧改修IG(発注者割返-23.3.2)

                            Else

                                _SumChokohi(1) = TC(konkaiKingakuMin + Minkyoutuhi, 1)

                            End If
                            ' As in the first loop, the rounded candidate is what gets priced,
                            ' compared and stored in the bounds.
                            konkaiKingakuMin = _SumChokohi(1) - Minkyoutuhi

                            'Ⅰ.㉕事業損失防止施設費
                            _SumJigyoSon(1) = _MinExpense(1).TotalExpense
                            '一般残土処分費
                            _SumSyobunhi(1) = _MinExpense(0).DisposalCost
                            Dim CombinedDisposalCost As Decimal = _MinExpense(CombinedSlot).DisposalCost

                            If _initData.WorkKubun = EstimateDivisions.Shunoji.ToString("D") Then
                                _KyotuSyobun(1) = _SumChokohi(1) - _SumSyobunhi(1) + _SumJigyoSon(1) - TC(_MinExpense(0).PipeMaterialCost / 2, 1) + TC(_MinExpense(0).SupplyCosts_PipeMateria / 2, 1) + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General + _MinExpense(1).FreeLoanMachine + _MinExpense(1).SupplyCosts_General - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx - _MinExpense(1).CommonTemporaryEx - _MinExpense(1).SiteManagementCostsEx - _MinExpense(1).ExpensesEx
                            Else
                                _KyotuSyobun(1) = _SumChokohi(1) - _SumSyobunhi(1) + _SumJigyoSon(1) + _MinExpense(0).SupplyCosts_PipeMateria + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General + _MinExpense(1).FreeLoanMachine + _MinExpense(1).SupplyCosts_General - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx - _MinExpense(1).CommonTemporaryEx - _MinExpense(1).SiteManagementCostsEx - _MinExpense(1).ExpensesEx
                            End If

                            '処分費
                            If _Header.OrderOrgan = "11" Or _Header.OrderOrgan = "12" Then
                                '⑮÷0.97*0.03=⑮÷0.97*3/100<=一般処分費の場合、一般処分費そのまま
                                If _SumSyobunhi(1) + CombinedDisposalCost <= 3 * _KyotuSyobun(1) / 97 Then
                                    _SyobunKeihi(1) = _SumSyobunhi(1) + CombinedDisposalCost
                                Else
                                    _SyobunKeihi(1) = Int(TC(3 * _KyotuSyobun(1) / 97, 1))
                                End If
                            Else
                                '{(⑧+9)÷(②+9)}<=0.03の場合、一般処分費そのまま
                                If (_SumSyobunhi(1) + CombinedDisposalCost) / (_KyotuSyobun(1) + _SumSyobunhi(1) + CombinedDisposalCost) <= 0.03 Then
                                    _SyobunKeihi(1) = _SumSyobunhi(1) + CombinedDisposalCost
                                Else
                                    _SyobunKeihi(1) = Int(TC((_KyotuSyobun(1) + _SumSyobunhi(1) + CombinedDisposalCost) * 0.03, 1))
                                End If
                            End If
                            '3000万を上限とする
                            If _SyobunKeihi(1) > 30000000 Then
                                _SyobunKeihi(1) = 30000000
                            End If

                            'Ⅰ.⑪共通仮設費(率分)
                            _KyotuKasetu(1) = _KyotuSyobun(1) + _SyobunKeihi(1)

                            ' The caches still hold the first loop's last bases, so a base equal
                            ' to one of them reuses that rate amount without a lookup.
                            If Kyotuhiritubunsitagaku <> _KyotuKasetu(1) Then
                                'Ⅰ.⑪×率
                                'Ⅰ.⑫共通仮設費(率分)率を乗じた額
                                entity = New DocumentPrintEntity
                                entity.FirstOrChange = FirstOrChange.First
                                entity.TargetAmountForMoney = _KyotuKasetu(1)
                                entity.TargetAmountForRate = entity.TargetAmountForMoney
                                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "1", entity.TargetAmountForRate, 0)
                                _Kyotu_Ritubun(1) = entity.Costs
                                Kyotuhiritubunsitagaku = _KyotuKasetu(1)
                            End If

                            If Me.ImageUpComboBoxEx.SelectedValue = "0" Then

                                '現場環境改善費
                                'Ⅰ.㉒
                                _Genba_Hiritu(1) = 0
                                _Genba_Ritubun(1) = 0

                            Else

                                If _initData.WorkKubun = EstimateDivisions.Shunoji.ToString("D") AndAlso Me.HalfRadioButtonEx.Checked = True Then
                                    _GenbaKankyo(1) = _SumChokohi(1) - _MinExpense(0).DisposalCost - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx - TC(_MinExpense(0).PipeMaterialCost / 2, 1) + TC(_MinExpense(0).SupplyCosts_PipeMateria / 2, 1) + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General
                                Else
                                    _GenbaKankyo(1) = _SumChokohi(1) - _MinExpense(0).DisposalCost - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx + _MinExpense(0).SupplyCosts_PipeMateria + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General
                                End If

                                If Genba_KankyoPre <> _GenbaKankyo(1) Then
                                    'Ⅰ.㉑×率
                                    'Ⅰ.㉒
                                    entity = New DocumentPrintEntity
                                    entity.FirstOrChange = FirstOrChange.First
                                    entity.TargetAmountForMoney = _GenbaKankyo(1)
                                    entity.TargetAmountForRate = entity.TargetAmountForMoney
                                    CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "4", entity.TargetAmountForRate, 0)
                                    _Genba_Ritubun(1) = entity.Costs
                                    Genba_KankyoPre = _GenbaKankyo(1)
                                End If

                            End If


                            '共通仮設費(積上げ分)
                            Dim Minippan26 As Decimal = 0
                            Minippan26 = _MinExpense(1).TotalExpense + _MinExpense(CombinedSlot).TotalExpense

                            'Ⅰ.⑯
                            If Me.ImageUpComboBoxEx.SelectedValue = "0" Then
                                _SumKyotuhi(1) = Minippan26 + _Kyotu_Ritubun(1)
                            Else
                                _SumKyotuhi(1) = Minippan26 + _Kyotu_Ritubun(1) + _Genba_Ritubun(1)
                            End If

                            'Ⅰ.⑱
                            _JunKojihi(1) = _SumChokohi(1) + _SumKyotuhi(1)

                            _GenbaKanri(1) = _JunKojihi(1) - _SumSyobunhi(1) - CombinedDisposalCost + _SyobunKeihi(1) - keijyoGaikaiAll + teigakuKeihiAll - Minkyoutuhi3_

                            '現場管理費率
                            If Genba_KanriPre <> _GenbaKanri(1) Then

                                'Ⅰ.㉜×率
                                'Ⅰ.㉝
                                entity = New DocumentPrintEntity
                                entity.FirstOrChange = FirstOrChange.First
                                entity.TargetAmountForMoney = _GenbaKanri(1)
                                entity.TargetAmountForRate = entity.TargetAmountForMoney
                                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "2", entity.TargetAmountForRate, 0)
                                _GenKanri_Ritubun(1) = entity.Costs
                                Genba_KanriPre = _GenbaKanri(1)
                            End If

                            'Ⅰ.⑲
                            _KojiGenka(1) = _JunKojihi(1) + _GenKanri_Ritubun(1)

                            '一般管理費計算 開始
                            _IpanKanrihi(1) = _KojiGenka(1) - _SumSyobunhi(1) - CombinedDisposalCost + _SyobunKeihi(1) - GenbakanrihiJunkojihiTeigaku

                            '一般管理費
                            If SumIpanKanrihiPre <> _IpanKanrihi(1) Then

                                'Ⅰ.㉗×率
                                'Ⅰ.㉘
                                entity = New DocumentPrintEntity
                                entity.FirstOrChange = FirstOrChange.First
                                entity.TargetAmountForMoney = _IpanKanrihi(1)
                                entity.TargetAmountForRate = entity.TargetAmountForMoney
                                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "3", entity.TargetAmountForRate, 0)
                                _Ipan_Ritubun(1) = entity.Costs

                                '保証費
                                Dim Keiyaku_HiritsuTmp As Decimal = 0
                                Dim Keiyaku_HiritsutsuulTmp As String = String.Empty
                                _Keiyaku_Ritubun(1) = CommonDocumentPrint.GetHosyohi(_Header, _IpanKanrihi(1), Keiyaku_HiritsuTmp, Keiyaku_HiritsutsuulTmp, "local")
                                _Keiyaku_Hiritu(1) = Keiyaku_HiritsuTmp
                                SumIpanKanrihiPre = _IpanKanrihi(1)
                            End If

                            'Ⅰ.㉙
                            CommonDocumentPrint.IPankanrihikeisan(_Header, _KojiGenka(1), _Ipan_Ritubun(1), _Keiyaku_Ritubun(1), _Ipan_Cyosei(1), _KojiKakaku(1), 0, _Expense(9).TotalExpense)

                            ' For a stuck candidate, an exact price makes it ret and ends the
                            ' search. Otherwise the low end moves up to it, or by one decrement if
                            ' it is already there, so the next midpoint can leave the rounded
                            ' value.
                            If zenkaiKingakuMin = konkaiKingakuMin Then
                                If _KojiKakaku(1) = mokutekiKingaku Then
                                    ret = konkaiKingakuMin
                                    Exit Do
                                End If
                                If End2 = konkaiKingakuMin Then
                                    End2 = End2 + decrement
                                Else
                                    End2 = konkaiKingakuMin
                                End If
                            Else
                                ' Unlike the first loop, only an exact match moves the high end
                                ' down; any other price raises the low end. This steers toward the
                                ' lowest candidate in the window priced exactly at the target, but
                                ' ret changes only in the stuck case above.
                                zenkaiKingakuMin = konkaiKingakuMin
                                If _KojiKakaku(1) = mokutekiKingaku Then
                                    '上限：現在の工事金額
                                    Start2 = konkaiKingakuMin
                                Else
                                    '下限：現在の工事金額
                                    End2 = konkaiKingakuMin
                                End If
                            End If
                            ' If the passes run out, ret keeps whatever it held, by default the
                            ' first loop's result.
                            konkaiKingakuMin = (End2 + Start2) / 2

                            osm = osm + 1

                        Loop

                    End If

                    ' Reached only when both searches finish without an exception.
                    ruleAcc.Commit()

                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            ' Index 1 of the breakdown arrays holds the figures of the last candidate priced,
            ' which need not be the value returned.
            Return ret

        End Function


    End Class
End Namespace
