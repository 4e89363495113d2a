' Builds the overhead totals for the printed estimate in the shared `_Expense` slot array.
' `SumDisposalCost2` zeroes the slots and sums direct-cost line amounts from the detail table. It
' then fills the overhead fields by scaling the values held in `_saveExpense` by `_TankaRitu`.
' `SumConstructionBreakdown2` walks a breakdown table and adds each row's amount into one field of
' `_Expense(KoshuNo)`, chosen by its `keihi_kbn` code. It recurses into nested breakdowns with the
' row's quantity share as the new multiplier. Both methods log any exception and rethrow it to the
' caller.
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports Evdadex.Operation.OriginalFunctions

Namespace Forms

    Partial Public Class C0210Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " Implement Defined Field "

#End Region

#Region " 諸経費計上 Event  "
        ''' <summary>
        ''' Reads the detail rows in table order, so each kousyu_nbr 6 row is credited to whichever
        ''' category the most recent kousyu_nbr 1 row selected.
        ''' </summary>
        Private Sub SumDisposalCost2(DetailData As DataTable, KyotuKbn As Integer)
            Dim i As Integer = 0
            ' A zero rate is treated as 1 and written back to the field, so later scaling by
            ' `_TankaRitu` never zeroes every amount, and other callers also see 1.
            If _TankaRitu = 0 Then
                _TankaRitu = 1
            End If
            Try
                Dim s0keihi As Decimal = 0
                Dim s52keihi As Decimal = 0
                Dim s0koshuNo As Decimal = 0
                Dim s52koshuNo As Decimal = 0      '2019/11/26 Ｒ２ 10法改正

                Dim s53keihi As Decimal = 0
                Dim s53koshuNo As Decimal = 0

                ' KyotuKbn 0 works only on slot 0; any other value resets slots 1 to
                ' `CombinedSlot`, but the totals further down are filled only when KyotuKbn is 1.
                If KyotuKbn = 0 Then
                    _Expense(0).KoshuName = "直接工事費"

                    ' The reset is needed because the fields below, and the += additions in
                    ' `SumConstructionBreakdown2`, would otherwise keep amounts from an earlier
                    ' run.
                    For idx As Integer = 0 To 0
                        _Expense(idx).TotalExpense = 0
                        _Expense(idx).Standard = 0
                        _Expense(idx).DisposalCost = 0
                        _Expense(idx).CommonTemporaryEx = 0
                        _Expense(idx).SiteManagementCostsEx = 0
                        _Expense(idx).ExpensesEx = 0
                        _Expense(idx).OnSiteCosts = 0
                        _Expense(idx).PipeMaterialCost = 0
                        _Expense(idx).EneralAdministrativeEx = 0
                        _Expense(idx).FreeLoanMachine = 0

                        '2021/04/22 Ｒ2・埼玉標単22 Ｒ３法改正減
                        _Expense(idx).SupplyCosts_General = 0
                        _Expense(idx).SupplyCosts_Digits = 0
                        _Expense(idx).SupplyCosts_PipeMateria = 0
                    Next idx
                Else
                    _Expense(1).KoshuName = "事業損失防止施設費"
                    _Expense(2).KoshuName = "運搬費"
                    _Expense(3).KoshuName = "準備費"
                    _Expense(4).KoshuName = "技術管理費"
                    _Expense(5).KoshuName = "役務費"
                    _Expense(6).KoshuName = "安全費"
                    _Expense(7).KoshuName = "営繕費"
                    _Expense(8).KoshuName = "現場環境改善費"
                    _Expense(9).KoshuName = "一括計上価格"
                    _Expense(CombinedSlot).KoshuName = "準備費～現場環境改善費"

                    ' After this reset, `Standard`, `OnSiteCosts` and `SiteManagementCostsEx` are
                    ' not assigned again in this method, so they stay zero here.
                    For idx As Integer = 1 To CombinedSlot
                        _Expense(idx).TotalExpense = 0
                        _Expense(idx).Standard = 0
                        _Expense(idx).DisposalCost = 0
                        _Expense(idx).CommonTemporaryEx = 0
                        _Expense(idx).SiteManagementCostsEx = 0
                        _Expense(idx).ExpensesEx = 0
                        _Expense(idx).OnSiteCosts = 0
                        _Expense(idx).PipeMaterialCost = 0
                        _Expense(idx).EneralAdministrativeEx = 0
                        _Expense(idx).FreeLoanMachine = 0

                        '2021/04/22 Ｒ2・埼玉標単22 Ｒ３法改正減
                        _Expense(idx).SupplyCosts_General = 0
                        _Expense(idx).SupplyCosts_Digits = 0
                        _Expense(idx).SupplyCosts_PipeMateria = 0
                    Next idx
                End If

                ' `i` is not reset per row; it carries the category picked by the last header row
                ' into the detail rows that follow it.
                For Each row As DataRow In DetailData.Rows
                    Dim keihi_kbn As String = CStr(row("keihi_kbn"))

                    ' Rows whose kousyu_nbr is neither 1 nor 6 are skipped; the value is parsed as
                    ' a number, so text such as "1.0" also matches.
                    If CDbl(row("kousyu_nbr").ToString()) = 1 Then

                        Dim KosyuSBT = String.Empty
                        If KyotuKbn = 0 Then
                            KosyuSBT = "直接工事費"
                            i = 0
                        Else
                            KosyuSBT = row("meisyo").ToString()

                            ' Three spellings map to slot 1. A name matching no case leaves `i` at
                            ' its previous value, and detail rows before any header row keep the
                            ' starting 0.
                            Select Case KosyuSBT
                                Case "事業損失防止費", "事業損失防止施設費", "事業損失施設防止費"
                                    i = 1
                                Case "運搬費"
                                    i = 2
                                Case "準備費"
                                    i = 3
                                Case "技術管理費"
                                    i = 4
                                Case "役務費"
                                    i = 5
                                Case "安全費"
                                    i = 6
                                Case "営繕費"
                                    i = 7
                                Case "現場環境改善費"
                                    i = 8
                                Case "一括計上価格"
                                    i = 9
                            End Select
                        End If

                    ElseIf CDbl(row("kousyu_nbr").ToString()) = 6 Then

                        Dim suryo1 As Decimal = 0
                        Dim suryo2 As Decimal = 0

                        '2017/05/09 旧施
                        Dim tanka As Decimal = Int(Parse.ToDecimal(row("tanka"), False) * CDec(_TankaRitu))
                        ' Both unit prices are scaled by the rate and truncated with `Int`; for
                        ' example a price of 1234.5 at rate 1.1 gives 1357.95, which becomes 1357.
                        Dim tanka2 As Decimal = Int(Parse.ToDecimal(row("tanka2"), False) * CDec(_TankaRitu))

                        ' Quantities in unit C1 are stored scaled by 100, so a stored 250 is used
                        ' as 2.5.
                        If row("tani_code").ToString() = "C1" Then
                            suryo1 = Parse.ToDecimal(row("suryo1") / 100, False)
                            suryo2 = Parse.ToDecimal(row("suryo2") / 100, False)
                        Else
                            suryo1 = Parse.ToDecimal(row("suryo1"), False)
                            suryo2 = Parse.ToDecimal(row("suryo2"), False)
                        End If

                        ' Each line amount is truncated with `Int` before it is added, so the sum
                        ' can be lower than truncating the total once.
                        If KyotuKbn = 0 Then
                            ' The first character is compared as a string, so codes starting "1"
                            ' to "4" qualify, and so do "7" codes whose eighth character is "0".
                            ' For example, "70000000" is counted and "70000001" is not. A "7" code
                            ' shorter than eight characters throws.
                            If keihi_kbn.Substring(0, 1) < "5" OrElse (keihi_kbn.Substring(0, 1) = "7" AndAlso keihi_kbn.Substring(7, 1) = "0") Then
                                s0keihi += Int(suryo1 * tanka)
                                s52keihi += Int(suryo2 * tanka2)
                            End If
                        Else
                            ' Under KyotuKbn 1, slot 1 lines go to one total and lines for every
                            ' other category, including slot 9, go to the combined total.
                            If i = 1 Then
                                s0koshuNo += Int(suryo1 * tanka)
                                s52koshuNo += Int(suryo2 * tanka2)      '2019/11/26 Ｒ２ 10法改正
                            Else
                                s53keihi += Int(suryo1 * tanka)
                                s53koshuNo += Int(suryo2 * tanka2)      '2019/11/26 Ｒ２ 10法改正
                            End If
                        End If
                    End If
                Next

                Dim strKbn As String = String.Empty

                ' Only the direct-cost total comes from the rows; every other field of slot 0 is
                ' the saved amount times the rate, truncated.
                If KyotuKbn = 0 Then


                    _Expense(0).TotalExpense = s0keihi
                    'ここで諸経費への振り分け
                    '**************************
                    '***  諸経費の振り分け  ***
                    '**************************

                    '諸経費計上金額[通常処分費]
                    _Expense(0).DisposalCost = Int(_saveExpense(0).DisposalCost * CDec(_TankaRitu))

                    '諸経費計上金額[硬質塩ビパイプ]
                    _Expense(0).PipeMaterialCost = Int(_saveExpense(0).PipeMaterialCost * CDec(_TankaRitu))

                    '諸経費計上金額[共通仮設費]
                    _Expense(0).CommonTemporaryEx = Int(_saveExpense(0).CommonTemporaryEx * CDec(_TankaRitu))

                    '諸経費計上金額[経費]
                    _Expense(0).ExpensesEx = Int(_saveExpense(0).ExpensesEx * CDec(_TankaRitu))

                    '諸経費計上金額[一般管理費等]
                    _Expense(0).EneralAdministrativeEx = Int(_saveExpense(0).EneralAdministrativeEx * CDec(_TankaRitu))

                    '諸経費計上金額[調査基礎単価]
                    _Expense(0).FreeLoanMachine = Int(_saveExpense(0).FreeLoanMachine * CDec(_TankaRitu))

                    '諸経費計上金額[一般管理費]
                    _Expense(0).SupplyCosts_General = Int(_saveExpense(0).SupplyCosts_General * CDec(_TankaRitu))

                    '諸経費計上金額[硬質塩ビパイプ]
                    _Expense(0).SupplyCosts_PipeMateria = Int(_saveExpense(0).SupplyCosts_PipeMateria * CDec(_TankaRitu))

                    '諸経費計上金額[ケーブル保護ブロック敷設費]
                    _Expense(0).SupplyCosts_Digits = Int(_saveExpense(0).SupplyCosts_Digits * CDec(_TankaRitu))

                ElseIf KyotuKbn = 1 Then
                    ' Slot 1 receives only its row total; its other overhead fields stay at the
                    ' zero set by the reset.
                    _Expense(1).TotalExpense = s0koshuNo
                    ' Slot 9 is taken from _saveExpense, not from the rows. The combined slot also adds up
                    ' the shares of slots 2 to 8, each truncated before it is added. For example,
                    ' two shares of 100.5 at rate 1 give 200, not 201.
                    _Expense(CombinedSlot).TotalExpense = s53keihi

                    '一括対象分を計算後計上
                    _Expense(9).TotalExpense = Int(_saveExpense(9).TotalExpense * CDec(_TankaRitu))

                    '2. 工種はじめ
                    For xKbn As Integer = 2 To 8

                        '諸経費計上金額[通常処分費]
                        _Expense(CombinedSlot).DisposalCost += Int(_saveExpense(xKbn).DisposalCost * CDec(_TankaRitu))

                        '諸経費計上金額[硬質塩ビパイプ]
                        _Expense(CombinedSlot).PipeMaterialCost += Int(_saveExpense(xKbn).PipeMaterialCost * CDec(_TankaRitu))

                        '諸経費計上金額[共通仮設費]
                        _Expense(CombinedSlot).CommonTemporaryEx += Int(_saveExpense(xKbn).CommonTemporaryEx * CDec(_TankaRitu))

                        '諸経費計上金額[経費]
                        _Expense(CombinedSlot).ExpensesEx += Int(_saveExpense(xKbn).ExpensesEx * CDec(_TankaRitu))

                        '諸経費計上金額[一般管理費等]
                        _Expense(CombinedSlot).EneralAdministrativeEx += Int(_saveExpense(xKbn).EneralAdministrativeEx * CDec(_TankaRitu))

                        '諸経費計上金額[調査基礎単価]
                        _Expense(CombinedSlot).FreeLoanMachine += Int(_saveExpense(xKbn).FreeLoanMachine * CDec(_TankaRitu))

                        '諸経費計上金額[一般管理費]
                        _Expense(CombinedSlot).SupplyCosts_General += Int(_saveExpense(xKbn).SupplyCosts_General * CDec(_TankaRitu))

                        '諸経費計上金額[硬質塩ビパイプ]
                        _Expense(CombinedSlot).SupplyCosts_PipeMateria += Int(_saveExpense(xKbn).SupplyCosts_PipeMateria * CDec(_TankaRitu))

                        '諸経費計上金額[ケーブル保護ブロック敷設費]
                        _Expense(CombinedSlot).SupplyCosts_Digits += Int(_saveExpense(xKbn).SupplyCosts_Digits * CDec(_TankaRitu))

                    Next xKbn
                End If
            Catch ex As Exception
                ' The error is logged here and then rethrown, so the caller still sees the
                ' failure.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        '" 共通仮設費、現場管理費、一般管理費内訳書作成処理 "
        Private Sub SumConstructionBreakdown2(KoshuNo As Integer, Constdata As DataTable, Suryo As Double, ConstView As DataTable)
            ' Adds into `_Expense(KoshuNo)` with += and never clears it, so the slot must be reset
            ' first, or amounts from earlier calls remain.
            Try
                ' Holds `KoshuNo` so that nested breakdowns are credited to the same slot as their
                ' parent row.
                Dim i As Integer = KoshuNo
                ' "11" is the default code passed to `Function_MuP`. "13" or "12" applies only
                ' when the checkbox is checked, the rate is exactly 1, and the work kind is
                ' RouteBoard or Bridge.
                Dim siyousyu As String = "11"

                '定数：作成数量1倍 or 端数
                If HasuCheckBoxEx1.Checked AndAlso _TankaRitu = 1 Then
                    If _initData.WorkKubun = CStr(CInt(EstimateDivisions.RouteBoard)) Then
                        siyousyu = "13"
                    ElseIf _initData.WorkKubun = CStr(CInt(EstimateDivisions.Bridge)) Then
                        siyousyu = "12"
                    End If
                End If

                ' Rows come from `ConstView`, which is a filtered copy of `Constdata` on recursive
                ' calls.
                For Each row As DataRow In ConstView.Rows

                    Dim keihi_kbn As String = CStr(row("keihi_kbn"))
                    Dim tSuryo As Double = CDbl(row("tan_suryo"))
                    ' The quantity share is the row quantity divided by the base quantity; a base
                    ' of 0 gives Infinity or NaN in Double arithmetic rather than an exception.
                    Dim suryo_wari As Double = (CDbl(row("Suryo")) / tSuryo)
                    Dim tanka As Double = CDbl(row("tanka"))
                    ' Example: row quantity 3, base quantity 10, unit price 2000 and a multiplier
                    ' of 5 give 0.3 × 2000 × 5 = 3000.
                    Dim kingaku As Double = (suryo_wari * tanka) * Suryo

                    Dim keihi_kbn1 As String = Substring(keihi_kbn, 0, 1)
                    Dim keihi_kbn2 As String = Substring(keihi_kbn, 1, 1)
                    Dim keihi_kbn3 As String = Substring(keihi_kbn, 2, 1)
                    Dim keihi_kbn4 As String = Substring(keihi_kbn, 3, 1)
                    Dim keihi_kbn5 As String = Substring(keihi_kbn, 4, 1)
                    Dim keihi_kbn6 As String = Substring(keihi_kbn, 5, 1)
                    Dim keihi_kbn7 As String = Substring(keihi_kbn, 6, 1)
                    Dim keihi_kbn8 As String = Substring(keihi_kbn, 7, 1)

                    ' The first code character picks the field to add to. Codes "1", "4" followed
                    ' by "4", and any unlisted character add nothing. The row is still checked for
                    ' a nested breakdown below.
                    Select Case keihi_kbn1
                        Case "1"
                        Case "2"
                            _Expense(KoshuNo).DisposalCost += Function_MuP(siyousyu, kingaku)
                        Case "3"
                            _Expense(KoshuNo).PipeMaterialCost += Function_MuP(siyousyu, kingaku)
                        Case "4"
                            ' For code "4", the second character separates the common temporary,
                            ' site management and expenses fields.
                            Select Case keihi_kbn2
                                Case "1"
                                    _Expense(KoshuNo).CommonTemporaryEx += Function_MuP(siyousyu, kingaku)
                                Case "2"
                                    _Expense(KoshuNo).SiteManagementCostsEx += Function_MuP(siyousyu, kingaku)
                                Case "3"
                                    _Expense(KoshuNo).ExpensesEx += Function_MuP(siyousyu, kingaku)
                                Case "4"
                            End Select
                        Case "5"
                            _Expense(KoshuNo).FreeLoanMachine += Function_MuP(siyousyu, kingaku)
                        Case "6"
                            ' For code "6", only second characters "5" and "6" are counted.
                            Select Case keihi_kbn2
                                Case "5"
                                    _Expense(KoshuNo).SupplyCosts_General += Function_MuP(siyousyu, kingaku)
                                Case "6"
                                    _Expense(KoshuNo).SupplyCosts_PipeMateria += Function_MuP(siyousyu, kingaku)
                            End Select
                        ' A "7" code can feed two fields at once: the eighth character controls
                        ' one field, and the second, fifth and sixth characters control the other.
                        Case "7"
                            If keihi_kbn8 = "1" Then
                                _Expense(KoshuNo).SupplyCosts_Digits += Function_MuP(siyousyu, kingaku)
                            End If
                            If keihi_kbn2 = "0" And keihi_kbn5 = "1" And keihi_kbn6 = "1" Then
                                _Expense(KoshuNo).EneralAdministrativeEx += Function_MuP(siyousyu, kingaku)
                            End If
                    End Select

                    ' `CStr` throws on a DBNull value; that error, like the others here, is logged
                    ' and rethrown.
                    Dim strMeisaiCommonCode As String = CStr(row("meisai_common_code"))
                    ' The blank check comes first, and `AndAlso` stops before `Substring(0, 1)`
                    ' runs on an empty code. Only codes starting with "U" or "T" lead to a nested
                    ' breakdown.
                    If strMeisaiCommonCode.Trim().Equals(String.Empty) = False AndAlso
                       MatchingValues(strMeisaiCommonCode.Trim().Substring(0, 1), {"U", "T"}) Then
                        '内訳書作成入る

                        Dim dv_align As DataView = New DataView(Constdata)
                        ' Child rows are the `Constdata` rows whose `common_code` matches this
                        ' row's detail code and whose header combination matches this row's
                        ' combination.
                        dv_align.RowFilter = "common_code = '" & row("meisai_common_code") & "' AND hed_taiwa_kumiawase = '" & row("taiwa_kumiawase") & "'"
                        Dim dt_const = dv_align.ToTable
                        ' The child multiplier is the parent's effective quantity; in the example
                        ' above, 0.3 × 5 gives 1.5 for each nested row.
                        Dim view_suryo_1 = CDec(suryo_wari * Suryo)

                        ' Recursion ends when no rows match, so the depth follows the nesting of
                        ' the data.
                        If dt_const.Rows.Count > 0 Then
                            '再帰処理
                            SumConstructionBreakdown2(i, Constdata, CDbl(view_suryo_1), dt_const)
                        End If
                    End If

                Next row
            Catch ex As Exception
                ' The log is written at each recursion level the exception passes through, since
                ' every level catches and rethrows it.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

#End Region

    End Class
End Namespace
