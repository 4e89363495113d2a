' Builds the breakdown rows of a normal-format construction estimate and appends each one to the
' given DataTable through SetMitumoriDetailData, in the order the calls appear. ChangeUseTables
' first loads the per-item amounts into a Hashtable and a Dic3 keyed by group and item. Each cost
' layer is then computed by a CommonDocumentPrint helper that returns a target amount, and
' CalcExpenseRatio fills Costs, RateAssignment and DistrictCorrection on a fresh
' DocumentPrintEntity. Each subtotal feeds the next one: direct works, common temporary costs, net
' works cost, site management, works cost, general management, guarantee, price, tax and contract
' amount. One ConstructionEstimatesEntity is reused for every row, so every field is reassigned
' before each append.
Option Strict Off
Option Explicit On
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports System.Data.Common

Namespace Utility
Partial Public Class PrintConstructionEstimate : Implements IDisposable

#Region "Private"

    '初期化データ
    '出力用帳票データ保持用

#End Region

#Region "見積書（通常）/共通仮設費・共通仮設費=工事価格"
    ''' <summary>
    ''' 見積書（通常）に内訳データ出力
    ''' </summary>
    Private Sub MakeMitumoriDataNormalIndustrialSpecies(
        data As DataTable,
        entHeader As DocumentPrintEntity)

        ' Only DbException is caught here; it is logged and rethrown, and every other exception
        ' leaves the method unlogged.
        Try

            ' 使用テーブルの準備
            Dim ChangedHimokutable = New Hashtable

            ' 項目別の管理
            Dim ChangedHimokutableKoumoku = New Dic3(Of String, String, Decimal)

            ' WORK用使用テーブルの準備
            Dim ChangedWorkHimokutable = New Hashtable

            ' WORK用項目別の管理
            Dim ChangedWorkHimokutableKoumoku = New Dic3(Of String, String, Decimal)

            ' Must run before anything else because every amount below is read from these four
            ' tables. The Hashtable is indexed by two-character item keys such as "00" and "02".
            ' The Dic3 is indexed by a group key ("E", "F", "8", …) plus an item key and yields
            ' Decimal.
            ChangeUseTables(ChangedHimokutable, ChangedHimokutableKoumoku, 0, ChangedWorkHimokutable, ChangedWorkHimokutableKoumoku)

            ' Shared row buffer. Each block below sets Indent, Himoku1–3, Volume, Tani, Kingaku
            ' and Tekiyo before appending, so no value from the previous row reaches the next.
            Dim entMi = New ConstructionEstimatesEntity()

            '直接工事費計算格納用
            Dim KoujihiKeisan = Decimal.Zero

            ' Hashtable key "00" holds the direct works total, which later becomes the first term
            ' of the net works cost.
            KoujihiKeisan = CDec(ChangedHimokutable("00"))

            '直接工事費
            entMi.Indent = 0
            entMi.Himoku1 = "直接工事費"
            entMi.Himoku2 = ""
            entMi.Himoku3 = ""
            entMi.Volume = "1"
            entMi.Tani = "式"
            ' Kingaku is a string field, so this decimal is stored as text and is parsed back by
            ' the CDec call in the ReplaceToWork line.
            entMi.Kingaku = KoujihiKeisan.ToString
            entMi.Tekiyo = ""

            SetMitumoriDetailData(entMi, data)

            ' This must follow the direct works row. The amount passed is the printed one,
            ' parsed back from Kingaku.
            ReplaceToWork(ChangedHimokutable, ChangedHimokutableKoumoku, CDec(entMi.Kingaku), ChangedWorkHimokutable, ChangedWorkHimokutableKoumoku)

            ' ent1 only carries the common temporary target returned by CulcCommonTempExDisposal.
            ' It is added to the disposal target when ent3 is built.
            Dim ent1 = New DocumentPrintEntity
            ent1.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal _
                                           (_baseParameter.WorkKubun, ChangedHimokutable, ChangedHimokutableKoumoku)

            Dim KyotsuKasetsuTaisyogaku = Convert.ToDecimal(ChangedHimokutable("02").ToString) + ChangedHimokutableKoumoku("F", "42")


            ' 処分費計算の処理
            Dim ent2 = New DocumentPrintEntity()
            ' OrderOrgan is set before the call because ent2 itself is passed to
            ' CalcDisposalCosts. ent2.TargetAmountForMoney is reused afterwards as HimokuV2 for
            ' every rate calculation and as an argument to the site and general management target
            ' helpers.
            ent2.OrderOrgan = _baseParameter.OrderOrgan
            ent2.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(ent2,
                                                                   ChangedHimokutable,
                                                                   ChangedHimokutableKoumoku,
                                                                   ent1.TargetAmountForMoney)

            Dim KeihiAmount = Decimal.Zero

            ' Prints one expense row per item key from the counter range, skipping 12 and 14 and
            ' any item whose Hashtable amount is zero. The ChangeStrings(…, 2) result serves both
            ' as the Hashtable key and as the _keihiList.Keihi key for the label.
            For IntKoumoku = 2 To 15 Step 1

                Select Case IntKoumoku
                    Case 1, 12, 14
                        Continue For
                    Case Else
                End Select

                Dim StrKoumoku = CommonDocumentPrint.ChangeStrings(IntKoumoku, 2)
                '経費項目別金額
                KeihiAmount = ChangedHimokutable(StrKoumoku)
                If KeihiAmount = 0 Then
                    Continue For
                End If
                '諸経費
                entMi.Indent = 0
                entMi.Himoku1 = ""
                entMi.Himoku2 = _keihiList.Keihi(StrKoumoku).ToString
                entMi.Himoku3 = ""
                entMi.Volume = "1"
                entMi.Tani = "式"
                ' The Decimal is assigned straight to the string field; Option Strict Off converts
                ' it implicitly.
                entMi.Kingaku = KeihiAmount
                entMi.Tekiyo = ""

                SetMitumoriDetailData(entMi, data)

            Next

            ' 加算対象額の合計額をセットする
            Dim ent3 = New DocumentPrintEntity()
            ' The common temporary rate base is the sum of both targets, for example 10,000,000 +
            ' 500,000 = 10,500,000. "#,0" turns this into "10,500,000" for HimokuV1.
            ent3.TargetAmountForMoney = ent1.TargetAmountForMoney + ent2.TargetAmountForMoney
            ent3.TargetAmountForRate = ent3.TargetAmountForMoney
            ent3.HimokuV1 = ent3.TargetAmountForMoney.ToString("#,0")
            ent3.HimokuV2 = ent2.TargetAmountForMoney
            ' Code "1" fills ent3.Costs, RateAssignment and DistrictCorrection, which the 共通仮設費率分
            ' row and the common temporary total read. Codes "4", "2" and "3" serve the image-up,
            ' site management and general management rows below.
            CommonDocumentPrint.CalcExpenseRatio(entHeader, ent3, "1", ent3.TargetAmountForRate, 0)

            'イメージアップ分の額を取得
            Dim entimageup = New DocumentPrintEntity

            ' The header keys are copied as strings because the image-up helper reads them from
            ' this entity, not from entHeader.
            entimageup.WorkKubun = entHeader.WorkKubun.ToString
            entimageup.TypeNbr = entHeader.TypeNbr.ToString
            entimageup.OrderOrgan = entHeader.OrderOrgan.ToString()

            ' *** 実行分初期値1を設定 ***
            entimageup.FirstOrChange = 1

            ' 上水繰り上げフラグ設定
            entimageup.ImageUpForWaterAndSewage = _initData.ImageUpForWaterAndSewage.ToString()

            ' イメージアップが0でない場合
            If (Parse.ToInteger(entHeader.ImageUp, False) > 0) Then
                ' イメージアップの対象額をセットする
                entimageup.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(entimageup,
                                                                                      ChangedHimokutable,
                                                                                      ChangedHimokutableKoumoku)
                ' This block runs only when the header's ImageUp parses to a positive integer.
                ' Otherwise entimageup keeps the Costs and RateAssignment of a new
                ' DocumentPrintEntity, and those values still flow into the total and the
                ' 現場環境改善費率分 row.
                entimageup.TargetAmountForRate = entimageup.TargetAmountForMoney
                entimageup.HimokuV1 = entimageup.TargetAmountForMoney.ToString("#,0")
                entimageup.HimokuV2 = ent2.TargetAmountForMoney
                CommonDocumentPrint.CalcExpenseRatio(entHeader, entimageup, "4", entimageup.TargetAmountForRate, 0)
            End If

            ' Console trace of the total and its four parts; it has no effect on the output table.
            Console.WriteLine("見積書（通常）/共通仮設費")
            ' The common temporary total is E/20 + F/40 + the rate-based cost + the image-up cost,
            ' for example 300,000 + 200,000 + 1,000,000 + 150,000 = 1,650,000. F/40 is always
            ' included here, while its own rows print only for land improvement work.
            Dim KyotsuKasetsuhiKei = ChangedHimokutableKoumoku("E", "20") + ChangedHimokutableKoumoku("F", "40") +
                ent3.Costs + entimageup.Costs
            Console.WriteLine("共通仮設費計 " & KyotsuKasetsuhiKei & " = " & ChangedHimokutableKoumoku("E", "20") &
                " + " & ChangedHimokutableKoumoku("F", "40") & " + " & ent3.Costs & " + " & entimageup.Costs)

            '共通仮設費
            entMi.Indent = 0
            entMi.Himoku1 = "共通仮設費"
            entMi.Himoku2 = ""
            entMi.Himoku3 = ""
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = KyotsuKasetsuhiKei
            entMi.Tekiyo = ""

            SetMitumoriDetailData(entMi, data)

            '事業損失額計
            KeihiAmount = ChangedHimokutableKoumoku("E", "20")

            ' Prints the E/20 subtotal row, then its nonzero sub-items, only when E/20 is nonzero.
            If KeihiAmount <> 0 Then
                '諸経費
                entMi.Indent = 0
                entMi.Himoku1 = ""
                entMi.Himoku2 = "事業損失施設防止費計"
                entMi.Himoku3 = ""
                entMi.Volume = "1"
                entMi.Tani = "式"
                ' The row is shown when E/20 is nonzero, and the amount printed is that same E/20
                ' value.
                entMi.Kingaku = KeihiAmount.ToString()
                entMi.Tekiyo = "共通仮設費積上分内訳書"

                SetMitumoriDetailData(entMi, data)

                ' Sub-items E/22 to E/35 are labelled with the Keihi entry 20 lower, so E/22 uses
                ' label "02" and E/35 uses "15". Items 32 and 34 are skipped, matching the 12 and
                ' 14 skipped above. The full-width space indents the label.
                For IntKoumoku = 22 To 35 Step 1
                    Dim StrKoumoku1 = CommonDocumentPrint.ChangeStrings(IntKoumoku, 2)
                    Dim StrKoumoku2 = CommonDocumentPrint.ChangeStrings(IntKoumoku - 20, 2)

                    Select Case IntKoumoku
                        Case 32, 34
                            Continue For
                        Case Else
                    End Select

                    '経費項目別金額
                    KeihiAmount = ChangedHimokutableKoumoku("E", StrKoumoku1)

                    If KeihiAmount <> 0 Then
                        entMi.Indent = 0
                        entMi.Himoku1 = ""
                        entMi.Himoku2 = "　" & _keihiList.Keihi(StrKoumoku2).ToString
                        entMi.Himoku3 = ""
                        entMi.Volume = "1"
                        entMi.Tani = "式"
                        entMi.Kingaku = KeihiAmount
                        entMi.Tekiyo = ""

                        SetMitumoriDetailData(entMi, data)
                    End If

                Next
            End If

            '造成工事の場合
            If (entHeader.WorkKubun = CType(Definition.DocumentPrintDefinition.WorkKbn.LandImprovement, Integer).ToString("D")) = True Then

                ' Land improvement path: prints F/40 and then F/42 to F/55, each labelled with the
                ' Keihi key 40 lower (F/42 → "02"), skipping 52 and 54.
                KeihiAmount = ChangedHimokutableKoumoku("F", "40")

                If KeihiAmount <> 0 Then
                    '営繕費
                    entMi.Indent = 0
                    entMi.Himoku1 = ""
                    entMi.Himoku2 = "準備費～営繕費計"
                    entMi.Himoku3 = ""
                    entMi.Volume = "1"
                    entMi.Tani = "式"
                    entMi.Kingaku = KeihiAmount.ToString()
                    entMi.Tekiyo = "共通仮設費積上分内訳書"

                    SetMitumoriDetailData(entMi, data)

                    For IntKoumoku = 42 To 55 Step 1

                        Dim StrKoumoku1 = CommonDocumentPrint.ChangeStrings(IntKoumoku, 2)
                        Dim StrKoumoku2 = CommonDocumentPrint.ChangeStrings(IntKoumoku - 40, 2)


                        Select Case IntKoumoku
                            Case 52, 54
                                Continue For
                            Case Else
                        End Select

                        '経費項目別金額
                        KeihiAmount = ChangedHimokutableKoumoku("F", StrKoumoku1)

                        If KeihiAmount <> 0 Then

                            entMi.Indent = 0
                            entMi.Himoku1 = ""
                            entMi.Himoku2 = "　" & _keihiList.Keihi(StrKoumoku2).ToString
                            entMi.Himoku3 = ""
                            entMi.Volume = "1"
                            entMi.Tani = "式"
                            entMi.Kingaku = KeihiAmount.ToString()
                            entMi.Tekiyo = ""

                            SetMitumoriDetailData(entMi, data)

                        End If

                    Next
                End If

            Else
                ' Other work kinds: every _himokuList.n group except "6", "E" and "F" whose
                ' numeric key is below 8. AndAlso short-circuits, so CInt never receives "E" or
                ' "F".
                For Each rowItem In _himokuList.n
                    If (rowItem.Key <> "6" AndAlso rowItem.Key <> "E" AndAlso rowItem.Key <> "F") Then
                        If (CInt(rowItem.Key) < 8) Then
                            ' Every Keihi key except "01" and "14". Key "00" gives the group total
                            ' row (group name + 計); every other key gives an indented item row.
                            For Each StrKoumoku2 As String In _keihiList.Keihi.Keys
                                If (StrKoumoku2 <> "01" AndAlso StrKoumoku2 <> "14") Then
                                    '経費項目別金額
                                    KeihiAmount = ChangedHimokutableKoumoku(rowItem.Key, StrKoumoku2)
                                    If KeihiAmount <> 0 Then
                                        If (StrKoumoku2 = "00") Then
                                            entMi.Indent = 0
                                            entMi.Himoku1 = ""
                                            entMi.Himoku2 = rowItem.Value & "計"
                                            entMi.Himoku3 = ""
                                            entMi.Volume = "1"
                                            entMi.Tani = "式"
                                            entMi.Kingaku = KeihiAmount.ToString()
                                            entMi.Tekiyo = "共通仮設費積上分内訳書"
                                        Else
                                            ' Item rows are scaled by TankaHiritsu and floored by
                                            ' Int. For example, 123,456 × 0.95 = 117,283.2 →
                                            ' 117,283. The nonzero test above used the unscaled
                                            ' amount, and the group total row is printed unscaled.
                                            KeihiAmount = CDec(Int(ChangedHimokutableKoumoku(rowItem.Key, StrKoumoku2) * (_baseParameter.TankaHiritsu)))


                                            '諸経費
                                            entMi.Indent = 0
                                            entMi.Himoku1 = ""
                                            entMi.Himoku2 = "　" & _keihiList.Keihi(StrKoumoku2)
                                            entMi.Himoku3 = ""
                                            entMi.Volume = "1"
                                            entMi.Tani = "式"
                                            entMi.Kingaku = KeihiAmount.ToString()
                                            entMi.Tekiyo = ""
                                        End If
                                        ' One append serves both the group total and the item
                                        ' branch.
                                        SetMitumoriDetailData(entMi, data)
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            ' Remark fragments for the rate rows. All start empty, so a fragment whose condition
            ' is not met adds nothing to the concatenations below.
            Dim StrCommonManagementCostFix As String
            Dim StrAddValueCorrection As String
            Dim WeekCorrection As String
            Dim StrDistrictCorection As String
            Dim IctKeihi As String
            '地区補正
            Dim StrDistrictCorection1 As String
            Dim WeekCorrection1 As String
            Dim WeekCorrection2 As String
            Dim IctKeihi1 As String
            Dim IctKeihi2 As String

            StrCommonManagementCostFix = String.Empty
            StrAddValueCorrection = String.Empty
            WeekCorrection = String.Empty
            StrDistrictCorection = String.Empty
            WeekCorrection2 = String.Empty
            IctKeihi = String.Empty
            StrDistrictCorection1 = String.Empty
            WeekCorrection1 = String.Empty
            WeekCorrection2 = String.Empty
            IctKeihi1 = String.Empty
            IctKeihi2 = String.Empty

            ' FirstOrChange = 1 selects the header's "First" fields and any other value selects
            ' the "Change" fields. The same choice is repeated for each later remark field.
            If _baseParameter.FirstOrChange = 1 Then
                StrAddValueCorrection = entHeader.ImageCorrectionFirst.ToString()
            Else
                StrAddValueCorrection = entHeader.ImageCorrectionChange.ToString()
            End If

            ' The image correction text is appended only when it is nonblank and the image-up rate
            ' is below 1000.
            If Len(Trim(StrAddValueCorrection)) > 0 AndAlso
            (entimageup.RateAssignment < New Decimal(1000)) Then
                StrDistrictCorection = " " & Trim(StrAddValueCorrection)
            End If

            '現場環境改善費
            entMi.Indent = 0
            entMi.Himoku1 = ""
            entMi.Himoku2 = "現場環境改善費率分"
            ' Percent column built by USNG from the image-up rate. It is cleared below when the
            ' rate exceeds 999.
            entMi.Himoku3 = USNG(5, 2, 5, ".", entimageup.RateAssignment) & " %"
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = entimageup.Costs
            ' The remark uses the image-up district correction with code "4" plus the optional
            ' correction text.
            entMi.Tekiyo = "地区補正 " & SetBlankOrZero(entimageup.DistrictCorrection, "4") & StrDistrictCorection

            '工事種別"1"且つ使用パターンが"5"のとき
            If (_baseParameter.WorkKubun) = 1 And _baseParameter.TypeNbr = "5" Then
                ' For work kind 1 with type "5", only the label changes; the amount and remark
                ' stay the same.
                entMi.Himoku2 = "ｲﾒｰｼﾞｱｯﾌﾟ率分"
            End If

            If (entimageup.RateAssignment > 999) Then
                entMi.Himoku3 = ""
            End If

            SetMitumoriDetailData(entMi, data)

            entMi.Indent = 0
            entMi.Himoku1 = ""
            ' Rate-based common temporary row. Its amount is ent3.Costs, the same value already
            ' counted in the common temporary total.
            entMi.Himoku2 = "共通仮設費率分"
            entMi.Himoku3 = ""
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = ent3.Costs

            If _baseParameter.FirstOrChange = 1 Then
                WeekCorrection = entHeader.WeekCorrectionFirst.ToString()
                StrCommonManagementCostFix = entHeader.CommonTemporaryCostsFirst.ToString()
                IctKeihi = entHeader.IctFlagFirst.ToString()
            Else
                WeekCorrection = entHeader.WeekCorrectionChange.ToString()
                StrCommonManagementCostFix = entHeader.CommonTemporaryCostsChange.ToString()
                IctKeihi = entHeader.IctFlagChange.ToString()
            End If

            '週休二日補正
            If (WeekCorrection <> "0") Then
                ' Week correction fragment: the code's name from GetName plus entHeader(3) in
                ' "#.00". A factor of 1.02 prints "*1.02", and 0.95 prints "*.95" because "#"
                ' drops the leading zero. The site management row uses entHeader(4) instead.
                WeekCorrection1 = (" " & Evdadex.Common.WeeklyHolidayCorrectionCodes.GetName(WeekCorrection) &
                    "*" & entHeader(3).ToString("#.00") & "")
            End If

            If (IctKeihi <> "0") Then
                ' The ICT fragment uses KeihiRitsuIct(1) here and KeihiRitsuIct(2) on the site
                ' management row.
                IctKeihi1 = " ICT*" & entHeader.KeihiRitsuIct(1).ToString("#.00")
            End If

            If Len(Trim(StrCommonManagementCostFix)) > 0 AndAlso (ent3.RateAssignment < New Decimal(1000)) Then
                StrDistrictCorection1 = " " & Trim(StrCommonManagementCostFix)
            End If

            ' "{0}" is left as a placeholder and is filled below with "+" or "*" once the work
            ' kind and type are checked.
            entMi.Tekiyo = "地区補正{0}" & SetBlankOrZero(ent3.DistrictCorrection, "1").ToString() & IctKeihi1 & WeekCorrection1 & StrDistrictCorection1

            ' With a rate of 1000 or more, Himoku3 keeps the empty string set for this row.
            If (ent3.RateAssignment < New Decimal(1000)) Then
                entMi.Himoku3 = USNG(5, 2, 5, ".", ent3.RateAssignment) & " %"
            End If

            '工事種別"1"且つ使用パターンが"5"のとき
            If (_baseParameter.WorkKubun) = 1 And _baseParameter.TypeNbr = "5" Then
                ' "+" applies only to work kind 1 with type "5"; every other case gets "*".
                entMi.Tekiyo = String.Format(entMi.Tekiyo, "+")
            Else
                entMi.Tekiyo = String.Format(entMi.Tekiyo, "*")
            End If

            SetMitumoriDetailData(entMi, data)

            '純工事費
            Dim JyunkojiHi = KoujihiKeisan + KyotsuKasetsuhiKei

            ' The net works cost above is direct works plus the common temporary total, for
            ' example 10,000,000 + 1,650,000 = 11,650,000. It becomes an input to the site
            ' management target.
            entMi.Indent = 0
            entMi.Himoku1 = "純工事費"
            entMi.Himoku2 = ""
            entMi.Himoku3 = ""
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = JyunkojiHi
            entMi.Tekiyo = ""

            SetMitumoriDetailData(entMi, data)


            '現場管理費
            Dim ent5 = New DocumentPrintEntity()

            ent5.FirstOrChange = 1

            ' The site management target depends on the work kind, the disposal target, the net
            ' works cost and both tables. Code "2" then sets ent5.Costs.
            ent5.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_baseParameter.WorkKubun, ent2.TargetAmountForMoney, JyunkojiHi, ChangedHimokutable, ChangedHimokutableKoumoku, Nothing)
            ent5.TargetAmountForRate = ent5.TargetAmountForMoney
            ent5.HimokuV1 = ent5.TargetAmountForMoney.ToString("#,0")
            ent5.HimokuV2 = ent2.TargetAmountForMoney
            CommonDocumentPrint.CalcExpenseRatio(entHeader, ent5, "2", ent5.TargetAmountForRate, 0)

            '現場管理費
            Dim StrSiteManagementCostFix As String
            Dim SummerCorrection As String
            StrSiteManagementCostFix = String.Empty
            StrAddValueCorrection = String.Empty
            SummerCorrection = String.Empty

            If _baseParameter.FirstOrChange = 1 Then
                StrSiteManagementCostFix = entHeader.SiteManagementCosts.ToString
                SummerCorrection = entHeader.HotsummerRateFirst.ToString
            Else
                StrSiteManagementCostFix = entHeader.SiteManagementCostsChange.ToString
                SummerCorrection = entHeader.HotsummerRateChange.ToString
            End If

            '週休二日補正
            If (WeekCorrection <> "0") Then
                WeekCorrection2 = (" " & Evdadex.Common.WeeklyHolidayCorrectionCodes.GetName(WeekCorrection) &
                    "*" & entHeader(4).ToString("#.00") & "")
            End If

            If IctKeihi <> "0" Then
                IctKeihi2 = " ICT*" & entHeader.KeihiRitsuIct(2).ToString("#.00")
            End If

            ' 真夏補正
            If Len(Trim(SummerCorrection)) > 0 Then
                ' The summer fragment is built only when the header value is nonblank; the value
                ' is inserted as text after "真夏+".
                SummerCorrection = " 真夏+" & SummerCorrection
            End If

            entMi.Indent = 0
            entMi.Himoku1 = "現場管理費"
            entMi.Himoku2 = ""
            entMi.Himoku3 = ""
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = ent5.Costs
            entMi.Tekiyo = ""

            If ent5.RateAssignment < New Decimal(1000) Then
                entMi.Himoku3 = USNG(5, 2, 5, ".", ent5.RateAssignment) & " %"
            End If

            ' Same placeholder pattern as the common temporary row, with the ICT(2), week(4) and
            ' summer fragments.
            entMi.Tekiyo = "地区補正{0}" & SetBlankOrZero(ent5.DistrictCorrection, "2").ToString() & IctKeihi2 & WeekCorrection2 & SummerCorrection
            ' A nonzero season correction is appended as "時期補正 +<value>%" before the operator is
            ' substituted.
            If (entHeader.JikiHosei.ToString() <> "0") Then
                entMi.Tekiyo = entMi.Tekiyo & " 時期補正 +" & entHeader.JikiHosei & "%"
            End If

            '工事種別"1"且つ使用パターンが"5"のとき
            If (_baseParameter.WorkKubun) = 1 And _baseParameter.TypeNbr = "5" Then
                entMi.Tekiyo = String.Format(entMi.Tekiyo, "+")
            Else
                entMi.Tekiyo = String.Format(entMi.Tekiyo, "*")
            End If

            ' The fixed site management text is appended after String.Format has run, so its
            ' contents are never parsed as format items.
            If Len(Trim(StrSiteManagementCostFix)) > 0 Then
                entMi.Tekiyo += StrSiteManagementCostFix
            End If
            SetMitumoriDetailData(entMi, data)

            '工事原価
            Dim KoujiGenkaSyokei = JyunkojiHi + ent5.Costs

            ' The works cost above is net works cost plus site management Costs; both the general
            ' management target and the pre-adjustment total build on it.
            entMi.Indent = 0
            entMi.Himoku1 = "工事原価"
            entMi.Himoku2 = ""
            entMi.Himoku3 = ""
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = KoujiGenkaSyokei
            entMi.Tekiyo = ""

            SetMitumoriDetailData(entMi, data)

            '一般管理費
            Dim ent6 = New DocumentPrintEntity()

            ent6.FirstOrChange = 1

            ' The general management target comes from the works cost, both tables and the
            ' disposal target. Code "3" then sets ent6.Costs and RateAssignment.
            ent6.TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(KoujiGenkaSyokei,
                                                                                ChangedHimokutable,
                                                                                ChangedHimokutableKoumoku,
                                                                                ent2.TargetAmountForMoney)
            ent6.TargetAmountForRate = ent6.TargetAmountForMoney
            ent6.HimokuV1 = ent6.TargetAmountForMoney.ToString("#,0")
            ent6.HimokuV2 = ent2.TargetAmountForMoney
            CommonDocumentPrint.CalcExpenseRatio(entHeader, ent6, "3", ent6.TargetAmountForRate, 0)

            Dim Sekkeihosyokin = ""
            Dim Sekkeihosyoritu = Decimal.Zero
            ' Returns the guarantee amount. The rate and text printed on the 契約保証費 row are read
            ' back from the two variables passed in here.
            Dim Hosyohi = CommonDocumentPrint.GetHosyohi(entHeader, ent6.TargetAmountForMoney, Sekkeihosyoritu, Sekkeihosyokin, "local")


            Dim SekkeihosyohiFromIpan = Decimal.Zero
            Dim IPankanrihi = Decimal.Zero

            ' The pre-adjustment total is works cost + general management + guarantee + group 8
            ' item 00, for example 13,000,000 + 1,200,000 + 50,000 + 0 = 14,250,000. It appears
            ' only as 調整前 text on the 工事価格 row.
            Dim ShikyukaOnissyo = KoujiGenkaSyokei + ent6.Costs + Hosyohi + ChangedHimokutableKoumoku("8", "00")
            '５．ＩＰ関連経費算出（Ｕ３９一般管理費の工事原価、Ｕ４３一般管理費、Ｕ４４契約保証費、Ｕ４５一般管理
            CommonDocumentPrint.IPankanrihikeisan(entHeader,
                                              KoujiGenkaSyokei,
                                              ent6.Costs,
                                              Hosyohi,
                                              SekkeihosyohiFromIpan,
                                              IPankanrihi,
                                              0,
                                              ChangedHimokutableKoumoku("8", "00"))

            Dim SeikyuKakaku = Decimal.Zero
            ' The printed and taxed price is IPankanrihi as output by IPankanrihikeisan, not the
            ' pre-adjustment total. Likewise, the general management row prints
            ' SekkeihosyohiFromIpan, not ent6.Costs.
            SeikyuKakaku = IPankanrihi


            Dim CommonKanriHiHosei = String.Empty
            Dim CommonKanriHiHosei1 = String.Empty


            If _baseParameter.FirstOrChange = 1 Then
                CommonKanriHiHosei = entHeader.GeneralManagementCosts.ToString()
            Else
                CommonKanriHiHosei = entHeader.GeneralManagementCostsChange.ToString()
            End If

            If Len(Trim(CommonKanriHiHosei)) > 0 Then
                ' Shows the unadjusted general management cost rounded by "#,##0", so 1,234,567.8
                ' prints "1,234,568", followed by the header's adjustment text when present.
                CommonKanriHiHosei1 = "調整前 " & Format(ent6.Costs, "#,##0") & " " & Trim(CommonKanriHiHosei)
            Else
                CommonKanriHiHosei1 = "調整前 " & Format(ent6.Costs, "#,##0")
            End If

            '一般管理費
            entMi.Indent = 0
            entMi.Himoku1 = "一般管理費"
            ' The prepayment rate goes in Himoku2. Himoku3 starts as a single space and gets the
            ' percent text only when the rate is below 1000.
            entMi.Himoku2 = "前払金率 " & entHeader.BeforPayRate.ToString() & " %"
            entMi.Himoku3 = " "
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = SekkeihosyohiFromIpan
            entMi.Tekiyo = CommonKanriHiHosei1

            If ent6.RateAssignment < New Decimal(1000) Then
                entMi.Himoku3 = USNG(5, 2, 5, ".", ent6.RateAssignment) & " %"
            End If

            SetMitumoriDetailData(entMi, data)

            entMi.Indent = 0
            entMi.Himoku1 = "契約保証費"
            entMi.Himoku2 = Sekkeihosyokin
            entMi.Himoku3 = USNG(5, 2, 5, ".", Sekkeihosyoritu) & " %"
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = Hosyohi
            entMi.Tekiyo = ""

            SetMitumoriDetailData(entMi, data)

            ' This row is printed only when group 8 item 00 is nonzero. Under Option Strict Off,
            ' the first character of OrderOrgan is compared with 0 numerically: "0" gives 業務委託料,
            ' and any other digit gives 一括計上価格.
            If (ChangedHimokutableKoumoku("8", "00")) <> 0 Then
                entMi.Indent = 0
                If entHeader.OrderOrgan.ToString().Substring(0, 1) = 0 Then
                    entMi.Himoku1 = "業務委託料"
                Else
                    entMi.Himoku1 = "一括計上価格"
                End If
                entMi.Himoku2 = ""
                entMi.Himoku3 = ""
                entMi.Volume = "1"
                entMi.Tani = "式"
                entMi.Kingaku = ChangedHimokutableKoumoku("8", "00")
                entMi.Tekiyo = ""

                SetMitumoriDetailData(entMi, data)
            End If

            ' Holds the header's adjustment text for the 工事価格 remark, taken from the First or
            ' Change field in the same way as above.
            Dim ConstractionCosts = String.Empty '工事原価切捨て額調整　千円単位

            If _baseParameter.FirstOrChange = 1 Then
                ConstractionCosts = entHeader.ConstractionCostsFirst.ToString()
            Else
                ConstractionCosts = entHeader.ConstractionCostsChange.ToString
            End If
            '工事価格
            entMi.Indent = 0
            entMi.Himoku1 = "工事価格"
            entMi.Himoku2 = ""
            entMi.Himoku3 = ""
            entMi.Volume = "1"
            entMi.Tani = "式"
            ' The row amount is the IP-derived price, while the remark beside it shows the
            ' pre-adjustment total.
            entMi.Kingaku = SeikyuKakaku

            If Len(Trim(ConstractionCosts)) > 0 Then
                entMi.Tekiyo = "調整前 " & Format(ShikyukaOnissyo, "#,##0") & " " & Trim(ConstractionCosts)
            Else
                entMi.Tekiyo = "調整前 " & Format(ShikyukaOnissyo, "#,##0")
            End If

            SetMitumoriDetailData(entMi, data)

            '消費税
            Dim ShohiZei = OriginalFunctions.TC(SeikyuKakaku * CDec(Trim(entHeader.ShohiZei.ToString)) / 100, 1)

            ' The tax above is price × header rate / 100, for example 14,000,000 × 10 / 100 =
            ' 1,400,000 before OriginalFunctions.TC is applied. The rate string is trimmed and
            ' parsed with CDec, both here and for the percent column.
            entMi.Indent = 0
            entMi.Himoku1 = "消費税"
            entMi.Himoku2 = ""
            entMi.Himoku3 = USNG(5, 2, 5, ".", CDec(Trim(entHeader.ShohiZei.ToString))) & " %"
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = ShohiZei
            entMi.Tekiyo = ""

            SetMitumoriDetailData(entMi, data)

            '請負工事費
            Dim UkeOi = SeikyuKakaku + ShohiZei

            ' The contract amount is price plus tax, for example 14,000,000 + 1,400,000 =
            ' 15,400,000. It is the last row appended.
            entMi.Indent = 0
            entMi.Himoku1 = "請負工事費"
            entMi.Himoku2 = ""
            entMi.Himoku3 = ""
            entMi.Volume = "1"
            entMi.Tani = "式"
            entMi.Kingaku = UkeOi
            entMi.Tekiyo = ""

            SetMitumoriDetailData(entMi, data)

        Catch exp As DbException
            ' A bare Throw rethrows after logging and keeps the original stack trace for the
            ' caller.
            Logger.WriteError(exp)
            Throw
        End Try

    End Sub

#End Region

End Class
End Namespace
