' Appends the summary section of the normal-type breakdown sheet to data. The rows of the
' KK_DETAILS table are first copied in with new numbers, a higher work-type number and, for most
' rows, a deeper indent. After that, one fixed-format row per cost level is written through
' SetUchiwakeDetailData, each with an initial amount (fields ending in 1) and a change amount
' (fields ending in 2). The levels are chained so that each result feeds the next: image-up and
' common temporary rate costs, the common temporary total, net construction cost, site management,
' construction cost, general management, construction price, consumption tax and grand total.
' Rate-based amounts come from CommonDocumentPrint, which takes a target amount and fills Costs
' and RateAssignment on a DocumentPrintEntity. When _entHeader.FirstOrChange is 1, the change-side
' rate calculations are skipped and their amounts are set to zero.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Utilities
Imports Evdadex.Operation

Namespace Utility
    Partial Public Class PrintGeneralReport

        '*---------------------------------------------------------------------------------------
        '* 概要        : 内訳書作成関数（スプレッドシート）【表紙２】/【表紙２】
        '* 機能説明    : 内訳書（製造原価（見積時）用）...【表紙２】
        '* 引数        : data：印字用データテーブル
        '*             : entHeader：明細書ヘッダー情報エンティティ
        '* 戻り値      /　　　　　　：なし
        '* 備考        : 
        '*---------------------------------------------------------------------------------------
        Private Sub MakeUchiwakeDataNormalIndustrialSpecies(ByRef data As DataTable _
                                                                     , entHeader As Entities.DocumentPrintEntity)

            ' Only DbException is caught here. Any other exception, such as a failed numeric
            ' conversion of a header value, leaves the method without being logged, and rows
            ' already imported into data stay there.
            Try

                ' Numbering starts three past the direct-construction row count, so the first
                ' copied row gets _directConstructionDataCnt + 4. The numbers + 2 and + 3 stay
                ' free for the common temporary total and the itemised common temporary row, which
                ' are written later with those fixed numbers.
                Dim cnt As Integer = _directConstructionDataCnt + 3

                ' One entity is reused for every summary row. Each block below reassigns all
                ' seventeen printed fields before calling SetUchiwakeDetailData, so a field added
                ' later must be set in every block or it carries the previous row's value.
                Dim ConstructionEntity As New Evdadex.DocumentPrint.Entities.ConstructionDetailEntity
                Dim row As DataRow

                ' KK_DETAILS is read from the class-level reportData dataset. An empty table adds
                ' no detail rows, and the summary numbering then starts at
                ' _directConstructionDataCnt + 4.
                For Each sourceRow As DataRow In reportData.Tables("KK_DETAILS").Rows
                    row = data.NewRow
                    row = sourceRow
                    'Nbrは下で採番してキレイに並べる
                    cnt = cnt + 1
                    ' After the loop, cnt holds the Nbr of the last copied row, and every summary
                    ' row that advances cnt continues from it.
                    row("Nbr") = cnt
                    ' The work-type number is raised by one after Int drops any fraction, so a
                    ' stored KousyuNbr of 2 becomes 3.
                    row("KousyuNbr") = Int(sourceRow("KousyuNbr").ToString) + 1
                    ' Only rows shallower than indent 6 are shifted by two, so 3 becomes 5 and 5
                    ' becomes 7. A row at 6 or deeper keeps its indent.
                    If CDbl(sourceRow("Indent").ToString) < 6 Then
                        row("Indent") = Int(sourceRow("Indent").ToString) + 2
                    End If
                    ' ImportRow copies the row's values, including the renumbered fields, into
                    ' data as a new row.
                    data.ImportRow(row)
                Next

                ' Objects ending in 1 hold the initial (当初) amounts and objects ending in 2 hold
                ' the change (最終) amounts. The same pairing runs through every variable below.
                Dim UchiwakeDirect1 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity     '直接工事費１
                Dim UchiwakeDirect2 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity     '直接工事費２

                ' The direct target comes from CulcCommonTempExDisposal over the work type and the
                ' first-column cost tables. It is both an input to the disposal calculation below
                ' and part of the common temporary rate base.
                UchiwakeDirect1.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_entHeader.WorkKubun, _directConstructionCosts1, _commonTemporaryConstruction1)

                ' In initial mode there is no change column to compute, so the second target is
                ' fixed at zero and the change-side calculations that depend on it are skipped.
                If _entHeader.FirstOrChange = 1 Then
                    UchiwakeDirect2.TargetAmountForMoney = 0
                Else
                    UchiwakeDirect2.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_entHeader.WorkKubun, _directConstructionCosts2, _commonTemporaryConstruction2)
                End If

                Dim UchiwakeGenba1 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()  '共通仮設費（率）
                ' OrderOrgan is set before the entity is passed to CalcDisposalCosts, and the
                ' returned amount becomes this entity's target. That disposal target is added to
                ' the rate base below and again to the general management target later.
                UchiwakeGenba1.OrderOrgan = _entHeader.OrderOrgan   '発注機関設定
                UchiwakeGenba1.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(UchiwakeGenba1, _directConstructionCosts1, _commonTemporaryConstruction1, UchiwakeDirect1.TargetAmountForMoney)
                Dim UchiwakeGenba2 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()  '共通仮設費（率）
                If _entHeader.FirstOrChange = 1 Then
                    UchiwakeGenba2.TargetAmountForMoney = 0
                Else
                    UchiwakeGenba2.OrderOrgan = _entHeader.OrderOrgan
                    ' The change disposal amount uses the second cost tables and the second direct
                    ' target, and it is computed only outside initial mode.
                    UchiwakeGenba2.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(UchiwakeGenba2, _directConstructionCosts2, _commonTemporaryConstruction2, UchiwakeDirect2.TargetAmountForMoney)
                End If

                ' These two entities carry the common temporary rate (率計上) cost. Their Costs are
                ' printed and summed into the common temporary total, and RateAssignment of the
                ' first drives the annotation check further down.
                Dim UchiwakeGenba1R As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()  '共通仮設費（率）
                Dim UchiwakeGenba2R As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()  '共通仮設費（率）

                '********* 4.4.3 計上折率・共通仮設費積上げ分の集計***************

                '常に定率

                UchiwakeGenba1R.FirstOrChange = 1
                ' Both rate entities carry FirstOrChange 1 whatever the header mode is. The header
                ' mode is checked separately to decide whether the second one is calculated at
                ' all.
                UchiwakeGenba2R.FirstOrChange = 1

                ' The rate base is the direct target plus the disposal amount, for example
                ' 10,000,000 + 500,000 = 10,500,000. It is copied to TargetAmountForRate, and
                ' CalcExpenseRatio, called with kind "1" and a last argument of 0, produces the
                ' Costs read later.
                UchiwakeGenba1R.TargetAmountForMoney = UchiwakeDirect1.TargetAmountForMoney + UchiwakeGenba1.TargetAmountForMoney
                UchiwakeGenba1R.TargetAmountForRate = UchiwakeGenba1R.TargetAmountForMoney
                CommonDocumentPrint.CalcExpenseRatio(entHeader, UchiwakeGenba1R, "1", UchiwakeGenba1R.TargetAmountForRate, 0)

                ' In initial mode only Costs is zeroed, because Costs is the only value of the
                ' second rate entity that is read afterwards.
                If _entHeader.FirstOrChange = 1 Then
                    UchiwakeGenba2R.Costs = 0
                Else
                    UchiwakeGenba2R.TargetAmountForMoney = UchiwakeDirect2.TargetAmountForMoney + UchiwakeGenba2.TargetAmountForMoney
                    UchiwakeGenba2R.TargetAmountForRate = UchiwakeGenba2R.TargetAmountForMoney
                    CommonDocumentPrint.CalcExpenseRatio(entHeader, UchiwakeGenba2R, "1", UchiwakeGenba2R.TargetAmountForRate, 0)
                End If

                ' These entities carry the image-up rate cost. Work type, sheet type and ordering
                ' body are copied from the header as strings before the entities are passed to
                ' CalcImageUpCostsTargetAmount.
                Dim UchiwakeTeiritsu1 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()
                Dim UchiwakeTeiritsu2 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()

                UchiwakeTeiritsu1.WorkKubun = entHeader.WorkKubun.ToString()            '工事区分
                UchiwakeTeiritsu1.TypeNbr = entHeader.TypeNbr.ToString()                '内訳書種別
                UchiwakeTeiritsu1.OrderOrgan = entHeader.OrderOrgan.ToString()          '発注機関名
                UchiwakeTeiritsu1.FirstOrChange = 1                                     '当初or最終区分
                UchiwakeTeiritsu2.WorkKubun = entHeader.WorkKubun.ToString()            '工事区分
                UchiwakeTeiritsu2.TypeNbr = entHeader.TypeNbr.ToString()                '内訳書種別
                UchiwakeTeiritsu2.OrderOrgan = entHeader.OrderOrgan.ToString()          '発注機関名
                UchiwakeTeiritsu2.FirstOrChange = 1                                     '当初or最終区分

                ' The image-up cost is calculated only when the header's ImageUp parses to an
                ' integer above zero. Otherwise both entities keep the Costs they were created
                ' with, and that value still flows into the image-up row and the common temporary
                ' total.
                If (Parse.ToInteger(entHeader.ImageUp, False) > Parse.ToInteger("0", False)) Then
                    ' The image-up target comes from the first-column cost tables, and kind "4" is
                    ' the rate code this method uses for the image-up cost.
                    UchiwakeTeiritsu1.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(UchiwakeTeiritsu1, _directConstructionCosts1, _commonTemporaryConstruction1)
                    UchiwakeTeiritsu1.TargetAmountForRate = UchiwakeTeiritsu1.TargetAmountForMoney

                    '計上率による経費の計算
                    CommonDocumentPrint.CalcExpenseRatio(entHeader, UchiwakeTeiritsu1, "4", UchiwakeTeiritsu1.TargetAmountForRate, 0)

                    ' The change image-up cost is zeroed in initial mode and calculated from the
                    ' second cost tables otherwise.
                    If _entHeader.FirstOrChange = 1 Then
                        '当初
                        UchiwakeTeiritsu2.Costs = 0
                    Else
                        UchiwakeTeiritsu2.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(UchiwakeTeiritsu2, _directConstructionCosts2, _commonTemporaryConstruction2)
                        UchiwakeTeiritsu2.TargetAmountForRate = UchiwakeTeiritsu2.TargetAmountForMoney

                        '計上率による経費の計算
                        CommonDocumentPrint.CalcExpenseRatio(entHeader, UchiwakeTeiritsu2, "4", UchiwakeTeiritsu2.TargetAmountForRate, 0)
                    End If
                End If

                ' strSpace collects the annotation text chosen by the checks below, and each later
                ' check that passes replaces the earlier value.
                Dim strSpace As String = String.Empty

                'イメージアップ補正1(当初)
                Dim strIMAGEUP_HOSEI1 As String = entHeader.ImageCorrectionFirst.ToString   '品数*イメージアップ補正（当初）
                ' Non-blank correction text is taken, trimmed and prefixed with a space, only when
                ' the image-up rate assignment is below 1000. Blank text or a rate of 1000 or more
                ' leaves strSpace as it was.
                If Len(Trim(strIMAGEUP_HOSEI1)) > 0 Then
                    If UchiwakeTeiritsu1.RateAssignment < 1000 Then
                        strSpace = " " & Trim(strIMAGEUP_HOSEI1)
                        ''特記仕様書掲載マーク[*]
                    Else
                        ''省略マーク[・・・]
                    End If
                Else
                    ''未記載
                End If

                'イメージアップ補正2(最終)
                Dim strIMAGEUP_HOSEI2 As String = String.Empty
                ' The change correction text is read only outside initial mode. A non-blank value
                ' replaces the initial result under the same below-1000 rule, tested against the
                ' second image-up entity.
                If _entHeader.FirstOrChange <> 1 Then

                    strIMAGEUP_HOSEI2 = entHeader.ImageCorrectionChange.ToString   '品数*イメージアップ補正（最終）

                    If Len(Trim(strIMAGEUP_HOSEI2)) > 0 Then
                        If UchiwakeTeiritsu2.RateAssignment < 1000 Then
                            strSpace = " " & Trim(strIMAGEUP_HOSEI2)        '＊マーク
                        Else
                            '省略マーク
                        End If
                    Else
                        '未記載
                    End If
                End If

                ' This is the image-up row. Indent 3 puts it one level below the indent-2 common
                ' temporary rows, its Nbr continues from the last copied detail row, and KousyuNbr
                ' 9 is shared by every summary row in this method.
                cnt = cnt + 1
                ConstructionEntity.Indent = 3
                ConstructionEntity.Nbr = cnt
                ConstructionEntity.KousyuNbr = 9
                '2015.10.14 イメージアップ改修完了のため
                If _entHeader.WorkKubun = 4 Or _entHeader.TypeNbr = "5" Then
                    ConstructionEntity.Himoku1 = "イメージアップ（率計上）"
                Else
                    ConstructionEntity.Himoku1 = "現場環境改善費（率計上）"
                End If
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ConstructionEntity.Kingaku1 = UchiwakeTeiritsu1.Costs
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ' The change amount passes through SetChangeItem, as it does in every summary row,
                ' while the initial amount is written as it stands.
                ConstructionEntity.Kingaku2 = SetChangeItem(UchiwakeTeiritsu2.Costs)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)

                Dim SumCommonTemp1 As Decimal
                Dim SumCommonTemp2 As Decimal
                Dim SumConstructionCosts1 As Decimal
                Dim SumConstructionCosts2 As Decimal

                ' The console output here and further down only traces the calculation and does
                ' not affect the rows.
                Console.WriteLine("内訳書（通常）/共通仮設費積上げ分書き込み")

                '共通仮設費積上げ分

                SumCommonTemp1 = _commonTemporaryConstruction1("E", "00") + _commonTemporaryConstruction1("F", "00")
                ' The itemised common temporary amount sums the E and F tables at key "00" for
                ' each column, for example 300,000 + 200,000 = 500,000.
                SumCommonTemp2 = _commonTemporaryConstruction2("E", "00") + _commonTemporaryConstruction2("F", "00")

                ' This row is written only if either column's sum is non-zero. It takes the
                ' reserved number _directConstructionDataCnt + 3 and does not advance cnt, so the
                ' rows that follow keep their sequence.
                If Not SumCommonTemp1 = 0 OrElse Not SumCommonTemp2 = 0 Then
                    ConstructionEntity.Indent = 2
                    ConstructionEntity.Nbr = _directConstructionDataCnt + 3
                    ConstructionEntity.KousyuNbr = 9
                    ConstructionEntity.Himoku1 = "共通仮設費"
                    ConstructionEntity.Himoku2 = ""
                    ConstructionEntity.Himoku3 = ""
                    ConstructionEntity.Volume1 = 1
                    ConstructionEntity.Tani = "式"
                    ConstructionEntity.Tanka1 = ""
                    ConstructionEntity.Kingaku1 = SumCommonTemp1
                    ConstructionEntity.Volume2 = ""
                    ConstructionEntity.Tanka2 = ""
                    ConstructionEntity.Kingaku2 = SetChangeItem(SumCommonTemp2)
                    ConstructionEntity.KeihiKbn = ""
                    ConstructionEntity.Tekiyo1 = ""
                    ConstructionEntity.Tekiyo2 = ""
                    ConstructionEntity.Tekiyo3 = ""

                    SetUchiwakeDetailData(ConstructionEntity, data)

                End If

                'スライド補正1(当初)
                Dim strKANRI_HI1 As String = String.Empty
                Dim strKANRI_HI2 As String = String.Empty
                Dim strKANRI_HI As String = String.Empty

                ' The correction and cost texts come from the initial header fields in initial
                ' mode and from the change fields otherwise. Only strKANRI_HI feeds the annotation
                ' check below.
                If _entHeader.FirstOrChange = 1 Then
                    strKANRI_HI1 = entHeader.WeekCorrectionFirst.ToString
                    strKANRI_HI = entHeader.CommonTemporaryCostsFirst.ToString
                Else
                    strKANRI_HI1 = entHeader.WeekCorrectionChange.ToString
                    strKANRI_HI = entHeader.CommonTemporaryCostsChange.ToString
                End If

                If strKANRI_HI1 = "0" Then

                End If


                ' The same below-1000 rule as for the image-up text applies here, tested against
                ' the rate assignment of the first common temporary rate entity.
                If Len(Trim(strKANRI_HI)) > 0 Then
                    If UchiwakeGenba1R.RateAssignment < 1000 Then
                        strSpace = " " & Trim(strKANRI_HI)
                        ''特記仕様書掲載マーク[*]
                    Else
                        ''省略マーク[・・・]
                    End If
                Else
                    ''未記載
                End If

                ' This is the 共通仮設費（率計上） row, at indent 2 like the itemised common temporary row,
                ' printing the rate costs from kind "1".
                cnt = cnt + 1
                ConstructionEntity.Indent = 2
                ConstructionEntity.Nbr = cnt
                ConstructionEntity.KousyuNbr = 9
                ConstructionEntity.Himoku1 = "共通仮設費（率計上）"
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ConstructionEntity.Kingaku1 = UchiwakeGenba1R.Costs
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ConstructionEntity.Kingaku2 = SetChangeItem(UchiwakeGenba2R.Costs)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)

                Console.WriteLine("内訳書（通常）/共通仮設費計")

                ' The common temporary total adds the E and F tables at key "11", the common
                ' temporary rate cost and the image-up cost. For example, 2,000,000 + 300,000 +
                ' 800,000 + 100,000 = 3,200,000.
                Dim SumCommonTemps1 As Decimal = _commonTemporaryConstruction1("E", "11") + _commonTemporaryConstruction1("F", "11") + UchiwakeGenba1R.Costs + UchiwakeTeiritsu1.Costs
                Dim SumCommonTemps2 As Decimal = _commonTemporaryConstruction2("E", "11") + _commonTemporaryConstruction2("F", "11") + UchiwakeGenba2R.Costs + UchiwakeTeiritsu2.Costs

                Console.WriteLine("共通仮設費計 " & SumCommonTemps1 & " = " & _commonTemporaryConstruction1("E", "11") & " + " & _commonTemporaryConstruction1("F", "11") & " + " & UchiwakeGenba1R.Costs & " + " & UchiwakeTeiritsu1.Costs)
                Console.WriteLine("共通仮設費計 " & SumCommonTemps2 & " = " & _commonTemporaryConstruction2("E", "11") & " + " & _commonTemporaryConstruction2("F", "11") & " + " & UchiwakeGenba2R.Costs & " + " & UchiwakeTeiritsu2.Costs)

                ' The total is written at the other reserved number, _directConstructionDataCnt +
                ' 2, at indent 1, so its Nbr comes before every row numbered + 3 and up. cnt is
                ' not advanced.
                ConstructionEntity.Indent = 1
                ConstructionEntity.Nbr = _directConstructionDataCnt + 2
                ConstructionEntity.KousyuNbr = 9
                ConstructionEntity.Himoku1 = "共通仮設費"
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ConstructionEntity.Kingaku1 = SumCommonTemps1
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ConstructionEntity.Kingaku2 = SetChangeItem(SumCommonTemps2)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)

                ' Net construction cost is the direct cost table's D11 value plus the common
                ' temporary total, for example 10,000,000 + 3,200,000 = 13,200,000. D11 goes
                ' through ToString and Convert.ToDecimal, so a non-numeric value throws here.
                SumConstructionCosts1 = Convert.ToDecimal(_directConstructionCosts1("D11").ToString) + SumCommonTemps1
                SumConstructionCosts2 = Convert.ToDecimal(_directConstructionCosts2("D11").ToString) + SumCommonTemps2

                Console.WriteLine("純工事費 " & SumConstructionCosts1 & " = " & _directConstructionCosts1("D11").ToString & " + " & SumCommonTemps1)
                Console.WriteLine("純工事費 " & SumConstructionCosts2 & " = " & _directConstructionCosts2("D11").ToString & " + " & SumCommonTemps2)

                ' The 純工事費 row resumes the cnt sequence after the two rows with reserved numbers.
                cnt = cnt + 1
                ConstructionEntity.Indent = 1
                ConstructionEntity.Nbr = cnt
                ConstructionEntity.KousyuNbr = 9
                ConstructionEntity.Himoku1 = "純工事費"
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ConstructionEntity.Kingaku1 = SumConstructionCosts1
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ConstructionEntity.Kingaku2 = SetChangeItem(SumConstructionCosts2)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)

                '現場管理費
                '折率分の現場管理費を計算する
                Dim UchiwakeGenbaR1 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()

                ' Site management uses its own rate entity. Genbakanritaisyogaku derives the
                ' target from the work type, the disposal target, the net construction cost and
                ' both cost tables, and kind "2" turns that target into Costs.
                UchiwakeGenbaR1.FirstOrChange = 1
                UchiwakeGenbaR1.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_entHeader.WorkKubun _
                                                                                              , UchiwakeGenba1.TargetAmountForMoney _
                                                                                              , SumConstructionCosts1 _
                                                                                              , _directConstructionCosts1 _
                                                                                              , _commonTemporaryConstruction1 _
                                                                                              , Nothing)
                UchiwakeGenbaR1.TargetAmountForRate = UchiwakeGenbaR1.TargetAmountForMoney
                CommonDocumentPrint.CalcExpenseRatio(entHeader, UchiwakeGenbaR1, "2", UchiwakeGenbaR1.TargetAmountForRate, 0)

                Dim UchiwakeGenbaR2 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()

                UchiwakeGenbaR2.FirstOrChange = 1
                ' Initial mode zeroes the change-side site management cost. Otherwise the same
                ' calculation runs on the second-column values.
                If _entHeader.FirstOrChange = 1 Then
                    UchiwakeGenbaR2.Costs = 0
                Else
                    UchiwakeGenbaR2.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_entHeader.WorkKubun _
                                                                                                  , UchiwakeGenba2.TargetAmountForMoney _
                                                                                                  , SumConstructionCosts2 _
                                                                                                  , _directConstructionCosts2 _
                                                                                                  , _commonTemporaryConstruction2 _
                                                                                                  , Nothing)

                    UchiwakeGenbaR2.TargetAmountForRate = UchiwakeGenbaR2.TargetAmountForMoney

                    CommonDocumentPrint.CalcExpenseRatio(entHeader, UchiwakeGenbaR2, "2", UchiwakeGenbaR2.TargetAmountForRate, 0)
                End If

                Dim strKANRIHIRITSU1 As String = String.Empty
                Dim strKANRIHIRITSU2 As String = String.Empty

                ' The site management text comes from the initial or the change header field. A
                ' non-blank value with a rate assignment below 1000 replaces strSpace.
                If _entHeader.FirstOrChange = 1 Then
                    strKANRIHIRITSU1 = entHeader.SiteManagementCosts.ToString
                Else
                    strKANRIHIRITSU1 = entHeader.SiteManagementCostsChange.ToString
                End If

                If strKANRI_HI1 = "0" Then

                End If

                If Len(Trim(strKANRIHIRITSU1)) > 0 Then
                    If UchiwakeGenbaR1.RateAssignment < 1000 Then
                        strSpace = " " & Trim(strKANRIHIRITSU1)
                        ''特記仕様書掲載マーク[*]
                    Else
                        ''省略マーク[・・・]
                    End If
                Else
                    ''未記載
                End If

                ' This is the 現場管理費 row, printing the two site management costs from kind "2".
                cnt = cnt + 1
                ConstructionEntity.Indent = 1
                ConstructionEntity.Nbr = cnt
                ConstructionEntity.KousyuNbr = 9
                ConstructionEntity.Himoku1 = "現場管理費"
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ConstructionEntity.Kingaku1 = UchiwakeGenbaR1.Costs
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ConstructionEntity.Kingaku2 = SetChangeItem(UchiwakeGenbaR2.Costs)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)

                ' Construction cost adds site management to the net construction cost in each
                ' column, for example 13,200,000 + 2,000,000 = 15,200,000. It is printed, and it
                ' is also the starting point of the general management target and the construction
                ' price.
                Dim SumConstructionCostsG1 As Decimal = SumConstructionCosts1 + UchiwakeGenbaR1.Costs
                Dim SumConstructionCostsG2 As Decimal = SumConstructionCosts2 + UchiwakeGenbaR2.Costs

                Console.WriteLine("工事原価　ConstructionCosts1 = " & SumConstructionCosts1 & " + " & UchiwakeGenbaR1.Costs)
                Console.WriteLine("工事原価　ConstructionCosts2 = " & SumConstructionCosts2 & " + " & UchiwakeGenbaR2.Costs)

                cnt = cnt + 1
                ConstructionEntity.Indent = 1
                ConstructionEntity.Nbr = cnt
                ConstructionEntity.KousyuNbr = 9
                ConstructionEntity.Himoku1 = "工事原価"
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ConstructionEntity.Kingaku1 = SumConstructionCostsG1
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ConstructionEntity.Kingaku2 = SetChangeItem(SumConstructionCostsG2)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)

                '折率分の一般管理費を計算する
                Dim UchiwakeGenbaR3 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()

                ' The general management target starts from the construction cost. It subtracts D2
                ' and D6, adds D8, subtracts E6 and adds E8, subtracts F2 and F6, adds F8, and
                ' adds the disposal target. For example, 15,200,000 − 200,000 − 100,000 + 50,000 +
                ' 500,000 = 15,450,000 when the E and F terms are zero.
                UchiwakeGenbaR3.FirstOrChange = 1

                '2015/10/14
                UchiwakeGenbaR3.TargetAmountForMoney = SumConstructionCostsG1 _
                                    - _directConstructionCosts1("D2") _
                                    - _directConstructionCosts1("D6") _
                                    + _directConstructionCosts1("D8") _
                                    + (-_commonTemporaryConstruction1("E", "6") _
                                    + _commonTemporaryConstruction1("E", "8")) _
                                    + (-_commonTemporaryConstruction1("F", "2") _
                                    - _commonTemporaryConstruction1("F", "6") _
                                    + _commonTemporaryConstruction1("F", "8")) _
                                    + UchiwakeGenba1.TargetAmountForMoney

                Console.WriteLine("一般管理費の対象額（G15)＝G14-D2-D6+D8+(-E6+E8)+(-D\F2+F6+F8)+G2" _
                                  & "  " & UchiwakeGenbaR3.TargetAmountForMoney _
                                  & " = " & SumConstructionCostsG1 _
                                  & " - " & _directConstructionCosts1("D2") _
                                  & " - " & _directConstructionCosts1("D6") _
                                  & " + " & _directConstructionCosts1("D8") _
                                  & " + " & (-_commonTemporaryConstruction1("E", "6") _
                                              & " + " & _commonTemporaryConstruction1("E", "8")) _
                                  & "  + " & (-_commonTemporaryConstruction1("F", "2") _
                                              & " - " & _commonTemporaryConstruction1("F", "6") _
                                              & " + " & _commonTemporaryConstruction1("F", "8")) _
                                  & " + " & UchiwakeGenba1.TargetAmountForMoney)


                UchiwakeGenbaR3.TargetAmountForRate = UchiwakeGenbaR3.TargetAmountForMoney

                ' Kind "3" is the rate code this method uses for general management. The resulting
                ' Costs go to IPankanrihikeisan and to the 調整前 fallback text.
                CommonDocumentPrint.CalcExpenseRatio(entHeader, UchiwakeGenbaR3, "3", UchiwakeGenbaR3.TargetAmountForRate, 0)

                Dim UchiwakeGenbaR4 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity()

                UchiwakeGenbaR4.FirstOrChange = 1

                Dim strIppanKanrihi As String = ""
                Dim decKoujiSokutei As Decimal = Decimal.Zero

                ' GetHosyohi returns an amount, kept in iHosyoDai, based on the general management
                ' target. decKoujiSokutei and strIppanKanrihi are passed in with their initial
                ' values and are not read again in this method.
                Dim iHosyoDai As Decimal = CommonDocumentPrint.GetHosyohi(entHeader, UchiwakeGenbaR3.TargetAmountForMoney, _
                                 decKoujiSokutei, strIppanKanrihi, "local")

                ' iKojiHosy and iUchiHosy start at zero and are passed to IPankanrihikeisan
                ' together with the construction cost, the rate cost and iHosyoDai. iKojiHosy is
                ' the value that later enters the construction price and the 一般管理費等 row.
                Dim iKojiHosy As Decimal = Decimal.Zero
                Dim iUchiHosy As Decimal = Decimal.Zero

                '率計上一般管理費と法定福利費の振分け計算　＊率(2015/10/01)
                CommonDocumentPrint.IPankanrihikeisan(entHeader, SumConstructionCostsG1, UchiwakeGenbaR3.Costs, iHosyoDai, iKojiHosy, iUchiHosy, Decimal.Zero, Decimal.Zero)

                Dim strIppanKanrihi2 As String = ""
                Dim decKoujiSokutei2 As Decimal = Decimal.Zero

                Dim iHosyoDai2 As Decimal = Decimal.Zero
                Dim iKojiHosy2 As Decimal = Decimal.Zero
                Dim iUchiHosy2 As Decimal = Decimal.Zero

                ' Initial mode leaves all change-side general management amounts at zero.
                ' Otherwise the second column repeats the target formula, the rate, GetHosyohi and
                ' IPankanrihikeisan with its own variables.
                If _entHeader.FirstOrChange = 1 Then
                    iHosyoDai2 = 0
                    iKojiHosy2 = 0
                    iUchiHosy2 = 0
                Else
                    ' This is the same target formula as the first column, applied to the second
                    ' cost tables and the second disposal target.
                    UchiwakeGenbaR4.TargetAmountForMoney = SumConstructionCostsG2 _
                                    - _directConstructionCosts2("D2") _
                                    - _directConstructionCosts2("D6") _
                                    + _directConstructionCosts2("D8") _
                                    + (-_commonTemporaryConstruction2("E", "6") _
                                    + _commonTemporaryConstruction2("E", "8")) _
                                    + (-_commonTemporaryConstruction2("F", "2") _
                                    - _commonTemporaryConstruction2("F", "6") _
                                    + _commonTemporaryConstruction2("F", "8")) _
                                    + UchiwakeGenba2.TargetAmountForMoney

                    UchiwakeGenbaR4.TargetAmountForRate = UchiwakeGenbaR4.TargetAmountForMoney

                    CommonDocumentPrint.CalcExpenseRatio(entHeader, UchiwakeGenbaR4, "3", UchiwakeGenbaR4.TargetAmountForRate, 0)

                    iHosyoDai2 = CommonDocumentPrint.GetHosyohi(entHeader, UchiwakeGenbaR4.TargetAmountForMoney, decKoujiSokutei2, strIppanKanrihi2, "local")

                    CommonDocumentPrint.IPankanrihikeisan(entHeader, SumConstructionCostsG2, UchiwakeGenbaR4.Costs, iHosyoDai2, iKojiHosy2, iUchiHosy2, Decimal.Zero, Decimal.Zero)
                End If

                '2015/10/14
                Dim SumConstructionCostsPrice1 As Decimal = 0
                Dim SumConstructionCostsPrice2 As Decimal = 0

                ' Construction price adds to the construction cost the iKojiHosy share, iHosyoDai
                ' and the bulk amount at table key "8","00", for example 15,200,000 + 1,500,000 +
                ' 100,000 + 0 = 16,800,000. The first column uses the same formula in both
                ' branches, and the second column is computed only outside initial mode.
                If _entHeader.FirstOrChange = 1 Then
                    '2015/10/14
                    '修正を実施ここは最後の正しい計算式
                    SumConstructionCostsPrice1 = SumConstructionCostsG1 + iKojiHosy + iHosyoDai + _commonTemporaryConstruction1("8", "00")
                Else
                    '2015/10/14
                    '修正を実施ここは最後の正しい計算式
                    SumConstructionCostsPrice1 = SumConstructionCostsG1 + iKojiHosy + iHosyoDai + _commonTemporaryConstruction1("8", "00")
                    SumConstructionCostsPrice2 = SumConstructionCostsG2 + iKojiHosy2 + iHosyoDai2 + _commonTemporaryConstruction2("8", "00")
                End If

                ' For work type 3 the price is truncated with TC, and iKojiHosy is recomputed as
                ' the remainder so the parts still add up to the truncated price. For example, if
                ' truncation removes 567 from the price, iKojiHosy drops by 567. In initial mode
                ' the first column is truncated; otherwise only the second column is.
                If entHeader.WorkKubun = 3 Then
                    If _entHeader.FirstOrChange = 1 Then
                        '切り捨て
                        SumConstructionCostsPrice1 = OriginalFunctions.TC(SumConstructionCostsPrice1, -3)
                        iKojiHosy = SumConstructionCostsPrice1 - SumConstructionCostsG1 - iHosyoDai - _commonTemporaryConstruction1("8", "00")
                    Else
                        '切り捨て
                        SumConstructionCostsPrice2 = OriginalFunctions.TC(SumConstructionCostsPrice2, -3)
                        iKojiHosy2 = SumConstructionCostsPrice2 - SumConstructionCostsG2 - iHosyoDai2 - _commonTemporaryConstruction2("8", "00")
                    End If
                End If

                ' The general management text comes from the header. When it is blank, it falls
                ' back to 調整前 followed by the rate cost with thousands separators, so 1234567
                ' gives 調整前 1,234,567. The change check runs after the initial one, so its result
                ' is the one left in strSpace2.
                Dim strGeneralManegement1 As String = String.Empty
                Dim strGeneralManegement2 As String = String.Empty

                strGeneralManegement1 = entHeader.GeneralManagementCosts.ToString
                strGeneralManegement2 = entHeader.GeneralManagementCostsChange.ToString

                Dim strSpace2 As String = String.Empty

                If Len(Trim(strGeneralManegement1)) > 0 Then
                    strSpace2 = Trim(strGeneralManegement1)             '特記仕様書掲載マーク[*]
                Else
                    strSpace2 = "調整前 " & Format(UchiwakeGenbaR3.Costs, "#,##0")   '省略マーク[・・・]
                End If

                If Len(Trim(strGeneralManegement2)) > 0 Then
                    strSpace2 = Trim(strGeneralManegement2)             '特記仕様書掲載マーク[*]
                Else
                    strSpace2 = "調整前 " & Format(UchiwakeGenbaR4.Costs, "#,##0")   '省略マーク[・・・]
                End If

                cnt = cnt + 1
                ConstructionEntity.Indent = 1
                ConstructionEntity.Nbr = cnt
                ConstructionEntity.KousyuNbr = 9
                'Himoku1はTeiritsuChangePageFOB.xlt V43確認中
                ConstructionEntity.Himoku1 = "一般管理費等"  '一般管理費
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ' The 一般管理費等 amount is iKojiHosy plus iHosyoDai. As a result, construction cost
                ' plus this amount plus the bulk amount equals the construction price row,
                ' including after the work type 3 truncation.
                ConstructionEntity.Kingaku1 = iKojiHosy + iHosyoDai
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ConstructionEntity.Kingaku2 = SetChangeItem(iKojiHosy2 + iHosyoDai2)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)

                ' The bulk amount row is added only when key "8","00" is non-zero in either
                ' column. Its label is 業務委託料 when the first character of OrderOrgan compares equal
                ' to 0 and 一括計上価格 otherwise; the comparison of a string with a number relies on
                ' Option Strict Off.
                If _commonTemporaryConstruction1("8", "00") <> 0 OrElse _commonTemporaryConstruction2("8", "00") <> 0 Then
                    cnt = cnt + 1
                    ConstructionEntity.Indent = 1
                    ConstructionEntity.Nbr = cnt
                    ConstructionEntity.KousyuNbr = 9
                    If entHeader.OrderOrgan.ToString.Substring(0, 1) = 0 Then
                        ConstructionEntity.Himoku1 = "業務委託料"
                    Else
                        ConstructionEntity.Himoku1 = "一括計上価格"
                    End If

                    ConstructionEntity.Himoku2 = ""
                    ConstructionEntity.Himoku3 = ""
                    ConstructionEntity.Volume1 = 1
                    ConstructionEntity.Tani = "式"
                    ConstructionEntity.Tanka1 = ""
                    ConstructionEntity.Kingaku1 = _commonTemporaryConstruction1("8", "00")

                    ConstructionEntity.Volume2 = ""
                    ConstructionEntity.Tanka2 = ""
                    ConstructionEntity.Kingaku2 = SetChangeItem(_commonTemporaryConstruction2("8", "00"))

                    ConstructionEntity.KeihiKbn = ""
                    ConstructionEntity.Tekiyo1 = ""
                    ConstructionEntity.Tekiyo2 = ""
                    ConstructionEntity.Tekiyo3 = ""

                    SetUchiwakeDetailData(ConstructionEntity, data)

                End If


                '2015/01/15　追加
                cnt = cnt + 1
                ' The 工事価格 row prints the price after any work type 3 truncation, and that same
                ' value is the base for the consumption tax below.
                ConstructionEntity.Indent = 1
                ConstructionEntity.Nbr = cnt
                ConstructionEntity.KousyuNbr = 9
                'Himoku1はTeiritsuChangePageFOB.xlt V43確認中
                ConstructionEntity.Himoku1 = "工事価格"
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ConstructionEntity.Kingaku1 = SumConstructionCostsPrice1
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ConstructionEntity.Kingaku2 = SetChangeItem(SumConstructionCostsPrice2)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)
                '消費税相当額


                Dim Shohizei1 As Decimal = OriginalFunctions.TC(((SumConstructionCostsPrice1 * CDec(Trim(Trim(entHeader.ShohiZei.ToString())))) / 100), 1)
                ' Consumption tax for each column is the price times the header's ShohiZei value
                ' divided by 100, for example 16,800,000 × 10 / 100 = 1,680,000, before TC is
                ' applied with argument 1. CDec throws InvalidCastException if ShohiZei is not
                ' numeric, and the DbException handler below does not catch that exception.
                Dim Shohizei2 As Decimal = OriginalFunctions.TC(((SumConstructionCostsPrice2 * CDec(Trim(Trim(entHeader.ShohiZei.ToString())))) / 100), 1)

                cnt = cnt + 1
                ConstructionEntity.Indent = 1
                ConstructionEntity.Nbr = cnt
                ConstructionEntity.KousyuNbr = 9
                ConstructionEntity.Himoku1 = "消費税相当額"
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ConstructionEntity.Kingaku1 = Shohizei1
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ConstructionEntity.Kingaku2 = SetChangeItem(Shohizei2)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)

                ' The grand total is price plus tax in each column, for example 16,800,000 +
                ' 1,680,000 = 18,480,000. It is written as the last row, with the next cnt.
                Dim SumConstructionCostsTotal1 As Decimal = SumConstructionCostsPrice1 + Shohizei1
                Dim SumConstructionCostsTotal2 As Decimal = SumConstructionCostsPrice2 + Shohizei2

                cnt = cnt + 1
                ConstructionEntity.Indent = 1
                ConstructionEntity.Nbr = cnt
                ConstructionEntity.KousyuNbr = 9
                ConstructionEntity.Himoku1 = "工事費計"
                ConstructionEntity.Himoku2 = ""
                ConstructionEntity.Himoku3 = ""
                ConstructionEntity.Volume1 = 1
                ConstructionEntity.Tani = "式"
                ConstructionEntity.Tanka1 = ""
                ConstructionEntity.Kingaku1 = SumConstructionCostsTotal1
                ConstructionEntity.Volume2 = ""
                ConstructionEntity.Tanka2 = ""
                ConstructionEntity.Kingaku2 = SetChangeItem(SumConstructionCostsTotal2)
                ConstructionEntity.KeihiKbn = ""
                ConstructionEntity.Tekiyo1 = ""
                ConstructionEntity.Tekiyo2 = ""
                ConstructionEntity.Tekiyo3 = ""

                SetUchiwakeDetailData(ConstructionEntity, data)

            Catch excpt As DbException

                ' Database errors are logged before being rethrown to the caller.
                Tortalix.Standard.Logging.Logger.WriteError(excpt)
                Throw excpt

            End Try

        End Sub

    End Class
End Namespace
