Imports Evdadex.Common.Const
Imports Evdadex.Operation.OriginalFunctions
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard.Logging

Namespace Forms
Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "メンバー変数"

#End Region

#Region "参照API"


#End Region

#Region "内部処理関数"
    ''' <summary>
    ''' 見積内訳データを作成する
    ''' </summary>
    Private Function MakeStandardValueDetail() As DataTable
        ' Builds M_DETAILS with one row per printed line. Rows come out in the order
        ' SetMitumoriDetailData is called, so moving a block moves its line on the print. Every
        ' member array and _Header must be set before the call. Any exception is logged and
        ' rethrown, so no partial table is returned.
        Dim prmDt As DataTable = New DataTable("M_DETAILS")
        ' The Try spans everything from column setup to the last row. A failure at any step,
        ' including reading an array element or a member that is not set, goes to the
        ' log-and-rethrow Catch at the end.
        Try

            ' These eight columns are the layout every row must fill, and SetMitumoriDetailData
            ' writes to them by these exact names. Indent is Integer, Volume and Kingaku are
            ' Decimal, and the other five are String.
            prmDt.Columns.Add("Indent", GetType(Integer))
            prmDt.Columns.Add("Himoku1", GetType(String))
            prmDt.Columns.Add("Himoku2", GetType(String))
            prmDt.Columns.Add("Himoku3", GetType(String))
            prmDt.Columns.Add("Volume", GetType(Decimal))
            prmDt.Columns.Add("Tani", GetType(String))
            prmDt.Columns.Add("Kingaku", GetType(Decimal))
            prmDt.Columns.Add("Tekiyo", GetType(String))

            ' This one entity is reused for every row. Each block sets all eight fields again
            ' because SetMitumoriDetailData copies whatever values the entity holds at that
            ' moment. A block that skipped a field would carry the previous row's value into its
            ' row.
            Dim WentityDetail As New ConstructionEstimatesEntity
            ' The direct construction cost total always prints first, with its label in Himoku1 at
            ' the top level. Every row in this method uses Volume 1.0 and Tani "式", so each line
            ' is a lump-sum entry and only the labels and Kingaku change.
            WentityDetail.Indent = 0
            WentityDetail.Himoku1 = "直接工事費"
            WentityDetail.Himoku2 = ""
            WentityDetail.Himoku3 = ""
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            ' "#,##0" adds thousands separators and rounds away the fraction. For example,
            ' 1234567.6 prints as "1,234,568".
            WentityDetail.Kingaku = _SumChokohi(0).ToString("#,##0")
            WentityDetail.Tekiyo = ""

            SetMitumoriDetailData(WentityDetail, prmDt)

            '処分費等
            If _Expense(0).DisposalCost <> Nothing Then
                ' Each optional _Expense(0) row prints only when its amount differs from the
                ' type's default value, which is zero for a number. These rows put their label in
                ' Himoku2, one column in from the totals that use Himoku1. The ten checks do not
                ' depend on each other, so any mix can appear, always in this fixed order.
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "処分費等"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).DisposalCost.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '共通仮設費対象外
            If _Expense(0).CommonTemporaryEx <> Nothing Then
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "共通仮設費対象外"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).CommonTemporaryEx.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '共通仮設・現場管理費対象外
            If _Expense(0).SiteManagementCostsEx <> Nothing Then
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "共通仮設・現場管理費対象外"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).SiteManagementCostsEx.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '経費対象外
            If _Expense(0).ExpensesEx <> Nothing Then
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "経費対象外"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).ExpensesEx.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '管材費'
            If _Expense(0).PipeMaterialCost <> Nothing Then
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "管材費"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).PipeMaterialCost.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '現場管理・一般管理費対象外
            If _Expense(0).EneralAdministrativeEx <> Nothing Then
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "現場管理・一般管理費対象外"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).EneralAdministrativeEx.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '無償貸与機械評価額
            If _Expense(0).FreeLoanMachine <> Nothing Then
                ' In this section the free-loan machine value and the general supply cost are two
                ' separate rows. The _Expense(1) and CombinedSlot sections below merge them into
                ' one supply row.
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "無償貸与機械評価額"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).FreeLoanMachine.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '支給品費
            If _Expense(0).SupplyCosts_General <> Nothing Then
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "支給品費"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).SupplyCosts_General.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '支給品費（桁等・光ケーブル）
            If _Expense(0).SupplyCosts_Digits <> Nothing Then
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "支給品費（桁等・光ケーブル）"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).SupplyCosts_Digits.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '支給品費（管材費）
            If _Expense(0).SupplyCosts_PipeMateria <> Nothing Then
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "支給品費（管材費）"
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(0).SupplyCosts_PipeMateria.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            '共通仮設費
            WentityDetail.Indent = 0
            WentityDetail.Himoku1 = "共通仮設費"
            WentityDetail.Himoku2 = ""
            WentityDetail.Himoku3 = ""
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            WentityDetail.Kingaku = _SumKyotuhi(0).ToString("#,##0")
            WentityDetail.Tekiyo = ""

            SetMitumoriDetailData(WentityDetail, prmDt)

            '事業損失防止費積上分
            If _Expense(1).TotalExpense > 0 Then
                ' Inside the enclosing positive-total check this condition always holds. So the
                ' heading row, with "積上分" in Himoku3, prints whenever the section is entered.
                If _Expense(1).TotalExpense <> 0 Then
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    WentityDetail.Himoku2 = "事業損失防止費"
                    WentityDetail.Himoku3 = "積上分"
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = _Expense(1).TotalExpense.ToString("#,##0")
                    WentityDetail.Tekiyo = ""
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If

                '仮設対象以外'
                If _Expense(1).CommonTemporaryEx <> Nothing Then
                    ' The five rows that follow are inside the positive-total section. A zero or
                    ' negative _Expense(1).TotalExpense hides all of them, even when their own
                    ' amounts are nonzero.
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    ' Sub-items are pushed right with four spaces in Himoku2. Indent stays 0 on
                    ' these rows too.
                    WentityDetail.Himoku2 = Space(4) + "共通仮設費対象外"
                    WentityDetail.Himoku3 = ""
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = _Expense(1).CommonTemporaryEx.ToString("#,##0")
                    WentityDetail.Tekiyo = ""
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If

                '現場管理費等対象外
                If _Expense(1).SiteManagementCostsEx <> Nothing Then
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    WentityDetail.Himoku2 = Space(4) + "共通仮設・現場管理費対象外"
                    WentityDetail.Himoku3 = ""
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = _Expense(1).SiteManagementCostsEx.ToString("#,##0")
                    WentityDetail.Tekiyo = ""
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If

                '一般管理費等対象外
                If _Expense(1).EneralAdministrativeEx <> Nothing Then
                    ' Here the general-administration exclusion comes before ExpensesEx, which is
                    ' the reverse of the order used for _Expense(0). Keep this in mind when
                    ' matching the two sections on the print.
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    WentityDetail.Himoku2 = Space(4) + "現場管理・一般管理費対象外"
                    WentityDetail.Himoku3 = ""
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = _Expense(1).EneralAdministrativeEx.ToString("#,##0")
                    WentityDetail.Tekiyo = ""
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If

                '本体対象外'
                If _Expense(1).ExpensesEx <> Nothing Then
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    WentityDetail.Himoku2 = Space(4) + "経費対象外"
                    WentityDetail.Himoku3 = ""
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = _Expense(1).ExpensesEx.ToString("#,##0")
                    WentityDetail.Tekiyo = ""
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If

                ' General supply cost and free-loan machine value are summed into one row. The row
                ' is left out only when the sum is zero, so two nonzero amounts that cancel out
                ' also drop it.
                If (_Expense(1).SupplyCosts_General + _Expense(1).FreeLoanMachine) <> Nothing Then
                    ' For example, SupplyCosts_General 500000 and FreeLoanMachine 200000 print
                    ' Kingaku "700,000" with the note in Tekiyo. FreeLoanMachine 200000 alone
                    ' prints "200,000".
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    WentityDetail.Himoku2 = Space(4) + "支給品費"
                    WentityDetail.Himoku3 = ""
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = (_Expense(1).SupplyCosts_General + _Expense(1).FreeLoanMachine).ToString("#,##0")
                    WentityDetail.Tekiyo = "評価額は計上しない。"
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If
            End If

            ' This block is shown whenever TotalExpense is nonzero. That differs from the
            ' _Expense(1) block above, which needs a positive total.
            If _Expense(CombinedSlot).TotalExpense <> Nothing Then
                ' This section has no CommonTemporaryEx or EneralAdministrativeEx rows, unlike the
                ' _Expense(1) section. It adds an indented DisposalCost row instead, and its
                ' labels are "処分費" and "現場管理費対象外".
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = ""
                WentityDetail.Himoku2 = "運搬費～営繕費"
                WentityDetail.Himoku3 = "積上分"
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(CombinedSlot).TotalExpense.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)

                ' This indented disposal row sits under the CombinedSlot heading. It is separate
                ' from the top-level _Expense(0) disposal row printed earlier, and both can appear
                ' on the same print.
                If _Expense(CombinedSlot).DisposalCost <> Nothing Then
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    WentityDetail.Himoku2 = Space(4) + "処分費"
                    WentityDetail.Himoku3 = ""
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = _Expense(CombinedSlot).DisposalCost.ToString("#,##0")
                    WentityDetail.Tekiyo = ""
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If

                '現場管理費等対象外
                If _Expense(CombinedSlot).SiteManagementCostsEx <> Nothing Then
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    WentityDetail.Himoku2 = Space(4) + "現場管理費対象外"
                    WentityDetail.Himoku3 = ""
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = _Expense(CombinedSlot).SiteManagementCostsEx.ToString("#,##0")
                    WentityDetail.Tekiyo = ""
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If

                '本体対象外'
                If _Expense(CombinedSlot).ExpensesEx <> Nothing Then
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    WentityDetail.Himoku2 = Space(4) + "経費対象外"
                    WentityDetail.Himoku3 = ""
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = _Expense(CombinedSlot).ExpensesEx.ToString("#,##0")
                    WentityDetail.Tekiyo = ""
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If

                ' Same combined row as for _Expense(1), but with an empty Tekiyo.
                If (_Expense(CombinedSlot).SupplyCosts_General + _Expense(CombinedSlot).FreeLoanMachine) <> Nothing Then
                    ' For example, SupplyCosts_General 0 and FreeLoanMachine 150000 give
                    ' "150,000". No evaluation note is written here.
                    WentityDetail.Indent = 0
                    WentityDetail.Himoku1 = ""
                    WentityDetail.Himoku2 = Space(4) + "支給品費"
                    WentityDetail.Himoku3 = ""
                    WentityDetail.Volume = 1.0
                    WentityDetail.Tani = "式"
                    WentityDetail.Kingaku = (_Expense(CombinedSlot).SupplyCosts_General + _Expense(CombinedSlot).FreeLoanMachine).ToString("#,##0")
                    WentityDetail.Tekiyo = ""
                    SetMitumoriDetailData(WentityDetail, prmDt)
                End If
            End If


            ' The site environment row always prints. Its rate comes from _Genba_Hiritu(0) and its
            ' amount from _Genba_Ritubun(0), so zero values still show as "0.00 %" and "0".
            WentityDetail.Indent = 0
            WentityDetail.Himoku1 = ""
            WentityDetail.Himoku2 = "現場環境改善費"
            ' Rates print with two decimals and a percent sign. For example, 3.5 becomes "3.50 %".
            WentityDetail.Himoku3 = _Genba_Hiritu(0).ToString("#0.00") + " %"
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            WentityDetail.Kingaku = _Genba_Ritubun(0).ToString("#,##0")
            WentityDetail.Tekiyo = ""
            SetMitumoriDetailData(WentityDetail, prmDt)


            ' The rate and the amount come from separate arrays and are printed as given. Nothing
            ' in this method computes one from the other, so they must already agree before the
            ' call.
            WentityDetail.Indent = 0
            WentityDetail.Himoku1 = ""
            WentityDetail.Himoku2 = "共通仮設費率分"
            WentityDetail.Himoku3 = _Kyotu_Hiritu(0).ToString("#0.00") + " %"
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            WentityDetail.Kingaku = _Kyotu_Ritubun(0).ToString("#,##0")
            ' The adjustment prints with one decimal after the label text. For example, 1.5 gives
            ' "地区補正 1.5 %".
            WentityDetail.Tekiyo = "地区補正 " & _Kyotu_Hosei(0).ToString("0.0") + " %"
            SetMitumoriDetailData(WentityDetail, prmDt)


            '純工事費'
            WentityDetail.Indent = 0
            ' The net construction cost subtotal prints at the top level from _JunKojihi(0). It is
            ' not summed from the rows above, so the print shows whatever value that array holds.
            WentityDetail.Himoku1 = "純工事費"
            WentityDetail.Himoku2 = ""
            WentityDetail.Himoku3 = ""
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            WentityDetail.Kingaku = _JunKojihi(0).ToString("#,##0")

            WentityDetail.Tekiyo = ""
            SetMitumoriDetailData(WentityDetail, prmDt)


            WentityDetail.Indent = 0
            ' The site management row puts the rate in Himoku3. For example, 12.3 prints as "12.30
            ' %". The amount comes from _GenKanri_Ritubun(0).
            WentityDetail.Himoku1 = "現場管理費"
            WentityDetail.Himoku2 = ""
            WentityDetail.Himoku3 = _GenKanri_Hiritu(0).ToString("#0.00") + " %"
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            WentityDetail.Kingaku = _GenKanri_Ritubun(0).ToString("#,##0")
            ' Both the area and the period adjustment share this one Tekiyo cell, each with one
            ' decimal.
            WentityDetail.Tekiyo = "地区補正 " & _GenKanri_Hosei(0).ToString("0.0") & " % 時期補正 " & _GenKanri_Jiki(0).ToString("0.0") & " %"
            SetMitumoriDetailData(WentityDetail, prmDt)


            WentityDetail.Indent = 0
            ' The construction cost total prints at the top level from _KojiGenka(0), taken as
            ' given and not summed from the table.
            WentityDetail.Himoku1 = "工事原価"
            WentityDetail.Himoku2 = ""
            WentityDetail.Himoku3 = ""
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            WentityDetail.Kingaku = _KojiGenka(0).ToString("#,##0")

            WentityDetail.Tekiyo = ""
            SetMitumoriDetailData(WentityDetail, prmDt)


            WentityDetail.Indent = 0
            ' This is the only row whose Himoku2 text is built from _Header. For example, a
            ' BeforPayRate of 40 gives "前払金率 40 %" next to the rate in Himoku3.
            WentityDetail.Himoku1 = "一般管理費"
            ' BeforPayRate is joined as it stands, with no number format applied.
            WentityDetail.Himoku2 = "前払金率 " & _Header.BeforPayRate & " %"
            WentityDetail.Himoku3 = _Ipan_Hiritu(0).ToString("#0.00") + " %"
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            ' The amount shown is the adjusted figure _Ipan_Cyosei. The unadjusted _Ipan_Ritubun
            ' goes only into Tekiyo. For example, 1234567 gives "調整前1,234,567".
            WentityDetail.Kingaku = _Ipan_Cyosei(0).ToString("#,##0")

            WentityDetail.Tekiyo = "調整前" & _Ipan_Ritubun(0).ToString("#,##0")
            SetMitumoriDetailData(WentityDetail, prmDt)


            WentityDetail.Indent = 0
            ' The contract guarantee row always prints, even when _KeiyakuName is empty. Its rate
            ' goes in Himoku3 and its amount comes from _Keiyaku_Ritubun(0).
            WentityDetail.Himoku1 = "契約保証費"
            ' The Himoku2 text comes from _KeiyakuName and is not a fixed label.
            WentityDetail.Himoku2 = _KeiyakuName
            WentityDetail.Himoku3 = _Keiyaku_Hiritu(0).ToString("#0.00") + " %"
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            WentityDetail.Kingaku = _Keiyaku_Ritubun(0).ToString("#,##0")
            WentityDetail.Tekiyo = ""
            SetMitumoriDetailData(WentityDetail, prmDt)

            If _Expense(9).TotalExpense > 0 Then
                ' The lump-sum row appears only when _Expense(9).TotalExpense is positive; zero or
                ' negative leaves it out. When shown, it sits between the contract guarantee row
                ' and the construction price row.
                WentityDetail.Indent = 0
                WentityDetail.Himoku1 = "一括計上価格"
                WentityDetail.Himoku2 = ""
                WentityDetail.Himoku3 = ""
                WentityDetail.Volume = 1.0
                WentityDetail.Tani = "式"
                WentityDetail.Kingaku = _Expense(9).TotalExpense.ToString("#,##0")
                WentityDetail.Tekiyo = ""
                SetMitumoriDetailData(WentityDetail, prmDt)
            End If

            ' _KojiKakaku(0) is printed here and is also the base for the tax and total rows
            ' below. Those two rows depend on this array value, not on any sum of the table's
            ' rows.
            WentityDetail.Indent = 0
            WentityDetail.Himoku1 = "工事価格"
            WentityDetail.Himoku2 = ""
            WentityDetail.Himoku3 = ""
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            WentityDetail.Kingaku = _KojiKakaku(0).ToString("#,##0")

            WentityDetail.Tekiyo = ""
            SetMitumoriDetailData(WentityDetail, prmDt)

            '消費税'
            Dim Zei As Double = TC((_KojiKakaku(0) * CDec(Trim(Trim(_Header.ShohiZei.ToString())))) / 100, 1)
            WentityDetail.Indent = 0
            WentityDetail.Himoku1 = "消費税"
            WentityDetail.Himoku2 = ""
            ' The rate prints with two decimals, so 10 becomes "10.00 %". Kingaku here gets the
            ' unformatted Zei value, unlike the formatted strings used for the rows above.
            WentityDetail.Himoku3 = _Header.ShohiZei.ToString("#0.00") + " %"
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            WentityDetail.Kingaku = Zei
            WentityDetail.Tekiyo = ""
            SetMitumoriDetailData(WentityDetail, prmDt)


            ' The contract total is the construction price plus the tax value computed just above.
            ' It uses that tax value directly and does not read it back from the row.
            Dim Kei As Decimal = _KojiKakaku(0) + Zei
            WentityDetail.Indent = 0
            WentityDetail.Himoku1 = "請負工事費"
            WentityDetail.Himoku2 = ""
            WentityDetail.Himoku3 = ""
            WentityDetail.Volume = 1.0
            WentityDetail.Tani = "式"
            ' For example, a price of 1000000 and a Zei of 100000 give a Kei of 1100000, again
            ' assigned unformatted. This total is the last row of the table.
            WentityDetail.Kingaku = Kei
            WentityDetail.Tekiyo = ""
            SetMitumoriDetailData(WentityDetail, prmDt)

        Catch ex As Exception
            ' Errors raised inside SetMitumoriDetailData were already logged there, so they are
            ' logged a second time here before reaching the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' This line is reached only when every row was added without an exception. A failure never
        ' returns a partly built table.
        Return prmDt
    End Function

    ''' <summary>
    ''' Copies the entity's fields into a new row of data at call time, so the caller may change the
    ''' entity afterwards. The column names must match those added in MakeStandardValueDetail. A
    ''' name with no matching column throws, and the exception is logged and rethrown.
    ''' </summary>
    Private Sub SetMitumoriDetailData(ByVal ent As ConstructionEstimatesEntity, ByRef data As DataTable)
        ' NewRow gives a detached row shaped by the table's columns. It is not part of data.Rows
        ' until the Add below.
        Dim dr As DataRow = data.NewRow
        Try

            ' Each entity field maps to the column of the same name. Nothing is read back, so the
            ' order of these assignments does not matter.
            dr("Indent") = ent.Indent
            dr("Himoku1") = ent.Himoku1
            dr("Himoku2") = ent.Himoku2
            dr("Himoku3") = ent.Himoku3
            dr("Volume") = ent.Volume
            dr("Tani") = ent.Tani
            dr("Kingaku") = ent.Kingaku
            dr("Tekiyo") = ent.Tekiyo

            ' The row joins the table only after every field is set. A failure above leaves the
            ' table unchanged.
            data.Rows.Add(dr)

        Catch ex As Exception
            ' The Catch logs and rethrows, so the caller's own Catch sees the same exception.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 帳票タイトルデータを作成する
    ''' </summary>
    ''' <param name="ent">エンティティデータ</param>
    Private Function MakeStandardValueTitle1(ByVal ent As DocumentPrintEntity) As DataTable

        ' Builds M_HEADER with exactly one row for the print header.
        Dim prmDt As DataTable = New DataTable("M_HEADER")
        ' Only ArgumentException is caught and logged here. Any other exception passes to the
        ' caller without a log entry from this method, for example a NullReferenceException when a
        ' reference-type property is Nothing as ToString is called.
        Try
            ' All ten columns are String, including the amount and the date. Each value is turned
            ' into its final text before it is stored.
            prmDt.Columns.Add("KojiNo", GetType(String))
            prmDt.Columns.Add("KojiName", GetType(String))
            prmDt.Columns.Add("KojiPlace", GetType(String))
            prmDt.Columns.Add("AreaName", GetType(String))
            prmDt.Columns.Add("Kosyu", GetType(String))
            prmDt.Columns.Add("ImageUp", GetType(String))
            prmDt.Columns.Add("Tiku", GetType(String))
            prmDt.Columns.Add("YoteiKingaku", GetType(String))
            prmDt.Columns.Add("Tandoku", GetType(String))
            prmDt.Columns.Add("TanTekYmd", GetType(String))
            '数値の先頭にシングルクォーテーションを挿入することで文字列として取り扱う
            Dim dr As DataRow = prmDt.NewRow
            dr("KojiNo") = "'" + ent.ConstructionNumber.ToString
            dr("KojiName") = ent.KojiName.ToString
            dr("KojiPlace") = ent.KojiPlace.ToString
            dr("AreaName") = ent.AreaName.ToString  '編集部署
            dr("Kosyu") = ent.KousyuName.ToString   '工種
            dr("ImageUp") = ent.ImageUpName.ToString    'イメージUP
            dr("Tiku") = ent.TikuHoseiName.ToString     '地区補正
            ' The planned amount is formatted with thousands separators before it is stored. For
            ' example, 25000000 is stored as the text "25,000,000", not as a number.
            dr("YoteiKingaku") = _YoteiKakaku.ToString("#,##0")   '予定価格
            ' Tandoku is always written empty.
            dr("Tandoku") = ""
            ' TanTekYmd is passed to ChangeWareki as text.
            dr("TanTekYmd") = ChangeWareki(ent.TanTekYmd.ToString)

            ' Exactly one row is added, and only after every field is set. An exception above
            ' leaves the method before the table is returned.
            prmDt.Rows.Add(dr)
        Catch ax As ArgumentException
            Logger.WriteError(ax)
            Throw ax
        End Try

        ' The table is returned only on success, always with the single header row.
        Return prmDt

    End Function

#End Region


End Class
End Namespace
