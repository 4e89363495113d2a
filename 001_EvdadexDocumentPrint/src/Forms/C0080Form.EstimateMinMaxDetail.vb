' Builds two in-memory tables for printing a construction estimate: a detail table with minimum
' and maximum amounts side by side, and a one-row header table. The detail builder reads the
' form's shared cost fields and decides row by row what to print. Those fields are the expense
' slots in _Expense, _MinExpense and _MaxExpense, plus paired totals and rates held at index 1 for
' the minimum and index 2 for the maximum. Each detail row is staged in one reused entity and
' copied into the table through SetMitumoriDetailData1, so the print order is the order of the
' calls.
Imports System.Windows.Forms
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation.OriginalFunctions
Namespace Forms
Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " Constractors "

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns the M_DETAILS table in print order: direct construction cost and its nonzero
    ''' breakdown items, then common temporary cost and its expense sub-blocks, then the rate rows
    ''' and the running totals, and last the consumption tax and the contract construction cost.
    ''' Fixed rows always appear. Optional rows appear only when their gating value is nonzero, or
    ''' positive in one case.
    ''' </summary>
    Private Function MakeStandardValueDetail1() As DataTable

        Dim tMDetail As New DataTable("M_DETAILS")

        Try

            ' Only Indent and Volume are numeric. Every amount and rate column holds preformatted
            ' display text, so the table cannot be used for further arithmetic.
            tMDetail.Columns.Add("Indent", GetType(Integer))
            tMDetail.Columns.Add("Himoku1", GetType(String))
            tMDetail.Columns.Add("Himoku2", GetType(String))
            tMDetail.Columns.Add("Volume", GetType(Decimal))
            tMDetail.Columns.Add("Tani", GetType(String))
            tMDetail.Columns.Add("MinValue", GetType(String))
            tMDetail.Columns.Add("MinKingaku", GetType(String))
            tMDetail.Columns.Add("MaxValue", GetType(String))
            tMDetail.Columns.Add("MaxKingaku", GetType(String))
            ' One entity is reused for every row. Each block sets all nine fields before calling
            ' SetMitumoriDetailData1, which copies the values into a new row, so nothing from an
            ' earlier row carries over.
            Dim ent As New ConstructionEstimatesEntity
            ent.Indent = 0  'Indent
            ent.Himoku1 = "直接工事費" '品目１
            ent.Himoku2 = "" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = ""
            ' "#,##0" adds thousands separators and drops decimals. For example, 1234567.4 becomes
            ' "1,234,567".
            ent.MinKingaku = _SumChokohi(1).ToString("#,##0")
            ent.MaxValue = ""
            ent.MaxKingaku = _SumChokohi(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ' Each optional item in this run is gated on the slot 0 value in _Expense, but the
            ' printed amounts come from _MinExpense and _MaxExpense. If the _Expense value is
            ' zero, the row is skipped even when the min or max amounts are not zero.
            If _Expense(0).DisposalCost <> 0 Then  '処分費③
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "処分費等" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).DisposalCost.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).DisposalCost.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            If _Expense(0).CommonTemporaryEx <> 0 Then  '共通仮設費対象外⑤
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "共通仮設費対象外" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).CommonTemporaryEx.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).CommonTemporaryEx.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            If _Expense(0).SiteManagementCostsEx <> 0 Then  '現場管理費対象外⑥
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "共通仮設・現場管理費対象外" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).SiteManagementCostsEx.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).SiteManagementCostsEx.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            If _Expense(0).ExpensesEx <> 0 Then  '経費⑦
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "経費対象外" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).ExpensesEx.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).ExpensesEx.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            If _Expense(0).PipeMaterialCost <> 0 Then  '管材費計⑧
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "管材費" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).PipeMaterialCost.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).PipeMaterialCost.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            If _Expense(0).EneralAdministrativeEx <> 0 Then  '現場管理・一般管理費対象外⑨
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "現場管理・一般管理費対象外" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).EneralAdministrativeEx.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).EneralAdministrativeEx.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            If _Expense(0).FreeLoanMachine <> 0 Then  '無償貸与機械評価額⑩
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "無償貸与機械評価額" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).FreeLoanMachine.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).FreeLoanMachine.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            ' The three supply-cost rows follow the same pattern as the items above: gate on
            ' _Expense(0), print from the min and max slots.
            If _Expense(0).SupplyCosts_General <> 0 Then  '一般②
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "支給品費" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).SupplyCosts_General.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).SupplyCosts_General.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            If _Expense(0).SupplyCosts_Digits <> 0 Then  '桁等③
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "支給品費（桁等・光ケーブル）" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).SupplyCosts_Digits.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).SupplyCosts_Digits.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            If _Expense(0).SupplyCosts_PipeMateria <> 0 Then  '管材費④
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "支給品費（管材費）" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(0).SupplyCosts_PipeMateria.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(0).SupplyCosts_PipeMateria.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            ' The common temporary cost subtotal is always printed, even when it is zero, and it
            ' comes before its slot 1 and combined-slot breakdowns.
            ent.Indent = 0  'Indent
            ent.Himoku1 = "共通仮設費" '品目１
            ent.Himoku2 = "" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = ""
            ent.MinKingaku = _SumKyotuhi(1).ToString("#,##0")
            ent.MaxValue = ""
            ent.MaxKingaku = _SumKyotuhi(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ' Slot 1 uses a strictly positive test. A zero or negative total hides this whole
            ' block, including its sub-rows.
            If _Expense(1).TotalExpense > 0 Then

                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "事業損失防止費" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(1).TotalExpense.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(1).TotalExpense.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)

                ' This sub-row is gated on the minimum-side value rather than on _Expense(1). It
                ' therefore appears whenever the minimum amount is nonzero, whatever _Expense(1)
                ' holds.
                If _MinExpense(1).CommonTemporaryEx <> 0 Then '事業損失防止費（共通仮設費対象外）
                    ent.Indent = 0  'Indent
                    ent.Himoku1 = "" '品目１
                    ' Sub-rows are indented with four leading spaces in the label text, while the
                    ' Indent column stays 0.
                    ent.Himoku2 = Space(4) & "共通仮設費対象外" '品目２
                    ent.Volume = 1 '数量
                    ent.Tani = "式"    '単位
                    ent.MinValue = ""
                    ent.MinKingaku = _MinExpense(1).CommonTemporaryEx.ToString("#,##0")
                    ent.MaxValue = ""
                    ent.MaxKingaku = _MaxExpense(1).CommonTemporaryEx.ToString("#,##0")
                    SetMitumoriDetailData1(ent, tMDetail)

                End If

                If _Expense(1).SiteManagementCostsEx <> 0 Then '事業損失防止費（現場管理費対象外）
                    ent.Indent = 0  'Indent
                    ent.Himoku1 = "" '品目１
                    ent.Himoku2 = Space(4) & "現場管理費対象外" '品目２
                    ent.Volume = 1 '数量
                    ent.Tani = "式"    '単位
                    ent.MinValue = ""
                    ent.MinKingaku = _MinExpense(1).SiteManagementCostsEx.ToString("#,##0")
                    ent.MaxValue = ""
                    ent.MaxKingaku = _MaxExpense(1).SiteManagementCostsEx.ToString("#,##0")
                    SetMitumoriDetailData1(ent, tMDetail)

                End If

                If _Expense(1).ExpensesEx <> 0 Then '事業損失防止費（経費対象外）
                    ent.Indent = 0  'Indent
                    ent.Himoku1 = "" '品目１
                    ent.Himoku2 = Space(4) & "経費対象外" '品目２
                    ent.Volume = 1 '数量
                    ent.Tani = "式"    '単位
                    ent.MinValue = ""
                    ent.MinKingaku = _MinExpense(1).ExpensesEx.ToString("#,##0")
                    ent.MaxValue = ""
                    ent.MaxKingaku = _MaxExpense(1).ExpensesEx.ToString("#,##0")
                    SetMitumoriDetailData1(ent, tMDetail)

                End If

                ' Both parts come from _Expense(1), not from the min and max slots, so the same
                ' figure is shown in both columns. For example, 300,000 plus 50,000 prints
                ' "350,000" twice.
                Dim shikyuhinGeneral As Decimal =
                    _Expense(1).SupplyCosts_General + _Expense(1).FreeLoanMachine

                ' The row is hidden when the sum is zero, including when the two parts cancel,
                ' such as 100 and -100.
                If Not shikyuhinGeneral = 0 Then
                    ent.Indent = 0  'Indent
                    ent.Himoku1 = "" '品目１
                    ent.Himoku2 = Space(4) & "支給品費" '品目２
                    ent.Volume = 1 '数量
                    ent.Tani = "式"    '単位
                    ent.MinValue = ""
                    ent.MinKingaku = shikyuhinGeneral.ToString("#,##0")
                    ent.MaxValue = ""
                    ent.MaxKingaku = shikyuhinGeneral.ToString("#,##0")
                    SetMitumoriDetailData1(ent, tMDetail)
                End If

            End If

            ' These rows read the combined slot _Expense(10), which gathers slots 2 to 8.
            If _Expense(CombinedSlot).TotalExpense <> 0 Then

                ' Header row of the combined-slot block. It and its sub-rows print only when the
                ' combined total is nonzero.
                ent.Indent = 0  'Indent
                ent.Himoku1 = "" '品目１
                ent.Himoku2 = "運搬費～営繕費" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(CombinedSlot).TotalExpense.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(CombinedSlot).TotalExpense.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)

                If _Expense(CombinedSlot).DisposalCost <> 0 Then '処分費3
                    ent.Indent = 0  'Indent
                    ent.Himoku1 = "" '品目１
                    ent.Himoku2 = Space(4) & "処分費" '品目２
                    ent.Volume = 1 '数量
                    ent.Tani = "式"    '単位
                    ent.MinValue = ""
                    ent.MinKingaku = _MinExpense(CombinedSlot).DisposalCost.ToString("#,##0")
                    ent.MaxValue = ""
                    ent.MaxKingaku = _MaxExpense(CombinedSlot).DisposalCost.ToString("#,##0")
                    SetMitumoriDetailData1(ent, tMDetail)
                End If

                If _Expense(CombinedSlot).SiteManagementCostsEx <> 0 Then '現場管理費対象外7
                    ent.Indent = 0  'Indent
                    ent.Himoku1 = "" '品目１
                    ent.Himoku2 = Space(4) & "現場管理費対象外" '品目２
                    ent.Volume = 1 '数量
                    ent.Tani = "式"    '単位
                    ent.MinValue = ""
                    ent.MinKingaku = _MinExpense(CombinedSlot).SiteManagementCostsEx.ToString("#,##0")
                    ent.MaxValue = ""
                    ent.MaxKingaku = _MaxExpense(CombinedSlot).SiteManagementCostsEx.ToString("#,##0")
                    SetMitumoriDetailData1(ent, tMDetail)
                End If

                If _Expense(CombinedSlot).ExpensesEx <> 0 Then '経費対象外9
                    ent.Indent = 0  'Indent
                    ent.Himoku1 = "" '品目１
                    ent.Himoku2 = Space(4) & "経費対象外" '品目２
                    ent.Volume = 1 '数量
                    ent.Tani = "式"    '単位
                    ent.MinValue = ""
                    ent.MinKingaku = _MinExpense(CombinedSlot).ExpensesEx.ToString("#,##0")
                    ent.MaxValue = ""
                    ent.MaxKingaku = _MaxExpense(CombinedSlot).ExpensesEx.ToString("#,##0")
                    SetMitumoriDetailData1(ent, tMDetail)
                End If

                ' The sum is computed even when no row will use it.
                Dim shikyuhinGeneral As Decimal =
                    _Expense(CombinedSlot).SupplyCosts_General + _Expense(CombinedSlot).FreeLoanMachine

                ' The gate tests SupplyCosts_General alone, but the printed amount includes
                ' FreeLoanMachine. With General 0 and FreeLoanMachine 50,000, no row is printed.
                ' With General 200,000 and FreeLoanMachine 50,000, "250,000" is printed in both
                ' columns.
                If Not _Expense(CombinedSlot).SupplyCosts_General = 0 Then  '一般②
                    ent.Indent = 0  'Indent
                    ent.Himoku1 = "" '品目１
                    ent.Himoku2 = Space(4) & "支給品費" '品目２
                    ent.Volume = 1 '数量
                    ent.Tani = "式"    '単位
                    ent.MinValue = ""
                    ent.MinKingaku = shikyuhinGeneral.ToString("#,##0")
                    ent.MaxValue = ""
                    ent.MaxKingaku = shikyuhinGeneral.ToString("#,##0")
                    SetMitumoriDetailData1(ent, tMDetail)
                End If

            End If

            ' Rate rows put the percentage in the Value columns as "#0.00" followed by " %", so
            ' 1.234 becomes "1.23 %". The matching amounts go in the Kingaku columns.
            ent.Indent = 0  'Indent
            ent.Himoku1 = "" '品目１
            ent.Himoku2 = "現場環境改善費" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = _Genba_Hiritu(1).ToString("#0.00") & " %"
            ent.MinKingaku = _Genba_Ritubun(1).ToString("#,##0")
            ent.MaxValue = _Genba_Hiritu(2).ToString("#0.00") & " %"
            ent.MaxKingaku = _Genba_Ritubun(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ent.Indent = 0  'Indent
            ent.Himoku1 = "" '品目１
            ent.Himoku2 = "共通仮設費率分" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = _Kyotu_Hiritu(1).ToString("#0.00") & " %"
            ent.MinKingaku = _Kyotu_Ritubun(1).ToString("#,##0")
            ent.MaxValue = _Kyotu_Hiritu(2).ToString("#0.00") & " %"
            ent.MaxKingaku = _Kyotu_Ritubun(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ' The net construction cost is printed as a plain total with no rate.
            ent.Indent = 0  'Indent
            ent.Himoku1 = "純工事費" '品目１
            ent.Himoku2 = "" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = ""
            ent.MinKingaku = _JunKojihi(1).ToString("#,##0")
            ent.MaxValue = ""
            ent.MaxKingaku = _JunKojihi(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ' The site management row pairs its rate with its amount, using the same layout as the
            ' rate rows above.
            ent.Indent = 0  'Indent
            ent.Himoku1 = "現場管理費" '品目１
            ent.Himoku2 = "" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = _GenKanri_Hiritu(1).ToString("#0.00") & " %"
            ent.MinKingaku = _GenKanri_Ritubun(1).ToString("#,##0")
            ent.MaxValue = _GenKanri_Hiritu(2).ToString("#0.00") & " %"
            ent.MaxKingaku = _GenKanri_Ritubun(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ' The construction cost total is always printed.
            ent.Indent = 0  'Indent
            ent.Himoku1 = "工事原価" '品目１
            ent.Himoku2 = "" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = ""
            ent.MinKingaku = _KojiGenka(1).ToString("#,##0")
            ent.MaxValue = ""
            ent.MaxKingaku = _KojiGenka(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)


            ent.Indent = 0  'Indent
            ent.Himoku1 = "一般管理費" '品目１
            ' The advance payment rate from the header is joined into the label as it stands. A
            ' value of 40 gives "前払金率 40 %".
            ent.Himoku2 = "前払金率 " & _Header.BeforPayRate & " %" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = _Ipan_Hiritu(1).ToString("#0.00") & " %"
            ' The amount for this row comes from _Ipan_Cyosei, not from a Ritubun field like the
            ' other rate rows.
            ent.MinKingaku = _Ipan_Cyosei(1).ToString("#,##0")
            ent.MaxValue = _Ipan_Hiritu(2).ToString("#0.00") & " %"
            ent.MaxKingaku = _Ipan_Cyosei(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ' The contract guarantee rate and amount are printed with the same rate-row layout.
            ent.Indent = 0  'Indent
            ent.Himoku1 = "契約保証費" '品目１
            ent.Himoku2 = "" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = _Keiyaku_Hiritu(1).ToString("#0.00") & " %"
            ent.MinKingaku = _Keiyaku_Ritubun(1).ToString("#,##0")
            ent.MaxValue = _Keiyaku_Hiritu(2).ToString("#0.00") & " %"
            ent.MaxKingaku = _Keiyaku_Ritubun(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ' The lump-sum price row is optional, is gated on slot 9 being nonzero, and always
            ' sits just before the construction price.
            If _Expense(9).TotalExpense <> 0 Then '④
                ent.Indent = 0  'Indent
                ent.Himoku1 = "一括計上価格" '品目１
                ent.Himoku2 = "" '品目２
                ent.Volume = 1 '数量
                ent.Tani = "式"    '単位
                ent.MinValue = ""
                ent.MinKingaku = _MinExpense(9).TotalExpense.ToString("#,##0")
                ent.MaxValue = ""
                ent.MaxKingaku = _MaxExpense(9).TotalExpense.ToString("#,##0")
                SetMitumoriDetailData1(ent, tMDetail)
            End If

            ' Construction price is the base for the consumption tax rows that follow.
            ent.Indent = 0  'Indent
            ent.Himoku1 = "工事価格" '品目１
            ent.Himoku2 = "" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = ""
            ent.MinKingaku = _KojiKakaku(1).ToString("#,##0")
            ent.MaxValue = ""
            ent.MaxKingaku = _KojiKakaku(2).ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ' The tax rate is turned into a string, trimmed and parsed back with CDec under the
            ' current culture, then multiplied in. For example, 1,000,000 × 10 / 100 = 100,000 is
            ' passed to TC with 1, and TC's result is held as a Double.
            Dim KoujiKakakuShouhiZeiMin As Double =
                TC(_KojiKakaku(1) * CDec(Trim(Trim(_Header.ShohiZei.ToString))) / 100, 1)

            Dim KoujiKakakuShouhiZeiMax As Double =
                TC(_KojiKakaku(2) * CDec(Trim(Trim(_Header.ShohiZei.ToString))) / 100, 1)

            ent.Indent = 0  'Indent
            ent.Himoku1 = "消費税" '品目１
            ent.Himoku2 = "" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ' Both columns show the same header tax rate, because only the price differs between
            ' min and max.
            ent.MinValue = _Header.ShohiZei.ToString("#0.00") & " %"
            ent.MinKingaku = KoujiKakakuShouhiZeiMin.ToString("#,##0")
            ent.MaxValue = _Header.ShohiZei.ToString("#0.00") & " %"
            ent.MaxKingaku = KoujiKakakuShouhiZeiMax.ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

            ' The Double tax is added to the Decimal price and the total is converted back to
            ' Decimal. A price of 1,000,000 with a tax value of 100,000 gives 1,100,000.
            Dim UkeoiKouhiMin As Decimal = _KojiKakaku(1) + KoujiKakakuShouhiZeiMin
            Dim UkeoiKouhiMax As Decimal = _KojiKakaku(2) + KoujiKakakuShouhiZeiMax
            ent.Indent = 0  'Indent
            ent.Himoku1 = "請負工事費" '品目１
            ent.Himoku2 = "" '品目２
            ent.Volume = 1 '数量
            ent.Tani = "式"    '単位
            ent.MinValue = ""
            ent.MinKingaku = UkeoiKouhiMin.ToString("#,##0")
            ent.MaxValue = ""
            ent.MaxKingaku = UkeoiKouhiMax.ToString("#,##0")
            SetMitumoriDetailData1(ent, tMDetail)

        Catch ex As Exception
            ' Any failure is logged and rethrown. Return is never reached, so callers never
            ' receive a partly filled table.
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' Rows are in insertion order, which is the order the report prints them.
        Return tMDetail
    End Function

    ''' <summary>
    ''' Copies one staged entity into a new row of the given table. Used only by
    ''' MakeStandardValueDetail1, whose column names this method relies on.
    ''' </summary>
    Private Sub SetMitumoriDetailData1(ByVal ent As ConstructionEstimatesEntity, ByRef data As DataTable)
        ' NewRow gives a detached row with the table's schema. It is created outside the Try, so a
        ' failure here is not logged by this method.
        Dim row As DataRow = data.NewRow

        Try

            ' Each name must match a column added in MakeStandardValueDetail1. An unknown name
            ' raises ArgumentException, which is logged and rethrown below.
            row("Indent") = ent.Indent
            row("Himoku1") = ent.Himoku1
            row("Himoku2") = ent.Himoku2
            row("Volume") = ent.Volume
            row("Tani") = ent.Tani
            row("MinValue") = ent.MinValue
            row("MinKingaku") = ent.MinKingaku
            row("MaxValue") = ent.MaxValue
            row("MaxKingaku") = ent.MaxKingaku

            ' The row joins the table only after all nine fields are set. A failed assignment
            ' leaves the table unchanged.
            data.Rows.Add(row)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds the single-row M_HEADER table for the survey-standard-price estimate from the given
    ''' print entity.
    ''' </summary>
    Private Function MakeSurveyStandardPriceHeader(ByVal ent As DocumentPrintEntity) As DataTable
        Dim tMHeader As New DataTable("M_HEADER")

        Try

            ' All thirteen header columns are strings, so every value is stored as display text.
            tMHeader.Columns.Add("Title", GetType(String))
            tMHeader.Columns.Add("KojiNo", GetType(String))
            tMHeader.Columns.Add("KojiName", GetType(String))
            tMHeader.Columns.Add("KojiBasho", GetType(String))
            tMHeader.Columns.Add("Hacchu", GetType(String))
            tMHeader.Columns.Add("Kousyu", GetType(String))
            tMHeader.Columns.Add("Area", GetType(String))
            tMHeader.Columns.Add("AreaHosei", GetType(String))
            tMHeader.Columns.Add("Kaizen", GetType(String))
            tMHeader.Columns.Add("Maebarai", GetType(String))
            tMHeader.Columns.Add("HosyoHi", GetType(String))
            tMHeader.Columns.Add("TanTekYmd", GetType(String))
            tMHeader.Columns.Add("SeaTran", GetType(String))

            ' Exactly one row is created and added; the report reads it as the page header.
            Dim row As DataRow = tMHeader.NewRow

            ' The title is a fixed literal and does not depend on the entity.
            row("Title") = "工 事 見 積 書（調査基準価格）(当 初)"
            ' A leading apostrophe is stored as part of the value, so construction number 12345
            ' becomes "'12345".
            row("KojiNo") = "'" & ent.ConstructionNumber.ToString
            row("KojiName") = ent.KojiName.ToString
            row("KojiBasho") = ent.KojiPlace.ToString
            row("Hacchu") = ent.OrderOrganName.ToString
            row("Kousyu") = ent.KousyuName.ToString
            row("Area") = ent.AreaName.ToString
            row("AreaHosei") = ent.TikuHoseiName.ToString
            row("Kaizen") = ent.ImageUpName.ToString

            ' The advance payment rate is stored as plain text with no percent sign, unlike the
            ' label built in the detail table.
            row("Maebarai") = ent.BeforPayRate.ToString
            row("HosyoHi") = ent.HosyouName.ToString
            ' The date text goes through ChangeWareki before it is stored.
            row("TanTekYmd") = ChangeWareki(ent.TanTekYmd.ToString)
            ' This is the only field assigned without ToString.
            row("SeaTran") = ent.SeaCorrectionName

            ' The row is added only after every column has been assigned.
            tMHeader.Rows.Add(row)

        Catch ex As ArgumentException
            ' Only ArgumentException is logged here. Other exceptions pass up to the caller
            ' without this log entry.
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' On success the table always holds exactly one row.
        Return tMHeader
    End Function

#End Region

End Class
End Namespace
