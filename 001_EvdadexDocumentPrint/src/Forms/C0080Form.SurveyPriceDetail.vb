' Builds the data tables behind the survey standard price printout. MakeSurveyStandardPriceDetail
' walks the cost chain from direct construction cost to construction price. For each expense it
' calls CulcBaseKingaku to turn a text-box percentage into a rate and an adjusted amount, adds up
' the adjusted amounts, and appends one row per item through SetCyosaDetailData. The adjusted
' construction price is then held between 75% and 92% of _KojiKakaku(0), and a further row is
' added when an economy rate is entered. MakeSurveyStandardPriceHeader1 builds a one-row header
' table from a DocumentPrintEntity.
Imports Tortalix.Standard.Data.Common
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.Utilities
Imports Evdadex.Operation
Namespace Forms
Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm


    '(0)=工事
    ''' <summary>
    ''' 費用の率と金額を計算する
    ''' </summary>
    ''' <param name="himokuCd">費目コード</param>
    ''' <param name="targetAmount">費用の対象金額</param>
    ''' <param name="rate">ByRef 費用の倍率</param>
    ''' <param name="kingaku">ByRef 費用の金額</param>
    Private Sub CulcBaseKingaku(himokuCd As Integer, targetAmount As Decimal, ByRef rate As Decimal, ByRef kingaku As Decimal)

        Dim exp As String = String.Empty

        Try

            ' Each code reads its own text box as a percent and divides it by 100, so 95 becomes
            ' 0.95. When the box is not above zero, codes 0, 1 and 3 fall back to a factor of 1,
            ' which leaves the amount unchanged, while codes 5, 10 and 11 fall back to 0.
            Select Case himokuCd
                Case 0
                    ' The comparison converts the text to a number implicitly; CDec then parses
                    ' the same text again to get the rate.
                    If CpcChokuTextBoxEx.Text > 0 Then
                        rate = CDec(CpcChokuTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If


                Case 1
                    If CpcKasetuTextBoxEx.Text > 0 Then
                        rate = CDec(CpcKasetuTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If


                Case 3
                    If CpcGenbaTextBoxEx.Text > 0 Then
                        rate = CDec(CpcGenbaTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If

                Case 5

                    If CpcIppanTextBoxEx.Text > 0 Then
                        rate = CDec(CpcIppanTextBoxEx.Text) / 100
                    Else
                        rate = 0
                    End If

                Case 10

                    If CpcLumpSumTextBoxEx.Text > 0 Then
                        rate = CDec(CpcLumpSumTextBoxEx.Text) / 100
                    Else
                        rate = 0
                    End If

                Case 11
                    If CpcEconomyTextBoxEx.Text > 0 Then
                        rate = CDec(CpcEconomyTextBoxEx.Text) / 100
                    Else
                        rate = 0
                    End If

                ' Codes 2 and 4 assign no rate, so rate keeps whatever value the caller passed in.
                Case 2, 4

            End Select

            ' The round-up checkbox chooses the rounding: TC with argument 1 on the truncating
            ' branch, Function_RoundUp with 0 digits otherwise. Codes 0, 1, 3, 5 and 10 apply the
            ' rate directly as amount × rate. Code 11 applies it as a surcharge, amount × (1 +
            ' rate), so 100,000,000 at 0.03 gives 103,000,000 before rounding.
            If Not (PriceRoundUpCheckBoxEx1.Checked) Then

                ' 切り落とし
                Select Case himokuCd
                    ' For codes 2 and 4 kingaku is not assigned in either branch and keeps the
                    ' caller's value.
                    Case 2, 4
                    Case 0, 1, 3, 5, 10
                        kingaku = OriginalFunctions.TC((targetAmount * rate), 1)
                    Case 11
                        kingaku = OriginalFunctions.TC((targetAmount * (1 + rate)), 1)
                End Select
            Else


                ' 切り上げ
                Select Case himokuCd
                    Case 0, 1, 3, 5, 10
                        kingaku = Function_RoundUp(CType((targetAmount * rate), Double), 0)
                    Case 11
                        kingaku = Function_RoundUp(CType((targetAmount * (1 + rate)), Double), 0)
                    Case 2, 4
                End Select

            End If

        Catch ex As Exception
            ' Errors are logged here and then rethrown, so the caller still sees the failure.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 調査基準明細
    ''' </summary>
    Private Function MakeSurveyStandardPriceDetail() As DataTable

        ' SetCyosaDetailData writes each of these eight columns by name, so renaming a column here
        ' breaks every row insert.
        Dim detailTable As New DataTable("M_DETAILS")

        ' These bounds are percentages of _KojiKakaku(0) that the survey standard price is held
        ' between. They are also printed in that row's label.
        Dim StandardMin As Decimal = 75
        Dim StandardMax As Decimal = 92

        Try

            ' 項目
            detailTable.Columns.Add("Indent", GetType(Integer))
            detailTable.Columns.Add("Himoku1", GetType(String))
            detailTable.Columns.Add("Himoku2", GetType(String))
            detailTable.Columns.Add("Volume", GetType(String))
            detailTable.Columns.Add("Tani", GetType(String))
            detailTable.Columns.Add("Kingaku", GetType(Decimal))
            detailTable.Columns.Add("Hosei", GetType(String))
            detailTable.Columns.Add("BaseKingaku", GetType(String))

            ' 調査明細エンティティー
            Dim cye As New Entities.ConstructionEstimatesEntity()

            ' 直接工事費
            Dim chokuRitu As Decimal = 0
            Dim chokuHosei As Decimal = 0
            ' chokuHosei receives the direct construction cost scaled by its rate. The running
            ' totals below add up these adjusted amounts, not the raw totals.
            CulcBaseKingaku(0, _SumChokohi(0), chokuRitu, chokuHosei)

            ' One entity instance is reused for every row. Each block resets all eight fields
            ' before SetCyosaDetailData copies them into a new row, so no value carries over from
            ' one row to the next.
            cye.Indent = 0
            cye.Himoku1 = "直接工事費"
            cye.Himoku2 = ""
            cye.Volume = 1
            cye.Tani = "式"
            cye.Kingaku = _SumChokohi(0).ToString("#,##0")
            cye.Hosei = (chokuRitu * 100).ToString("#0.00") & " %"
            cye.BaseKingaku = chokuHosei
            SetCyosaDetailData(cye, detailTable)

            Dim kasetuRitu As Decimal = 0
            Dim kasetuHosei As Decimal = 0
            CulcBaseKingaku(1, _SumKyotuhi(0), kasetuRitu, kasetuHosei)

            cye.Indent = 0
            cye.Himoku1 = ""
            cye.Himoku2 = "共通仮設費等"
            cye.Volume = 1
            cye.Tani = "式"
            cye.Kingaku = _SumKyotuhi(0).ToString("#,##0")
            cye.Hosei = (kasetuRitu * 100).ToString("#0.00") & " %"
            cye.BaseKingaku = kasetuHosei
            SetCyosaDetailData(cye, detailTable)


            ' 純工事費
            Dim _tmpJunKoji As Decimal = chokuHosei + kasetuHosei

            cye.Indent = 0
            cye.Himoku1 = "純工事費"
            cye.Himoku2 = ""
            cye.Volume = 1
            cye.Tani = "式"
            cye.Kingaku = _JunKojihi(0).ToString("#,##0")
            cye.Hosei = ""
            ' The Kingaku column shows the unadjusted _JunKojihi(0), while BaseKingaku holds the
            ' sum of the two adjusted amounts.
            cye.BaseKingaku = _tmpJunKoji
            SetCyosaDetailData(cye, detailTable)

            ' 現場管理費
            Dim genbaRitu As Decimal = 0
            Dim genbaHosei As Decimal = 0
            CulcBaseKingaku(3, _GenKanri_Ritubun(0), genbaRitu, genbaHosei)

            cye.Indent = 0
            cye.Himoku1 = ""
            cye.Himoku2 = "現場管理費"
            cye.Volume = 1
            cye.Tani = "式"
            cye.Kingaku = _GenKanri_Ritubun(0).ToString("#,##0")
            cye.Hosei = (genbaRitu * 100).ToString("#0.00") & " %"
            cye.BaseKingaku = genbaHosei
            SetCyosaDetailData(cye, detailTable)

            ' 工事原価
            Dim _tmpKojiGenka As Decimal = _tmpJunKoji + genbaHosei

            cye.Indent = 0
            cye.Himoku1 = "工事原価"
            cye.Himoku2 = ""
            cye.Volume = 1
            cye.Tani = "式"
            cye.Kingaku = _KojiGenka(0).ToString("#,##0")
            cye.Hosei = ""
            ' Cost price so far: the adjusted net construction cost plus the adjusted site
            ' management cost.
            cye.BaseKingaku = _tmpKojiGenka
            SetCyosaDetailData(cye, detailTable)

            ' General administrative costs are taken as the sum of these two values. That sum is
            ' both printed in Kingaku and used as the base amount for code 5.
            Dim _tmpKeiyakuYousiki88 As Decimal = _Ipan_Cyosei(0) + _Keiyaku_Ritubun(0)

            ' 一般管理費等
            Dim ippanRitu As Decimal = 0
            Dim ippanHosei As Decimal = 0
            CulcBaseKingaku(5, _tmpKeiyakuYousiki88, ippanRitu, ippanHosei)

            cye.Indent = 0
            cye.Himoku1 = ""
            cye.Himoku2 = "一般管理費等"
            cye.Volume = 1
            cye.Tani = "式"
            cye.Kingaku = _tmpKeiyakuYousiki88.ToString("#,##0")
            cye.Hosei = (ippanRitu * 100).ToString("#0.00") & " %"
            cye.BaseKingaku = ippanHosei
            SetCyosaDetailData(cye, detailTable)

            ' 一括計上価格
            Dim itikatuRitu As Decimal = 0
            Dim itikatu_Rituhosei As Decimal = 0
            ' Without a lump-sum total no row is printed and itikatu_Rituhosei stays 0, so the
            ' construction price total is unaffected. The row prints TotalExpense, and the adjustment
            ' is applied to TotalExpense.
            If Not (_Expense(9).TotalExpense = 0) Then

                CulcBaseKingaku(10, _Expense(9).TotalExpense, itikatuRitu, itikatu_Rituhosei)

                cye.Indent = 0
                cye.Himoku1 = "一括計上価格"
                cye.Himoku2 = ""
                cye.Volume = 1
                cye.Tani = "式"
                cye.Kingaku = _Expense(9).TotalExpense.ToString("#,##0")
                cye.Hosei = (itikatuRitu * 100).ToString("#0.00") & " %"
                cye.BaseKingaku = itikatu_Rituhosei
                SetCyosaDetailData(cye, detailTable)

            End If

            ' itikatu_Rituhosei is 0 when the lump-sum row was skipped, so this is then just cost
            ' price plus adjusted general administrative costs.
            Dim _tmpKojiKakaku As Decimal = _tmpKojiGenka + ippanHosei + itikatu_Rituhosei

            ' 工事価格
            cye.Indent = 0
            cye.Himoku1 = "工事価格"
            cye.Himoku2 = ""
            cye.Volume = 1
            cye.Tani = "式"
            cye.Kingaku = _KojiKakaku(0).ToString("#,##0")
            ' The ratio of adjusted to original construction price is turned into a percent
            ' truncated to four decimals by Int. For example, 85,123,456 / 100,000,000 =
            ' 0.85123456; × 1,000,000 = 851,234.56; Int gives 851,234; ÷ 10,000 = 85.1234, which
            ' this row shows as 85.12.
            cye.Hosei = (Int((_tmpKojiKakaku / _KojiKakaku(0)) * 1000000) / 10000).ToString("#0.00") & " %"
            cye.BaseKingaku = _tmpKojiKakaku
            SetCyosaDetailData(cye, detailTable)


            ' 調査基準価格
            If (_tmpKojiKakaku / _KojiKakaku(0)) > (StandardMax / 100) Then
                _tmpKojiKakaku = TC(_KojiKakaku(0) * StandardMax / 100, 1)
            ElseIf (_tmpKojiKakaku / _KojiKakaku(0)) < (StandardMin / 100) Then
                _tmpKojiKakaku = TC(_KojiKakaku(0) * StandardMin / 100, 1)
            End If


            cye.Indent = 0
            cye.Himoku1 = "調査基準価格"
            cye.Himoku2 = "" & StandardMin.ToString("00") & " %　～　" & StandardMax.ToString("00") & " %"
            cye.Volume = 1
            cye.Tani = "式"
            cye.Kingaku = _KojiKakaku(0).ToString("#,##0")
            ' Uses the same truncated percent as the construction price row but shows four
            ' decimals, so after clamping to the upper bound it reads 92.0000 %.
            cye.Hosei = (Int((_tmpKojiKakaku / _KojiKakaku(0)) * 1000000) / 10000).ToString("#0.0000") & " %"
            cye.BaseKingaku = _tmpKojiKakaku
            SetCyosaDetailData(cye, detailTable)

            ' 経済対策込み
            Dim economyRitu As Decimal
            Dim economyHosei As Decimal
            ' An empty box means no economy rate; any other text is parsed as a percent. The
            ' economy row below is added only for a positive rate.
            If CpcEconomyTextBoxEx.Text.Equals(String.Empty) Then
                economyRitu = 0
            Else
                economyRitu = CType(CpcEconomyTextBoxEx.Text, Decimal) / 100
            End If

            If (economyRitu > 0) Then

                ' Code 11 rereads the same text box, overwriting economyRitu with the same value,
                ' and returns _tmpKojiKakaku × (1 + rate). For example, 90,000,000 at 3% gives
                ' 92,700,000.
                CulcBaseKingaku(11, _tmpKojiKakaku, economyRitu, economyHosei)


                ' The surcharged price is clamped to the same band, with the bound rounded by TC
                ' or RU to match the round-up checkbox. Continuing the example with _KojiKakaku(0)
                ' = 100,000,000, the ratio 0.927 exceeds 0.92, so economyHosei becomes 92% of
                ' _KojiKakaku(0), rounded.
                If Not (PriceRoundUpCheckBoxEx1.Checked) Then

                    If economyHosei / _KojiKakaku(0) > (StandardMax / 100) Then
                        economyHosei = TC(_KojiKakaku(0) * StandardMax / 100, 1)
                    ElseIf economyHosei / _KojiKakaku(0) < (StandardMin / 100) Then
                        economyHosei = TC(_KojiKakaku(0) * StandardMin / 100, 1)
                    End If
                Else

                    If economyHosei / _KojiKakaku(0) > (StandardMax / 100) Then
                        economyHosei = RU(_KojiKakaku(0) * StandardMax / 100, 1)
                    ElseIf economyHosei / _KojiKakaku(0) < (StandardMin / 100) Then
                        economyHosei = RU(_KojiKakaku(0) * StandardMin / 100, 1)
                    End If
                End If

                cye.Indent = 0
                cye.Himoku1 = "調査基準価格(県のみ)"
                ' The label shows the multiplier, so a 3% rate prints as 1.030. Kingaku shows the
                ' clamped survey standard price that the surcharge was applied to.
                cye.Himoku2 = "経済対策込" & (1 + economyRitu).ToString("#.000")
                cye.Volume = 1
                cye.Tani = "式"
                cye.Kingaku = _tmpKojiKakaku.ToString("#,##0")
                cye.Hosei = (economyRitu * 100).ToString("#0.0000") & " %"
                cye.BaseKingaku = economyHosei.ToString("#,##0")
                SetCyosaDetailData(cye, detailTable)

            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return detailTable

    End Function


    ''' <summary>
    ''' 設定 [調査明細]
    ''' </summary>
    ''' <param name="ent">IN  エンティティ [調査明細]</param>
    ''' <param name="data">IN/OUT データテーブル [CREPORT]</param>
    Private Sub SetCyosaDetailData(ByVal ent As Evdadex.DocumentPrint.Entities.ConstructionEstimatesEntity, ByRef data As DataTable)

        ' Copies each entity field into the column of the same name and appends the row. The
        ' target table must already have all eight columns, and the row is added only if every
        ' assignment succeeds.
        Dim dr As DataRow = data.NewRow()
        Try

            dr("Indent") = ent.Indent
            dr("Himoku1") = ent.Himoku1
            dr("Himoku2") = ent.Himoku2
            dr("Volume") = ent.Volume
            dr("Tani") = ent.Tani
            dr("Kingaku") = ent.Kingaku
            dr("Hosei") = ent.Hosei
            dr("BaseKingaku") = ent.BaseKingaku
            data.Rows.Add(dr)

        Catch ex As Exception
            '例外が発生した時の処理
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' 調査基準価格ヘッダー[MODEL1]
    ''' </summary>
    ''' <param name="ent">IN  エンティティ</param>
    Private Function MakeSurveyStandardPriceHeader1(ByVal ent As Evdadex.DocumentPrint.Entities.DocumentPrintEntity) As DataTable

        ' Holds a single row of project details for the report header.
        Dim reportItemTable As New DataTable("M_HEADER")

        Try

            ' 項目
            reportItemTable.Columns.Add("KojiNo", GetType(String))
            reportItemTable.Columns.Add("KojiName", GetType(String))
            reportItemTable.Columns.Add("KojiPlace", GetType(String))
            reportItemTable.Columns.Add("AreaName", GetType(String))
            reportItemTable.Columns.Add("Kosyu", GetType(String))
            reportItemTable.Columns.Add("ImageUp", GetType(String))
            reportItemTable.Columns.Add("Tiku", GetType(String))
            reportItemTable.Columns.Add("YoteiKingaku", GetType(String))
            reportItemTable.Columns.Add("Tandoku", GetType(String))
            reportItemTable.Columns.Add("TanTekYmd", GetType(String))


            Dim dr As DataRow = reportItemTable.NewRow()

            ' Each value goes through ToString. A property that is Nothing raises
            ' NullReferenceException, which the ArgumentException handler below does not catch.
            dr("KojiNo") = "'" & ent.ConstructionNumber.ToString
            dr("KojiName") = ent.KojiName.ToString
            dr("KojiPlace") = ent.KojiPlace.ToString
            dr("AreaName") = ent.AreaName.ToString
            dr("Kosyu") = ent.KousyuName.ToString
            dr("ImageUp") = ent.ImageUpName.ToString
            dr("Tiku") = ent.TikuHoseiName.ToString
            ' The planned price comes from the form's _YoteiKakaku field, not from ent, and
            ' Tandoku is always blank.
            dr("YoteiKingaku") = _YoteiKakaku.ToString
            dr("Tandoku") = ""
            ' The date is converted to text and passed through ChangeWareki before being stored.
            dr("TanTekYmd") = ChangeWareki(ent.TanTekYmd.ToString)

            reportItemTable.Rows.Add(dr)

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return reportItemTable

    End Function

End Class
End Namespace
