' Builds the rows of a normal estimate sheet, tier by tier, from the direct construction cost down
' to the contract price, writing each row into a DataTable through SetMitumoriDetailData. One
' ConstructionEstimatesEntity is refilled before every call, so the row order in the table is the
' order of those calls. Amounts come from four tables filled by ChangeUseTables, from class fields
' such as _entHeader, _keihiList, _himokuList and the underscore cost tables, and from
' CommonDocumentPrint helpers that turn a target amount into a rate-based cost. Each tier's total
' feeds the next: pure construction cost, then construction cost, then price, then tax.
Option Explicit On

Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Utility
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports System.Data.Common
Imports System.Runtime.InteropServices

Namespace Utility
Partial Public Class PrintGeneralReport
    Implements IDisposable

    ''' <summary>
    ''' Appends the estimate rows to data in a fixed order. entHeader supplies the rates and texts,
    ''' but several steps read the class field _entHeader instead, so both must describe the same
    ''' estimate for the row texts and amounts to agree. Only a DbException is logged here. Any
    ''' other exception, such as a missing key, a non-numeric text or an empty OrderOrgan, leaves
    ''' the method unlogged, and rows already added stay in data.
    ''' </summary>
    Private Sub MakeMitumoriDataNormalIndustrialSpecies(data As DataTable, entHeader As DocumentPrintEntity)
        Try
            ' The four tables start empty and are filled together by ChangeUseTables just below.
            ' The tables with the 1 suffix supply totals and the inputs to rate calculations. The
            ' other two supply the breakdown rows.
            Dim directConstructionCosts1 As New Hashtable                   '１次（数値は集約計上分を含む）
            Dim commonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)    ' 共通仮設費          ２次　詳細行
            Dim directConstructionCosts As New Hashtable                    '直接工事費合計（単一見出し、明細行）
            Dim commonTemporaryConstruction As New Dic3(Of String, String, Decimal)     '共通仮設費          ２次　一覧
            '一次、二次での使用テーブル
            ChangeUseTables(directConstructionCosts1, commonTemporaryConstruction1, 0, directConstructionCosts, commonTemporaryConstruction)

            'エンティティに設定し、pagecountのサブルーチンにまわす
            Dim detailEntity As New ConstructionEstimatesEntity

            '☆tblTemp及びtblTempDetailからデータを読み込む
            '直接工事費
            Console.WriteLine("直接工事費（標準）: " & directConstructionCosts1("D1").ToString)
            ' The direct construction total row takes its amount from the D11 entry. It is
            ' converted through ToString, so a missing key fails with NullReferenceException
            ' rather than printing zero.
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "直接工事費"
            detailEntity.Himoku2 = ""
            detailEntity.Himoku3 = ""
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(Convert.ToDecimal(directConstructionCosts1("D11").ToString))
            detailEntity.Tekiyo = ""
            ' detailEntity is reused for every row, so each block below resets all eight fields
            ' before this call; a skipped field would carry over from the previous row.
            SetMitumoriDetailData(detailEntity, data)

            'key38つの行のコレクションを作って、歯抜けを除く。
            Dim enumarateDirectConstruction As New ArrayList(directConstructionCosts.Keys) '※１
            Dim detailRowDirectConstruction As String
            enumarateDirectConstruction.Sort()

            For Each detailRowDirectConstruction In enumarateDirectConstruction
                ' 直接工事費（明細一覧)
                For Each de As DictionaryEntry In directConstructionCosts
                    ' For each sorted key the whole table is scanned to find its entry, giving at
                    ' most one row per key. Keys 00, 01 and 99 never get a row, and neither does
                    ' any zero amount. In the example above, only 02 and 03 print, and only if
                    ' they are nonzero.
                    If detailRowDirectConstruction = de.Key And
                       de.Key <> "01" And
                       de.Key <> "00" And
                       de.Key <> "99" AndAlso
                       de.Value <> 0 Then

                        detailEntity.Indent = "0"
                        detailEntity.Himoku1 = ""
                        ' The expense label is looked up in _keihiList.Keihi by the same key, so
                        ' every printed key must exist there.
                        detailEntity.Himoku2 = _keihiList.Keihi(CStr(de.Key)).ToString
                        detailEntity.Himoku3 = ""
                        detailEntity.Volume = "1"
                        detailEntity.Tani = "式"
                        detailEntity.Kingaku = CStr(Convert.ToDecimal(de.Value))
                        detailEntity.Tekiyo = ""
                        SetMitumoriDetailData(detailEntity, data)
                    End If
                Next
            Next

            '共通仮設費対象額及び算出額の取得１　ここだけのために引数に加える
            Dim entTargetCommonProCostPer1 As New DocumentPrintEntity
            ' The first target amount uses the work kind from _entHeader and both tables with the
            ' 1 suffix.
            entTargetCommonProCostPer1.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_entHeader.WorkKubun, directConstructionCosts1, commonTemporaryConstruction1)
            Dim entTargetCommonProCostPer2 As New DocumentPrintEntity
            entTargetCommonProCostPer2.OrderOrgan = _entHeader.OrderOrgan
            ' The second target amount receives the first as an argument. It is kept separately
            ' because it is reused later in both the site management and the general management
            ' bases.
            entTargetCommonProCostPer2.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(entTargetCommonProCostPer2, directConstructionCosts1, commonTemporaryConstruction1, entTargetCommonProCostPer1.TargetAmountForMoney)
            '計算パーセンテージから共通仮設費を得た瞬間
            Dim entCommonTemporaryConstructionPercent As New DocumentPrintEntity
            entCommonTemporaryConstructionPercent.FirstOrChange = "1"
            ' The common temporary rate applies to the sum of both targets. The same value is
            ' stored as the money target and the rate target before CalcExpenseRatio runs with
            ' code 1. The code later reads Costs, RateAssignment and DistrictCorrection from this
            ' entity.
            entCommonTemporaryConstructionPercent.TargetAmountForMoney = entTargetCommonProCostPer1.TargetAmountForMoney + entTargetCommonProCostPer2.TargetAmountForMoney
            entCommonTemporaryConstructionPercent.TargetAmountForRate = entCommonTemporaryConstructionPercent.TargetAmountForMoney
            CommonDocumentPrint.CalcExpenseRatio(entHeader, entCommonTemporaryConstructionPercent, "1", entCommonTemporaryConstructionPercent.TargetAmountForRate, 0)
            Dim ent As New DocumentPrintEntity
            ent.WorkKubun = entHeader.WorkKubun.ToString
            ent.TypeNbr = entHeader.TypeNbr.ToString
            ent.OrderOrgan = entHeader.OrderOrgan.ToString
            ent.FirstOrChange = "1"
            ' The image-up calculation (code 4) runs only when ImageUp parses to a positive
            ' integer. Otherwise ent stays as constructed, yet its Costs and RateAssignment still
            ' feed the total and the rate row below.
            If Parse.ToInteger(entHeader.ImageUp, False) > Parse.ToInteger("0", False) Then
                ent.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(entHeader, directConstructionCosts1, commonTemporaryConstruction1)
                ent.TargetAmountForRate = ent.TargetAmountForMoney
                CommonDocumentPrint.CalcExpenseRatio(entHeader, ent, "4", ent.TargetAmountForRate, 0)
            End If


            ' 共通仮設費
            Console.WriteLine("見積書（通常）/共通仮設費")
            ' The common temporary total adds the E and F entries under 11, the rate-based cost
            ' and the image-up cost. For example, 100,000 + 50,000 + 300,000 + 20,000 gives
            ' 470,000.
            Dim commonTempConstruction As Decimal = commonTemporaryConstruction1("E", "11") + commonTemporaryConstruction1("F", "11") + entCommonTemporaryConstructionPercent.Costs + ent.Costs
            Console.WriteLine("共通仮設費計 " & commonTempConstruction & " = " & commonTemporaryConstruction1("E", "11") & " + " & commonTemporaryConstruction1("F", "11") & " + " & entCommonTemporaryConstructionPercent.Costs & " + " & ent.Costs)
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "共通仮設費"
            detailEntity.Himoku2 = ""
            detailEntity.Himoku3 = ""
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(commonTempConstruction)
            detailEntity.Tekiyo = ""
            SetMitumoriDetailData(detailEntity, data)

            'すぐ後にcommonTemporaryConstruction用
            For Each de As KeyValuePair(Of String, String) In _himokuList.n
                If de.Key <> "E" AndAlso de.Key <> "F" AndAlso CInt(de.Key) < 8 Then
                    For Each deKeihi As String In _keihiList.Keihi.Keys
                        ' Expense 01 is never listed, and zero amounts are skipped for every
                        ' expense.
                        If deKeihi <> "01" AndAlso commonTemporaryConstruction(de.Key, deKeihi) <> 0 Then
                            ' Expense 00 is the subtotal row, labelled with the category name
                            ' followed by 計.
                            If deKeihi = "00" Then
                                detailEntity.Indent = "0"
                                detailEntity.Himoku1 = ""
                                detailEntity.Himoku2 = de.Value & "計"
                                detailEntity.Himoku3 = ""
                                detailEntity.Volume = "1"
                                detailEntity.Tani = "式"
                                ' Only the subtotal goes through Convert.ToInt32, which rounds a
                                ' fraction to the nearest whole number (ties to even) and throws
                                ' OverflowException above Int32.MaxValue. The other rows print the
                                ' decimal with CStr.
                                detailEntity.Kingaku = Convert.ToInt32(commonTemporaryConstruction(de.Key, deKeihi)).ToString
                                detailEntity.Tekiyo = "共通仮設費積上分内訳書"
                            Else
                                detailEntity.Indent = "0"
                                detailEntity.Himoku1 = ""
                                detailEntity.Himoku2 = ""
                                detailEntity.Himoku3 = ""
                                detailEntity.Volume = "1"
                                detailEntity.Tani = "式"
                                detailEntity.Kingaku = CStr(commonTemporaryConstruction(de.Key, deKeihi))
                                detailEntity.Tekiyo = "共通仮設費積上分内訳書"
                                ' Expenses numbered above 7 print their amount, keep Himoku3 blank
                                ' and replace the note with 金額は計上しない。. Numbers 2 to 7 take their
                                ' label from _keihiList. Any remaining number of 1 or less is
                                ' labelled 積上分.
                                If CInt(deKeihi) > 7 Then
                                    detailEntity.Tekiyo = "金額は計上しない。"
                                ElseIf CInt(deKeihi) > 1 Then
                                    detailEntity.Himoku3 = _keihiList.Keihi(deKeihi)
                                Else
                                    detailEntity.Himoku3 = "積上分"
                                End If
                            End If
                            SetMitumoriDetailData(detailEntity, data)
                        End If
                    Next
                End If
            Next

            Dim imageCorrection As String
            Dim imageCorrectionText As String = String.Empty
            ' The header's FirstOrChange flag decides whether first-estimate or change-estimate
            ' texts are used. This differs from the calculation entities, which always set
            ' FirstOrChange to 1.
            If CDbl(_entHeader.FirstOrChange) = 1.0 Then
                imageCorrection = entHeader.ImageCorrectionFirst.ToString
            Else
                imageCorrection = entHeader.ImageCorrectionChange.ToString
            End If
            ' The correction text is appended only when it is nonblank and the rate is below 1000.
            ' A RateAssignment of 1000 or more also blanks the percent column at the check below.
            If Len(Trim(imageCorrection)) > 0 AndAlso ent.RateAssignment < 1000 Then
                imageCorrectionText = " " & Trim(imageCorrection)
            End If
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = ""
            detailEntity.Himoku2 = "現場環境改善費率分"
            ' The rate is formatted through USNG and followed by a percent sign.
            detailEntity.Himoku3 = CommonDocumentPrint.USNG(5, 2, 5, ".", ent.RateAssignment) & " %"
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(ent.Costs)
            detailEntity.Tekiyo = "地区補正 " & SetBlankOrZero(ent.DistrictCorrection, "4") & imageCorrectionText
            ' For WorkKubun 1 with TypeNbr 5 the same row is relabelled as the image-up rate
            ' portion. Its amount and notes do not change.
            If CDbl(_entHeader.WorkKubun) = 1.0 And _entHeader.TypeNbr = "5" Then
                detailEntity.Himoku2 = "ｲﾒｰｼﾞｱｯﾌﾟ率分"
            End If
            If ent.RateAssignment > 999 Then
                detailEntity.Himoku3 = ""
            End If
            SetMitumoriDetailData(detailEntity, data)

            Dim weekCorrectionFromFile As String = String.Empty
            Dim weekCorrection As String = String.Empty
            Dim commonTemporaryCosts As String = String.Empty
            Dim commonTemporaryText As String = String.Empty
            If CDbl(_entHeader.FirstOrChange) = 1.0 Then
                weekCorrection = entHeader.WeekCorrectionFirst.ToString
                commonTemporaryCosts = entHeader.CommonTemporaryCostsFirst.ToString
            Else
                weekCorrection = entHeader.WeekCorrectionChange.ToString
                commonTemporaryCosts = entHeader.CommonTemporaryCostsChange.ToString
            End If
            ' Any week correction text other than exactly "0", such as "0.0", adds the
            ' five-day-week suffix.
            If weekCorrection <> "0" Then
                weekCorrectionFromFile = "  週休2日制補正"
            End If
            If Len(Trim(commonTemporaryCosts)) > 0 AndAlso entCommonTemporaryConstructionPercent.RateAssignment < 1000 Then
                commonTemporaryText = " " & Trim(commonTemporaryCosts)
            End If
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = ""
            detailEntity.Himoku2 = "共通仮設費率分"
            detailEntity.Himoku3 = CommonDocumentPrint.USNG(5, 2, 5, ".", entCommonTemporaryConstructionPercent.RateAssignment) & " %"
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(entCommonTemporaryConstructionPercent.Costs)
            ' The {0} placeholder is filled by String.Format below, with "+" for WorkKubun 1 and
            ' TypeNbr 5 and "*" otherwise, giving for example 地区補正*X. Because the appended texts
            ' pass through String.Format, a brace in any of them would break the formatting.
            detailEntity.Tekiyo = "地区補正{0}" + SetBlankOrZero(entCommonTemporaryConstructionPercent.DistrictCorrection, "1").ToString + weekCorrectionFromFile + commonTemporaryText
            If CDbl(_entHeader.WorkKubun) = 1.0 And _entHeader.TypeNbr = "5" Then
                detailEntity.Tekiyo = String.Format(detailEntity.Tekiyo, "+")
            Else
                detailEntity.Tekiyo = String.Format(detailEntity.Tekiyo, "*")
            End If
            SetMitumoriDetailData(detailEntity, data)

            '   純工事費合計
            Dim pureConstructionCost As Decimal = Convert.ToDecimal(directConstructionCosts1("D11").ToString) + commonTempConstruction
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "純工事費"
            detailEntity.Himoku2 = ""
            detailEntity.Himoku3 = ""
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(pureConstructionCost)
            detailEntity.Tekiyo = ""
            SetMitumoriDetailData(detailEntity, data)
            '------------- 純工事費　終了
            Dim entRateAssignment2 As New DocumentPrintEntity
            entRateAssignment2.FirstOrChange = "1"
            ' The site management base uses the second target amount and the pure cost. It reads
            ' the underscore class tables rather than the locals filled at the start.
            entRateAssignment2.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_entHeader.WorkKubun, entTargetCommonProCostPer2.TargetAmountForMoney, pureConstructionCost, _directConstructionCosts1, _commonTemporaryConstruction1, Nothing)
            entRateAssignment2.TargetAmountForRate = entRateAssignment2.TargetAmountForMoney
            ' Code 2 marks the site management rate.
            CommonDocumentPrint.CalcExpenseRatio(entHeader, entRateAssignment2, "2", entRateAssignment2.TargetAmountForRate, 0)
            Dim siteManagementCosts As String = String.Empty
            Dim siteManagementText As String = String.Empty
            If CDbl(_entHeader.FirstOrChange) = 1.0 Then
                siteManagementCosts = entHeader.SiteManagementCosts.ToString
            Else
                siteManagementCosts = entHeader.SiteManagementCostsChange.ToString
            End If
            ' weekCorrection has not changed since the common temporary row, so this produces the
            ' same suffix.
            If weekCorrection <> "0" Then
                weekCorrectionFromFile = "  週休2日制補正"
            End If
            If Len(Trim(siteManagementCosts)) > 0 AndAlso entRateAssignment2.RateAssignment < 1000 Then
                siteManagementText = " " & Trim(siteManagementCosts)
            End If
            '   現場管理費
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "現場管理費"
            detailEntity.Himoku2 = ""
            detailEntity.Himoku3 = ""
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(entRateAssignment2.Costs)
            detailEntity.Tekiyo = ""
            ' Like the other rate rows, the percent is shown only below 1000.
            If entRateAssignment2.RateAssignment < 1000 Then
                detailEntity.Himoku3 = CommonDocumentPrint.USNG(5, 2, 5, ".", entRateAssignment2.RateAssignment) & " %"
            End If
            detailEntity.Tekiyo = "地区補正{0}" + SetBlankOrZero(entRateAssignment2.DistrictCorrection, "2").ToString + weekCorrectionFromFile + siteManagementText
            If entHeader.JikiHosei.ToString() <> "0" Then
                ' The timing correction is appended before String.Format runs, so its text also
                ' must not contain braces.
                detailEntity.Tekiyo = detailEntity.Tekiyo + " 時期補正 + " & entHeader.JikiHosei & "%"
            End If
            If CDbl(_entHeader.WorkKubun) = 1.0 And _entHeader.TypeNbr = "5" Then
                detailEntity.Tekiyo = String.Format(detailEntity.Tekiyo, "+")
            Else
                detailEntity.Tekiyo = String.Format(detailEntity.Tekiyo, "*")
            End If
            SetMitumoriDetailData(detailEntity, data)

            ' The construction cost (工事原価) is the pure cost plus the site management cost.
            Dim genpaCost As Decimal = pureConstructionCost + entRateAssignment2.Costs
            '   工事原価
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "工事原価"
            detailEntity.Himoku2 = ""
            detailEntity.Himoku3 = ""
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(genpaCost)
            detailEntity.Tekiyo = ""
            SetMitumoriDetailData(detailEntity, data)

            ' 一般管理費
            Dim entGeneralManagementCost As New DocumentPrintEntity
            entGeneralManagementCost.FirstOrChange = "1"
            ' The general management base adjusts the construction cost by selected table entries
            ' and adds back the second target amount. For example: 10,000,000 − D2 500,000 − D6
            ' 200,000 + D8 100,000 − E6 50,000 + E8 30,000 − F2 20,000 − F6 10,000 + F8 5,000 +
            ' 300,000 gives 9,655,000.
            entGeneralManagementCost.TargetAmountForMoney = CDec(genpaCost - _directConstructionCosts1("D2") - _directConstructionCosts1("D6") + _directConstructionCosts1("D8") +
                                                                        (-_commonTemporaryConstruction1("E", "6") + _commonTemporaryConstruction1("E", "8")) +
                                                                        (-_commonTemporaryConstruction1("F", "2") - _commonTemporaryConstruction1("F", "6") + _commonTemporaryConstruction1("F", "8")) + entTargetCommonProCostPer2.TargetAmountForMoney)
            entGeneralManagementCost.TargetAmountForRate = entGeneralManagementCost.TargetAmountForMoney
            ' Code 3 marks the general management rate, applied to that base.
            CommonDocumentPrint.CalcExpenseRatio(entHeader, entGeneralManagementCost, "3", entGeneralManagementCost.TargetAmountForRate, 0)
            Dim rateOfContract As String = ""
            Dim moneyRateOfContract As Decimal = 0
            '契約保証
            Dim contractGuaranteeCost As Decimal = CommonDocumentPrint.GetHosyohi(entHeader, entGeneralManagementCost.TargetAmountForMoney, moneyRateOfContract, rateOfContract, "local")
            Dim pFee As Decimal = 0
            Dim pRate As Decimal = 0
            ' pFee and pRate start at zero and are given to this call. pFee is then used as the
            ' general management amount in the price and in the general management row.
            CommonDocumentPrint.IPankanrihikeisan(entHeader,
                                                     genpaCost,
                                                     entGeneralManagementCost.Costs,
                                                     contractGuaranteeCost,
                                                     pFee,
                                                     pRate,
                                                     0D,
                                                     0D)
            Dim beforeAfterAdjustMoneyRateOfContract As Decimal = 0

            ' The price before adjustment is the construction cost plus the general management
            ' fee, the contract guarantee and the 8/00 lump-sum entry.
            beforeAfterAdjustMoneyRateOfContract = genpaCost + pFee + contractGuaranteeCost + commonTemporaryConstruction1("8", "00")

            ' For WorkKubun 3 the total goes through TC. pFee is then recomputed as the remainder,
            ' so the four parts still add up exactly to the printed price and any change from TC
            ' lands in the general management row.
            If entHeader.WorkKubun = 3 Then
                beforeAfterAdjustMoneyRateOfContract = OriginalFunctions.TC(beforeAfterAdjustMoneyRateOfContract, -3)
                pFee = beforeAfterAdjustMoneyRateOfContract - genpaCost - contractGuaranteeCost - commonTemporaryConstruction1("8", "00")
            End If

            Dim generalManagementCosts As String = String.Empty
            If CDbl(_entHeader.FirstOrChange) = 1.0 Then
                generalManagementCosts = entHeader.GeneralManagementCosts.ToString
            Else
                generalManagementCosts = entHeader.GeneralManagementCostsChange.ToString
            End If
            Dim generalManagementText As String = String.Empty
            ' A nonblank header text is used as the note. Otherwise the note shows the calculated
            ' cost with thousands separators, for example 1234567.8 becomes 調整前 1,234,568.
            If Len(Trim(generalManagementCosts)) > 0 Then
                generalManagementText = Trim(generalManagementCosts)
            Else
                generalManagementText = "調整前 " & Format(entGeneralManagementCost.Costs, "#,##0")
            End If
            ' 一般管理費　明細行
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "一般管理費"
            ' The prepayment rate is shown as raw header text with a percent sign.
            detailEntity.Himoku2 = "前払金率 " + entHeader.BeforPayRate.ToString + " %"
            detailEntity.Himoku3 = " "
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            ' The amount printed is pFee, which can differ from the calculated Costs shown in the
            ' fallback note, especially after the WorkKubun 3 recomputation.
            detailEntity.Kingaku = CStr(pFee)
            detailEntity.Tekiyo = generalManagementText

            If entGeneralManagementCost.RateAssignment < 1000 Then
                detailEntity.Himoku3 = CommonDocumentPrint.USNG(5, 2, 5, ".", entGeneralManagementCost.RateAssignment) & " %"
            End If

            SetMitumoriDetailData(detailEntity, data)
            ' 一般管理費　契約保証明細行
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "契約保証費"
            detailEntity.Himoku2 = rateOfContract
            detailEntity.Himoku3 = CommonDocumentPrint.USNG(5, 2, 5, ".", moneyRateOfContract) & " %"
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(contractGuaranteeCost)
            detailEntity.Tekiyo = ""
            SetMitumoriDetailData(detailEntity, data)

            ' The lump-sum row appears only when the 8/00 entry is nonzero. Its label depends on
            ' whether OrderOrgan starts with the digit 0, so OrderOrgan must be non-empty and
            ' start with a digit.
            If commonTemporaryConstruction1("8", "00") <> 0 Then
                detailEntity.Indent = "0"
                If CDbl(entHeader.OrderOrgan.ToString.Substring(0, 1)) = 0 Then
                    detailEntity.Himoku1 = "業務委託料"
                Else
                    detailEntity.Himoku1 = "一括計上価格"
                End If
                detailEntity.Himoku2 = ""
                detailEntity.Himoku3 = ""

                detailEntity.Volume = "1"
                detailEntity.Tani = "式"
                detailEntity.Kingaku = CStr(commonTemporaryConstruction1("8", "00"))
                detailEntity.Tekiyo = ""
                SetMitumoriDetailData(detailEntity, data)
            End If

            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "工事価格"
            detailEntity.Himoku2 = ""
            detailEntity.Himoku3 = ""
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            ' The construction price row shows the total that includes any WorkKubun 3 adjustment.
            detailEntity.Kingaku = CStr(beforeAfterAdjustMoneyRateOfContract)
            detailEntity.Tekiyo = "調整前"
            SetMitumoriDetailData(detailEntity, data)
            '   消費税＋端数調整
            Dim tax As Decimal = OriginalFunctions.TC(beforeAfterAdjustMoneyRateOfContract * CDec(Trim(Trim(entHeader.ShohiZei.ToString))) / 100, 1)
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "消費税"
            detailEntity.Himoku2 = ""
            detailEntity.Himoku3 = CommonDocumentPrint.USNG(5, 2, 5, ".", CDec(Trim(entHeader.ShohiZei.ToString))) & " %"
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(tax)
            detailEntity.Tekiyo = ""
            SetMitumoriDetailData(detailEntity, data)

            ' The contract amount is the price plus tax, and it is the final row appended.
            Dim ukeoiCostMade As Decimal = beforeAfterAdjustMoneyRateOfContract + tax
            detailEntity.Indent = "0"
            detailEntity.Himoku1 = "請負工事費"
            detailEntity.Himoku2 = ""
            detailEntity.Himoku3 = ""
            detailEntity.Volume = "1"
            detailEntity.Tani = "式"
            detailEntity.Kingaku = CStr(ukeoiCostMade)
            detailEntity.Tekiyo = ""
            SetMitumoriDetailData(detailEntity, data)

        Catch ex As DbException
            ' The error is logged before being rethrown to the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub


End Class
End Namespace
