Imports System.Globalization

Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.Entities.CommonEntityBase
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.DocumentPrint.Entities

Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Enums

Imports Evdadex.Operation
Imports Evdadex.Operation.OriginalFunctions
Namespace Forms
Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm
#Region "メンバー定数"
#End Region

#Region "メンバー変数"

#End Region

#Region "プライベートメソッド"
    ''' <summary>
    ''' 見積測量調査単価　書式を作成
    ''' </summary>
    Private Function MakeSurveyStandardPriceDetail1() As DataTable
        ' The column names here must match the keys SetCyosaDetailData1 writes into each row.
        Dim detailData As New DataTable("M_DETAILS")
        ' Lower and upper limits of the survey reference price band, in percent of the
        ' construction price. The same values are printed in the band label.
        Dim CyousaKijunKakaku_Per_Min As Decimal = 75
        Dim CyousaKijunKakaku_Per_Max As Decimal = 92

        ' Any exception in this block, including a CDec failure on the rate boxes or a Decimal
        ' division by zero in the ratio lines, goes to the Catch below. The Catch logs it and
        ' rethrows it.
        Try

            ' Every row below sets Indent to 0, so the column always holds 0 in this table.
            detailData.Columns.Add("Indent", GetType(Integer))

            detailData.Columns.Add("Himoku1", GetType(String))
            detailData.Columns.Add("Himoku2", GetType(String))

            ' Volume and Tani hold quantity and unit; every row here prints 1 and 式.
            detailData.Columns.Add("Volume", GetType(String))
            detailData.Columns.Add("Tani", GetType(String))

            ' Each side of a row has three columns: Kingaku is the figure taken from the
            ' recalculation totals, Hosei is the rate text, and Base is the amount derived from
            ' it.
            detailData.Columns.Add("MinKingaku", GetType(Decimal))
            detailData.Columns.Add("MinHosei", GetType(String))
            detailData.Columns.Add("MinBase", GetType(String))

            detailData.Columns.Add("MaxKingaku", GetType(Decimal))
            detailData.Columns.Add("MaxHosei", GetType(String))
            detailData.Columns.Add("MaxBase", GetType(String))

            ' SetCyosaDetailData1 writes the entity's current values into a new row. Rows already
            ' added keep what was written even when cDispEntity changes afterwards.
            Dim cDispEntity As New ConstructionEstimatesEntity

            Dim Peke_Bill_Hosei_Min As Decimal
            Dim Peke_Tatumi_Kingaku_Min As Decimal
            Dim Peke_Bill_Kingaku_Min As Decimal
            Dim Peke_Tatumi_Base_Min As Decimal
            Dim Peke_Bill_Base_Min As Decimal
            Dim Peke_Tatumi_Kingaku_Max As Decimal
            Dim Peke_Bill_Kingaku_Max As Decimal

            Dim Kyotu_Tatumi_Hosei_Min As Decimal
            Dim Kyotu_Bill_Hosei_Min As Decimal
            Dim Kyotu_Tatumi_Kingaku_Min As Decimal
            Dim Kyotu_Bill_Kingaku_Min As Decimal
            Dim Kyotu_Tatumi_Base_Min As Decimal
            Dim Kyotu_Bill_Base_Min As Decimal
            Dim Kyotu_Tatumi_Kingaku_Max As Decimal
            Dim Kyotu_Bill_Kingaku_Max As Decimal

            Dim JyunKouzi_Min As Decimal
            Dim JyunKouzi_Max As Decimal

            Dim GenKanri_Hosei_Min As Decimal
            Dim GenKanri_Bill_Hosei_Min As Decimal
            Dim GenKanri_Tatumi_Kingaku_Min As Decimal
            Dim GenKanri_Bill_Kingaku_Min As Decimal
            Dim GenKanri_Tatumi_Base_Min As Decimal
            Dim GenKanri_Bill_Base_Min As Decimal
            Dim GenKanri_Tatumi_Kingaku_Max As Decimal
            Dim GenKanri_Bill_Kingaku_Max As Decimal

            Dim KojiGenka_Min As Decimal
            Dim KojiGenka_Max As Decimal

            Dim Ippan_Cyosei_Min As Decimal
            Dim Ippan_Cyosei_Max As Decimal

            Dim IppanHosei_Min As Decimal
            Dim Ippan_Tatumi_Kingaku_Min As Decimal
            Dim Ippan_Bill_Kingaku_Min As Decimal
            Dim Ippan_Tatumi_Base_Min As Decimal
            Dim Ippan_Bill_Base_Min As Decimal
            Dim Ippan_Tatumi_Kingaku_Max As Decimal
            Dim Ippan_Bill_Kingaku_Max As Decimal

            Dim Ikkatu_Uriage_Kingaku_Min As Decimal
            Dim Ikkatu_Uriage_Kingaku_Max As Decimal
            Dim Ikkatu_Tatumi_Kingaku As Decimal
            Dim Ikkatu_Bill_Kingaku As Decimal
            Dim IkkatuHosei_Min As Decimal
            Dim IkkatuHosei_Max As Decimal
            Dim Ikkatu_Tatumi_Base As Decimal
            Dim Ikkatu_Bill_Base As Decimal

            Dim KojiKakakuHosei_Min As Decimal
            Dim KojiKakakuHosei_Max As Decimal
            Dim KojiKakaku_Min As Decimal
            Dim KojiKakaku_Max As Decimal

            Dim JunKensetuHi_Min As Decimal

            Dim CyosaKijunKakaku_Base_Min As Decimal
            Dim CyosaKijunKakaku_Base_Max As Decimal

            'ペケ補正
            Call CulcBaseKingaku(0, _SumChokohi(1), Peke_Bill_Hosei_Min, Peke_Bill_Kingaku_Min)
            ' The second call passes the same rate variable as the call above and swaps in the
            ' maximum total _SumChokohi(2). Only the fourth argument differs between the pair.
            Call CulcBaseKingaku(0, _SumChokohi(2), Peke_Bill_Hosei_Min, Peke_Bill_Kingaku_Max)

            ' cDispEntity is reused for every row, so each block must set all eleven fields before
            ' SetCyosaDetailData1. A field left unset would carry the previous row's value into
            ' the next row.
            cDispEntity.Indent = 0
            ' Totals and top-level items go in Himoku1 with Himoku2 empty. Items that are added
            ' into a following total go in Himoku2 with Himoku1 empty.
            cDispEntity.Himoku1 = "直接工事費"
            cDispEntity.Himoku2 = ""
            cDispEntity.Volume = 1                  'ペケ数量
            cDispEntity.Tani = "式"                 'ペケ単位
            cDispEntity.MinKingaku = _SumChokohi(1).ToString("#,##0")          'ペケ価格
            ' The rate is printed as a percent with two decimals. For example, 0.0525 times 100
            ' gives 5.25, printed "5.25 %".
            cDispEntity.MinHosei = (Peke_Bill_Hosei_Min * 100).ToString("#0.00") & " %"   'ペケ補正値
            cDispEntity.MinBase = Peke_Bill_Kingaku_Min.ToString("#,##0")       'ペケ基礎額
            cDispEntity.MaxKingaku = _SumChokohi(2).ToString("#,##0")          'ペケ価格
            ' Both the Min and Max rate columns print the one rate variable that was passed to
            ' both calls above.
            cDispEntity.MaxHosei = (Peke_Bill_Hosei_Min * 100).ToString("#0.00") & " %"   'ペケ補正値
            cDispEntity.MaxBase = Peke_Bill_Kingaku_Max.ToString("#,##0")       'ペケ基礎額

            ' Rows land in detailData in call order: direct cost, common temporary, pure
            ' construction, site management, construction cost, general overhead, the optional
            ' lump sum, construction price, survey reference price, then the optional
            ' economic-measure row.
            Call SetCyosaDetailData1(cDispEntity, detailData)

            'おまる
            Call CulcBaseKingaku(1, _SumKyotuhi(1), Kyotu_Bill_Hosei_Min, Kyotu_Bill_Kingaku_Min)
            ' Same pattern as the direct-cost pair, with code 1 and the common temporary totals
            ' _SumKyotuhi from RecalculationMin and RecalculationMax.
            Call CulcBaseKingaku(1, _SumKyotuhi(2), Kyotu_Bill_Hosei_Min, Kyotu_Bill_Kingaku_Max)

            cDispEntity.Indent = 0
            cDispEntity.Himoku1 = ""
            cDispEntity.Himoku2 = "共通仮設費等"
            cDispEntity.Volume = 1                  'ペケ数量
            cDispEntity.Tani = "式"                 'ペケ単位
            cDispEntity.MinKingaku = _SumKyotuhi(1).ToString("#,##0")          'ペケ価格
            cDispEntity.MinHosei = (Kyotu_Bill_Hosei_Min * 100).ToString("#0.00") & " %"   'ペケ補正値
            cDispEntity.MinBase = Kyotu_Bill_Kingaku_Min.ToString("#,##0")       'ペケ基礎額
            cDispEntity.MaxKingaku = _SumKyotuhi(2).ToString("#,##0")          'ペケ価格
            cDispEntity.MaxHosei = (Kyotu_Bill_Hosei_Min * 100).ToString("#0.00") & " %"   'ペケ補正値
            cDispEntity.MaxBase = Kyotu_Bill_Kingaku_Max.ToString("#,##0")       'ペケ基礎額

            Call SetCyosaDetailData1(cDispEntity, detailData)

            '純工事費
            JyunKouzi_Min = Peke_Bill_Kingaku_Min + Kyotu_Bill_Kingaku_Min
            ' The base column adds up only the two base amounts computed above. The recalculated
            ' _JunKojihi is shown only in the Kingaku columns, so the two columns can differ.
            JyunKouzi_Max = Peke_Bill_Kingaku_Max + Kyotu_Bill_Kingaku_Max

            cDispEntity.Indent = 0
            cDispEntity.Himoku1 = "純工事費"
            cDispEntity.Himoku2 = ""
            cDispEntity.Volume = 1                  'ペケ数量
            cDispEntity.Tani = "式"                 'ペケ単位
            cDispEntity.MinKingaku = _JunKojihi(1).ToString("#,##0")          'ペケ価格
            ' Subtotal rows carry no rate, so both rate columns get an empty string rather than
            ' "0.00 %".
            cDispEntity.MinHosei = ""   'ペケ補正値
            cDispEntity.MinBase = JyunKouzi_Min.ToString("#,##0")       'ペケ基礎額
            cDispEntity.MaxKingaku = _JunKojihi(2).ToString("#,##0")          'ペケ価格
            cDispEntity.MaxHosei = ""   'ペケ補正値
            cDispEntity.MaxBase = JyunKouzi_Max.ToString("#,##0")       'ペケ基礎額

            Call SetCyosaDetailData1(cDispEntity, detailData)

            '現場管理費
            Call CulcBaseKingaku(3, _GenKanri_Ritubun(1), GenKanri_Hosei_Min, GenKanri_Bill_Kingaku_Min)
            ' The input here is the rate-based site-management amount _GenKanri_Ritubun, which
            ' RecalculationMin and RecalculationMax produce, passed with code 3.
            Call CulcBaseKingaku(3, _GenKanri_Ritubun(2), GenKanri_Hosei_Min, GenKanri_Bill_Kingaku_Max)

            cDispEntity.Indent = 0
            cDispEntity.Himoku1 = ""
            cDispEntity.Himoku2 = "現場管理費"
            cDispEntity.Volume = 1                  'ペケ数量
            cDispEntity.Tani = "式"                 'ペケ単位
            cDispEntity.MinKingaku = _GenKanri_Ritubun(1).ToString("#,##0")          'ペケ価格
            cDispEntity.MinHosei = (GenKanri_Hosei_Min * 100).ToString("#0.00") & " %"   'ペケ補正値
            cDispEntity.MinBase = GenKanri_Bill_Kingaku_Min.ToString("#,##0")       'ペケ基礎額
            cDispEntity.MaxKingaku = _GenKanri_Ritubun(2).ToString("#,##0")          'ペケ価格
            cDispEntity.MaxHosei = (GenKanri_Hosei_Min * 100).ToString("#0.00") & " %"   'ペケ補正値
            cDispEntity.MaxBase = GenKanri_Bill_Kingaku_Max.ToString("#,##0")       'ペケ基礎額

            Call SetCyosaDetailData1(cDispEntity, detailData)

            '工事原価
            KojiGenka_Min = JyunKouzi_Min + GenKanri_Bill_Kingaku_Min
            ' Construction cost base is pure construction base plus site-management base on each
            ' side. For example, 9,000,000 plus 600,000 gives 9,600,000.
            KojiGenka_Max = JyunKouzi_Max + GenKanri_Bill_Kingaku_Max

            cDispEntity.Indent = 0
            cDispEntity.Himoku1 = "工事原価"
            cDispEntity.Himoku2 = ""
            cDispEntity.Volume = 1                  'ペケ数量
            cDispEntity.Tani = "式"                 'ペケ単位
            cDispEntity.MinKingaku = _KojiGenka(1).ToString("#,##0")          'ペケ価格
            cDispEntity.MinHosei = ""   'ペケ補正値
            cDispEntity.MinBase = KojiGenka_Min.ToString("#,##0")       'ペケ基礎額
            cDispEntity.MaxKingaku = _KojiGenka(2).ToString("#,##0")          'ペケ価格
            cDispEntity.MaxHosei = ""   'ペケ補正値
            cDispEntity.MaxBase = KojiGenka_Max.ToString("#,##0")       'ペケ基礎額

            Call SetCyosaDetailData1(cDispEntity, detailData)

            '一般管理費等
            Dim Ippan_Cyosei As Decimal

            ' An empty box means a rate of 0. Any other text goes through CDec in the current
            ' culture, so whitespace or non-numeric text throws and is rethrown. The entry is a
            ' percent, so "2.5" becomes 0.025.
            If CpcIppanTextBoxEx.Text.Equals(String.Empty) Then

                Ippan_Cyosei = 0

            Else

                Ippan_Cyosei = CDec(CpcIppanTextBoxEx.Text) / 100

            End If

            ' The general-overhead amount for each side is the sum of the two entered components
            ' for that side.
            Ippan_Cyosei_Min = _Ipan_Cyosei(1) + _Keiyaku_Ritubun(1)
            Ippan_Cyosei_Max = _Ipan_Cyosei(2) + _Keiyaku_Ritubun(2)

            ' Unlike the earlier rows, the variable in the third position already holds the rate
            ' parsed from CpcIppanTextBoxEx, and both calls pass that same rate.
            Call CulcBaseKingaku(5, Ippan_Cyosei_Min, Ippan_Cyosei, Ippan_Tatumi_Kingaku_Min)
            Call CulcBaseKingaku(5, Ippan_Cyosei_Max, Ippan_Cyosei, Ippan_Tatumi_Kingaku_Max)

            cDispEntity.Indent = 0
            cDispEntity.Himoku1 = ""
            cDispEntity.Himoku2 = "一般管理費等"
            cDispEntity.Volume = 1                  'ペケ数量
            cDispEntity.Tani = "式"                 'ペケ単位
            ' The Kingaku column prints the summed amount Ippan_Cyosei_Min, not a recalculation
            ' total field.
            cDispEntity.MinKingaku = Ippan_Cyosei_Min.ToString("#,##0")          'ペケ価格
            cDispEntity.MinHosei = (Ippan_Cyosei * 100).ToString("#0.00") & " %"   'ペケ補正値
            cDispEntity.MinBase = Ippan_Tatumi_Kingaku_Min.ToString("#,##0")       'ペケ基礎額
            cDispEntity.MaxKingaku = Ippan_Cyosei_Max.ToString("#,##0")          'ペケ価格
            cDispEntity.MaxHosei = (Ippan_Cyosei * 100).ToString("#0.00") & " %"   'ペケ補正値
            cDispEntity.MaxBase = Ippan_Tatumi_Kingaku_Max.ToString("#,##0")       'ペケ基礎額

            Call SetCyosaDetailData1(cDispEntity, detailData)

            '一括
            Ikkatu_Tatumi_Base = 0
            ' The lump-sum row appears only when category 9 has a positive total. Otherwise
            ' Ikkatu_Tatumi_Base stays 0 and adds nothing to the construction price.
            If _Expense(9).TotalExpense > 0 Then

                ' Category 9 has one total, so the Min and Max columns of this row show identical
                ' figures.
                Call CulcBaseKingaku(10, _Expense(9).TotalExpense, IkkatuHosei_Min, Ikkatu_Tatumi_Base)

                cDispEntity.Indent = 0
                cDispEntity.Himoku1 = "一括計上価格"
                cDispEntity.Himoku2 = ""
                cDispEntity.Volume = 1
                cDispEntity.Tani = "式"
                cDispEntity.MinKingaku = _Expense(9).TotalExpense.ToString("#,##0")
                cDispEntity.MinHosei = (IkkatuHosei_Min * 100).ToString("#0.00") & " %"
                cDispEntity.MinBase = Ikkatu_Tatumi_Base.ToString("#,##0")
                cDispEntity.MaxKingaku = _Expense(9).TotalExpense.ToString("#,##0")
                cDispEntity.MaxHosei = (IkkatuHosei_Min * 100).ToString("#0.00") & " %"
                cDispEntity.MaxBase = Ikkatu_Tatumi_Base.ToString("#,##0")

                Call SetCyosaDetailData1(cDispEntity, detailData)

            End If

            '工事価格
            KojiKakaku_Min = KojiGenka_Min + Ippan_Tatumi_Kingaku_Min + Ikkatu_Tatumi_Base
            ' The lump-sum base is the same value on both sides; it is 0 when the row above was
            ' skipped.
            KojiKakaku_Max = KojiGenka_Max + Ippan_Tatumi_Kingaku_Max + Ikkatu_Tatumi_Base

            cDispEntity.Indent = 0
            cDispEntity.Himoku1 = "工事価格"
            cDispEntity.Himoku2 = ""
            cDispEntity.Volume = 1
            cDispEntity.Tani = "式"
            cDispEntity.MinKingaku = _KojiKakaku(1).ToString("#,##0")
            ' The ratio of the computed price to the entered price is shown as a percent truncated
            ' to four decimals. For example, 8,765,432 / 10,000,000 = 0.8765432, times 1,000,000
            ' gives 876,543.2, Int gives 876,543, and dividing by 10,000 gives "87.6543 %". A zero
            ' _KojiKakaku(1) makes this Decimal division throw DivideByZeroException, which the
            ' Catch logs and rethrows.
            cDispEntity.MinHosei = (Int((KojiKakaku_Min / _KojiKakaku(1)) * 1000000) / 10000).ToString("#0.0000") & " %"
            ' The base here is the Decimal itself, without the "#,##0" text formatting that the
            ' earlier rows apply.
            cDispEntity.MinBase = KojiKakaku_Min
            cDispEntity.MaxKingaku = _KojiKakaku(2).ToString("#,##0")
            ' Same truncated ratio for the Max side. A zero _KojiKakaku(2) throws
            ' DivideByZeroException here.
            cDispEntity.MaxHosei = (Int((KojiKakaku_Max / _KojiKakaku(2)) * 1000000) / 10000).ToString("#0.0000") & " %"
            cDispEntity.MaxBase = KojiKakaku_Max

            Call SetCyosaDetailData1(cDispEntity, detailData)

            '調査基準価格
            If (KojiKakaku_Min / _KojiKakaku(1)) > CyousaKijunKakaku_Per_Max / 100 Then
                ' Example for a ratio above the band: price 10,000,000 and computed 9,500,000 give
                ' 0.95 > 0.92, so KojiKakaku_Min becomes TC(9,200,000, 1). The clamped value is
                ' what later rows read.
                KojiKakaku_Min = TC(_KojiKakaku(1) * CyousaKijunKakaku_Per_Max / 100, 1)
            ElseIf (KojiKakaku_Min / _KojiKakaku(1)) < CyousaKijunKakaku_Per_Min / 100 Then
                ' Example for a ratio below the band: 7,000,000 / 10,000,000 = 0.70 < 0.75 gives
                ' TC(7,500,000, 1). Ratios from 0.75 to 0.92 inclusive match neither branch and
                ' keep the computed value.
                KojiKakaku_Min = TC(_KojiKakaku(1) * CyousaKijunKakaku_Per_Min / 100, 1)
            End If

            ' Same band check for the maximum side, measured against _KojiKakaku(2) instead of
            ' _KojiKakaku(1).
            If (KojiKakaku_Max / _KojiKakaku(2)) > CyousaKijunKakaku_Per_Max / 100 Then
                KojiKakaku_Max = TC(_KojiKakaku(2) * CyousaKijunKakaku_Per_Max / 100, 1)
            ElseIf (KojiKakaku_Max / _KojiKakaku(2)) < CyousaKijunKakaku_Per_Min / 100 Then
                KojiKakaku_Max = TC(_KojiKakaku(2) * CyousaKijunKakaku_Per_Min / 100, 1)
            End If

            cDispEntity.Indent = 0
            cDispEntity.Himoku1 = "調査基準価格"
            cDispEntity.Himoku2 = CyousaKijunKakaku_Per_Min.ToString("00") & " %　～　" & CyousaKijunKakaku_Per_Max.ToString("00") & " %"
            cDispEntity.Volume = 1
            cDispEntity.Tani = "式"
            cDispEntity.MinKingaku = _KojiKakaku(1).ToString("#,##0")
            ' This ratio is recomputed from KojiKakaku_Min after the band check. The construction
            ' price row showed the ratio before the check, so the two rows can differ.
            cDispEntity.MinHosei = (Int((KojiKakaku_Min / _KojiKakaku(1)) * 1000000) / 10000).ToString("#0.0000") & " %"
            cDispEntity.MinBase = KojiKakaku_Min
            cDispEntity.MaxKingaku = _KojiKakaku(2).ToString("#,##0")
            cDispEntity.MaxHosei = (Int((KojiKakaku_Max / _KojiKakaku(2)) * 1000000) / 10000).ToString("#0.0000") & " %"
            cDispEntity.MaxBase = KojiKakaku_Max

            Call SetCyosaDetailData1(cDispEntity, detailData)

            '経済対策込調査基準価格
            Dim KousoAri_Tatumi_Kingaku_Min As Decimal = _KojiKakaku(1)
            ' The entered construction prices serve as the denominators when the economic-measure
            ' figure is checked against the band.
            Dim KousoAri_Tatumi_Kingaku_Max As Decimal = _KojiKakaku(2)

            Dim KousoAriHosei_Min As Decimal = 0
            Dim KousoAriHosei_Max As Decimal = 0
            Dim KousoAriHosei As Decimal

            ' Kozo_Min and Kozo_Max get values only inside the positive-rate branch, and only that
            ' branch reads them.
            Dim Kozo_Min As Decimal
            Dim Kozo_Max As Decimal

            ' These hold the same values as the pair above. The lower-limit branches below read
            ' these, and the upper-limit branches read the KousoAri pair, so both limits are
            ' measured against _KojiKakaku.
            Dim CyosaKijunKakaku_Tatumi_Kingaku_Min As Decimal = _KojiKakaku(1)
            Dim CyosaKijunKakaku_Tatumi_Kingaku_Max As Decimal = _KojiKakaku(2)

            ' Same rule as the general-overhead rate: empty means 0, and otherwise the percent
            ' text is divided by 100.
            If CpcEconomyTextBoxEx.Text.Equals(String.Empty) Then

                KousoAriHosei = 0

            Else

                KousoAriHosei = CDec(CpcEconomyTextBoxEx.Text) / 100

            End If

            ' The economic-measure row is added only for a rate above zero. An empty box, zero or
            ' a negative rate adds no row.
            If KousoAriHosei > 0 Then

                ' KojiKakaku_Min is the value after the band clamp above. So the economic rate is
                ' applied to the survey reference price, while the band check below still divides
                ' by the entered construction price.
                Call CulcBaseKingaku(11, KojiKakaku_Min, KousoAriHosei, Kozo_Min)
                ' The unchecked box clamps with TC and the checked box with RU. The band limits
                ' are the same in both branches.
                If Not Me.PriceRoundUpCheckBoxEx1.Checked Then


                    ' For example, price 10,000,000 with a returned Kozo_Min of 9,660,000 gives
                    ' 0.966 > 0.92, so Kozo_Min becomes TC(9,200,000, 1).
                    If (Kozo_Min / KousoAri_Tatumi_Kingaku_Min) > CyousaKijunKakaku_Per_Max / 100 Then
                        Kozo_Min = TC(KousoAri_Tatumi_Kingaku_Min * CyousaKijunKakaku_Per_Max / 100, 1)
                    ElseIf (Kozo_Min / KousoAri_Tatumi_Kingaku_Min) < CyousaKijunKakaku_Per_Min / 100 Then
                        Kozo_Min = TC(CyosaKijunKakaku_Tatumi_Kingaku_Min * CyousaKijunKakaku_Per_Min / 100, 1)
                    End If

                    ' The Max-side base is computed inside each checkbox branch, whereas the Min
                    ' side's was computed once before the checkbox test. Both branches make the
                    ' same call.
                    Call CulcBaseKingaku(11, KojiKakaku_Max, KousoAriHosei, Kozo_Max)

                    If (Kozo_Max / KousoAri_Tatumi_Kingaku_Max) > CyousaKijunKakaku_Per_Max / 100 Then
                        Kozo_Max = TC(KousoAri_Tatumi_Kingaku_Max * CyousaKijunKakaku_Per_Max / 100, 1)
                    ElseIf (Kozo_Max / KousoAri_Tatumi_Kingaku_Max) < CyousaKijunKakaku_Per_Min / 100 Then
                        Kozo_Max = TC(CyosaKijunKakaku_Tatumi_Kingaku_Max * CyousaKijunKakaku_Per_Min / 100, 1)
                    End If
                Else
                    If (Kozo_Min / KousoAri_Tatumi_Kingaku_Min) > CyousaKijunKakaku_Per_Max / 100 Then
                        Kozo_Min = RU(KousoAri_Tatumi_Kingaku_Min * CyousaKijunKakaku_Per_Max / 100, 1)
                    ElseIf (Kozo_Min / KousoAri_Tatumi_Kingaku_Min) < CyousaKijunKakaku_Per_Min / 100 Then
                        Kozo_Min = RU(CyosaKijunKakaku_Tatumi_Kingaku_Min * CyousaKijunKakaku_Per_Min / 100, 1)
                    End If

                    Call CulcBaseKingaku(11, KojiKakaku_Max, KousoAriHosei, Kozo_Max)

                    If (Kozo_Max / KousoAri_Tatumi_Kingaku_Max) > CyousaKijunKakaku_Per_Max / 100 Then
                        ' Same upper and lower limits as the unchecked branch; only RU replaces
                        ' TC.
                        Kozo_Max = RU(KousoAri_Tatumi_Kingaku_Max * CyousaKijunKakaku_Per_Max / 100, 1)
                    ElseIf (Kozo_Max / KousoAri_Tatumi_Kingaku_Max) < CyousaKijunKakaku_Per_Min / 100 Then
                        Kozo_Max = RU(CyosaKijunKakaku_Tatumi_Kingaku_Max * CyousaKijunKakaku_Per_Min / 100, 1)
                    End If
                End If


                cDispEntity.Indent = 0
                cDispEntity.Himoku1 = "調査基準価格(県のみ)"
                ' The label shows the rate as a multiplier, so 0.05 prints as "1.050".
                cDispEntity.Himoku2 = "経済対策込" & (1 + KousoAriHosei).ToString("#.000")
                cDispEntity.Volume = 1
                cDispEntity.Tani = "式"
                ' The Kingaku columns show the clamped survey reference prices that were fed into
                ' the code 11 calls.
                cDispEntity.MinKingaku = KojiKakaku_Min.ToString("#,##0")
                ' The rate is printed with four decimals, so 0.05 prints "5.0000 %".
                cDispEntity.MinHosei = (KousoAriHosei * 100).ToString("#0.0000") & " %"
                cDispEntity.MinBase = Kozo_Min.ToString("#,##0")
                cDispEntity.MaxKingaku = KojiKakaku_Max.ToString("#,##0")
                cDispEntity.MaxHosei = (KousoAriHosei * 100).ToString("#0.0000") & " %"
                cDispEntity.MaxBase = Kozo_Max.ToString("#,##0")

                ' This row exists only when the economy box holds a positive rate.
                Call SetCyosaDetailData1(cDispEntity, detailData)

            End If

        Catch ex As Exception
            ' Because the exception is rethrown, the method never returns on failure, and rows
            ' added before the failure are dropped along with detailData.
            Call Logger.WriteError(ex)
            Throw ex
        End Try

        ' The table is named M_DETAILS, the same name as Mitsumori.Detail.
        Return detailData

    End Function
    ''' <summary>
    ''' 見積測量調査単価　たて位置を設定する
    ''' </summary>
    Private Sub SetCyosaDetailData1(ByVal ent As ConstructionEstimatesEntity, ByRef data As DataTable)

        ' NewRow takes the table's column schema, but the row joins the table only at Rows.Add.
        Dim dr As DataRow = data.NewRow

        Try

            ' Each assignment converts the entity value to the column type set in
            ' MakeSurveyStandardPriceDetail1. A value that cannot be converted throws, and the
            ' Catch logs and rethrows it.
            dr("Indent") = ent.Indent

            dr("Himoku1") = ent.Himoku1
            dr("Himoku2") = ent.Himoku2

            dr("Volume") = ent.Volume
            dr("Tani") = ent.Tani

            dr("MinKingaku") = ent.MinKingaku
            dr("MinHosei") = ent.MinHosei
            dr("MinBase") = ent.MinBase

            dr("MaxKingaku") = ent.MaxKingaku
            dr("MaxHosei") = ent.MaxHosei
            dr("MaxBase") = ent.MaxBase

            ' The row is attached only after every column is set, so a failed assignment above
            ' leaves data unchanged.
            data.Rows.Add(dr)

        Catch ex As Exception
            Call Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 西暦→和暦の変換
    ''' </summary>
    Private Function ChangeWareki(ByVal seireki As String) As String

        Dim wareki As String = String.Empty
        Try

            ' The second argument lets the user's own Windows settings for ja-JP override the
            ' default culture data.
            Dim ci As New CultureInfo("ja-JP", True)
            ' The Japanese calendar has to be set on the culture's DateTimeFormat before
            ' formatting, or "gg" and "yy" would use the Gregorian calendar.
            ci.DateTimeFormat.Calendar = New JapaneseCalendar()
            ' DateTime.Parse uses the current culture, so text it cannot read throws
            ' FormatException, which is logged and rethrown. In the output, "gg" is the era name
            ' and "yy" the two-digit year within that era.
            wareki = DateTime.Parse(seireki.ToString()).ToString("ggyy年MM月dd日", ci)

        Catch ex As Exception
            Call Logger.WriteError(ex)
            Throw ex
        End Try

        ' This line is reached only when parsing and formatting succeeded; a failure rethrows
        ' instead of returning the empty initial value.
        Return wareki

    End Function

    ''' <summary>
    ''' 印刷ファイル作成
    ''' </summary>
    Private Function MakePrintDetal() As Boolean

        ' Nothing below sets ret to False, so the method returns True on success and otherwise
        ' ends with an exception.
        Dim ret As Boolean = True

        ' The ExpenseCategory fields assigned below are Decimal, so each text box is converted on
        ' assignment; empty or non-numeric text throws. Each Standard line subtracts fields
        ' already assigned above it. Row 0's Standard is computed last because it needs
        ' TotalExpense from ZentaiTyokuTextBoxEx; for example, 10,000,000 minus disposal 300,000
        ' and common temporary 200,000, with the other items 0, leaves 9,500,000. RecalculationMin
        ' and RecalculationMax read TotalExpense minus Standard of row 0, and the detail table
        ' reads row 9's total, so the values entered on screen reach them only after this method
        ' has run.
        Try

            '処分費 常体
            _Expense(0).DisposalCost = SyobunTyokuTextBoxEx.Text
            '共通仮設費等 常体
            _Expense(0).CommonTemporaryEx = KyotuKaGaiTyokuTextBoxEx.Text
            '現場管理費等 常体
            _Expense(0).SiteManagementCostsEx = KyotuGenGaiTyokuTextBoxEx.Text
            '一般管理費等 常体
            _Expense(0).EneralAdministrativeEx = TaiyoTyokuTextBoxEx.Text
            '経費等 常体
            _Expense(0).ExpensesEx = KeihiGaiTyokuTextBoxEx.Text
            'パイプ材料費 常体
            _Expense(0).PipeMaterialCost = KanzaiTyokuTextBoxEx.Text
            '無償支給機材 常体
            _Expense(0).FreeLoanMachine = MusyoTaiyoTyokuTextBoxEx.Text
            '支給品 常体一般 常体
            _Expense(0).SupplyCosts_General = ShikyuhinTyokuTextBoxEx.Text
            '支給品 常体桁下経 常体
            _Expense(0).SupplyCosts_Digits = SikyuKetaTyokuTextBoxEx.Text
            '支給品 常体パイプ 常体
            _Expense(0).SupplyCosts_PipeMateria = SikyuKanzaiTyokuTextBoxEx.Text
            '経費等 事業
            _Expense(1).ExpensesEx = JigyoKeihiGaiTextBoxEx.Text
            '支給品 事業
            _Expense(1).SupplyCosts_General = JigyoSikyuTextBoxEx.Text
            '現場管理費等 事業
            _Expense(1).EneralAdministrativeEx = JigyoGenGaiTextBoxEx.Text
            '計 事業
            _Expense(1).TotalExpense = JigyoSonBouTextBoxEx.Text
            '標準 事業
            _Expense(1).Standard = _Expense(1).TotalExpense - _Expense(1).CommonTemporaryEx - _
                                         _Expense(1).SiteManagementCostsEx - _Expense(1).ExpensesEx - _
                                         _Expense(1).EneralAdministrativeEx

            '処分費 算入
            _Expense(CombinedSlot).DisposalCost = SyobunTumiTextBoxEx.Text
            '現場管理費 等 算入
            _Expense(CombinedSlot).SiteManagementCostsEx = GenGaiTumiTextBoxEx.Text
            '経算入
            _Expense(CombinedSlot).ExpensesEx = KeihiGaiTumiTextBoxEx.Text
            '支給品等 算入
            _Expense(CombinedSlot).SupplyCosts_General = SikyuTaTumiTextBoxEx.Text
            '算入 他工事
            _Expense(CombinedSlot).TotalExpense = SonotaTumiTextBoxEx.Text
            '標準 算入、他工事、一括計上
            _Expense(CombinedSlot).Standard = _Expense(CombinedSlot).TotalExpense - _Expense(CombinedSlot).DisposalCost - _
                                             _Expense(CombinedSlot).SiteManagementCostsEx - _Expense(CombinedSlot).ExpensesEx
            '一括計上額 一括計上
            _Expense(9).TotalExpense = IkkatuKeijoTumiTextBoxEx.Text
            '全体価格 常体
            _Expense(0).TotalExpense = ZentaiTyokuTextBoxEx.Text
            '標準 （常体）
            _Expense(0).Standard = _Expense(0).TotalExpense - _
                                            (_Expense(0).DisposalCost + _Expense(0).CommonTemporaryEx + _Expense(0).SiteManagementCostsEx + _
                                             _Expense(0).EneralAdministrativeEx + _Expense(0).ExpensesEx + _Expense(0).FreeLoanMachine)

        Catch ex As Exception
            ' Slots assigned before the failing conversion keep their new values; the caller
            ' receives the exception.
            Call Logger.WriteError(ex)
            Throw ex
        End Try

        Return ret

    End Function

#End Region
End Class
End Namespace
