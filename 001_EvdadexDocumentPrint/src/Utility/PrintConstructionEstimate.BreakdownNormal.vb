' Builds the normal breakdown sheet for a construction estimate. Rows from the KK_DETAILS table
' are copied into the caller's table with new numbers and indents. Summary rows are then appended
' through SetUchiwakeDetailData: common temporary costs, pure construction cost, site management,
' cost of construction, general management, an optional outsourcing or lump-sum row, construction
' price, consumption tax and the grand total. Most figures are computed twice, once for the first
' estimate (suffix 1) and once for the change estimate (suffix 2); when
' _baseParameter.FirstOrChange is 1, the change side is held at zero. Each total feeds the next,
' so the steps must run in the order written. A one-row SK_HEADER table and an SK_DETAILS table of
' calculation basis are added to reportData.
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Tortalix.Standard.Controls
Imports Evdadex.Operation

Namespace Utility
Partial Public Class PrintConstructionEstimate
    Implements IDisposable

#Region "Function"
    ''' <summary>
    ''' The method only adds rows to data; it never replaces the reference. reportData must already
    ''' hold KK_DETAILS and must not yet hold SK_HEADER or SK_DETAILS, because DataSet.Tables.Add
    ''' throws on a duplicate table name, so the method can run only once per reportData.
    ''' entHeader.FirstOrChange is overwritten several times and is left at the last value set,
    ''' which is 1 or 2 depending on the path taken.
    ''' </summary>
    Private Sub MakeUchiwakeDataNormalIndustrialSpecies(ByRef data As DataTable, entHeader As DocumentPrintEntity)
        ' This table receives exactly one row, the target-amount summary shown at the top of the
        ' breakdown. Its value columns repeat the names of the first calculation block in
        ' SK_DETAILS.
        Dim headerData As DataTable = New DataTable("SK_HEADER")
        headerData.Columns.Add("Title", GetType(String))
        headerData.Columns.Add("Taisyogaku1", GetType(String))
        headerData.Columns.Add("Tani1", GetType(String))
        headerData.Columns.Add("Himoku1", GetType(String))
        headerData.Columns.Add("Himoku2", GetType(String))
        headerData.Columns.Add("HimokuV1", GetType(String))
        headerData.Columns.Add("HimokuV2", GetType(String))
        headerData.Columns.Add("CalcValue1", GetType(String))
        headerData.Columns.Add("CalcFomula1", GetType(String))

        ' SK_DETAILS is filled only through the SetSanteiKonkyoData calls below, one call per cost
        ' category. Its columns form three calculation blocks (suffixes 1, 2 and 3), each with
        ' labels, values, a result and a formula string.
        Dim entDetail As DataTable = New DataTable("SK_DETAILS")
        entDetail.Columns.Add("Indent", GetType(String))
        entDetail.Columns.Add("Taisyogaku1", GetType(String))
        entDetail.Columns.Add("Tani1", GetType(String))
        entDetail.Columns.Add("Himoku1", GetType(String))
        entDetail.Columns.Add("Himoku2", GetType(String))
        entDetail.Columns.Add("HimokuV1", GetType(String))
        entDetail.Columns.Add("HimokuV2", GetType(String))
        entDetail.Columns.Add("CalcValue1", GetType(String))
        entDetail.Columns.Add("CalcFomula1", GetType(String))
        entDetail.Columns.Add("Taisyogaku2", GetType(String))
        entDetail.Columns.Add("Tani2", GetType(String))
        entDetail.Columns.Add("Himoku3", GetType(String))
        entDetail.Columns.Add("Himoku4", GetType(String))
        entDetail.Columns.Add("Himoku5", GetType(String))
        entDetail.Columns.Add("HimokuV3", GetType(String))
        entDetail.Columns.Add("HimokuV4", GetType(String))
        entDetail.Columns.Add("HimokuV5", GetType(String))
        entDetail.Columns.Add("CalcValue2", GetType(String))
        entDetail.Columns.Add("CalcFomula2", GetType(String))
        entDetail.Columns.Add("Himoku6", GetType(String))
        entDetail.Columns.Add("Himoku7", GetType(String))
        entDetail.Columns.Add("HimokuV6", GetType(String))
        entDetail.Columns.Add("HimokuV7", GetType(String))
        entDetail.Columns.Add("CalcValue3", GetType(String))
        entDetail.Columns.Add("CalcFomula3", GetType(String))

        '見積条件データ
        Dim headerDr As DataRow

        '2018/09/19 内訳書集計（通常）追加
        Dim cntGyo As Integer '行カウンタ
        ' This single entity is reused for every summary row. Every field is reassigned before
        ' each SetUchiwakeDetailData call so that no value from the previous row carries over; a
        ' new field added to one row must be set on all of them.
        Dim entUchiwakeDetailWork As Evdadex.DocumentPrint.Entities.ConstructionDetailEntity
        Dim constructionCosts1 As Decimal '直接工事費
        Dim constructionCosts2 As Decimal '直接工事費
        Dim allCommonTempory1 As Hashtable
        ' Dic3 amounts are read with two string keys, such as ("E", "11") or ("F", "2"). The E and
        ' F entries feed the common temporary subtotal and the general management formula below.
        Dim allDic1 As Dic3(Of String, String, Decimal)
        Dim allCommonTempory2 As Hashtable
        Dim allDic2 As Dic3(Of String, String, Decimal)

        Try
            headerDr = headerData.NewRow()
            headerDr.Item("Title") = entHeader.KojiName

            ' The row counter ends up as the larger of _directConstructionDataCnt + 3 and the
            ' KK_DETAILS row count. Numbers _directConstructionDataCnt + 2 and + 3 are reserved
            ' for the two common temporary rows written later with fixed Nbr values. Every other
            ' row increments the counter first, so it lands above them.
            cntGyo = _directConstructionDataCnt + 3
            entUchiwakeDetailWork = New Evdadex.DocumentPrint.Entities.ConstructionDetailEntity
            ' The skip flag is updated only on rows whose KousyuNbr is "1". The following rows
            ' inherit it, so a whole block headed by a matching row is skipped until the next
            ' KousyuNbr "1" row.
            Dim flgPreZenki As Boolean = False

            ' With _directConstructionDataCnt = 10 and 8 KK_DETAILS rows, 13 >= 9 holds and the
            ' counter stays 13. With 20 rows, 13 >= 21 fails and the counter becomes 20. The first
            ' copied row then gets Nbr 14 or 21.
            If cntGyo >= reportData.Tables("KK_DETAILS").Rows.Count + 1 Then
                cntGyo = _directConstructionDataCnt + 3
            Else
                cntGyo = reportData.Tables("KK_DETAILS").Rows.Count
            End If

            constructionCosts1 = 0
            constructionCosts2 = 0
            ' Key "00" of each direct-cost collection holds the total direct construction cost. It
            ' is converted through its string form into a Decimal, so a non-numeric value throws
            ' here.
            constructionCosts1 = Convert.ToDecimal(_reportDirectConstructionCosts1("00").ToString)
            constructionCosts2 = Convert.ToDecimal(_reportDirectConstructionCosts2("00").ToString)

            allCommonTempory1 = New Hashtable
            allDic1 = New Dic3(Of String, String, Decimal)
            allCommonTempory2 = New Hashtable
            allDic2 = New Dic3(Of String, String, Decimal)

            ' Both work tables must be filled here before any step below reads keys such as "D11",
            ' "D2" or ("E", "11") from them. The first and change sides use separate tables so
            ' their figures never mix.
            ReplaceToWork(allCommonTempory1, allDic1, constructionCosts1, _reportDirectConstructionCosts1, _reportCommonTemporaryConstruction1)
            ReplaceToWork(allCommonTempory2, allDic2, constructionCosts2, _reportDirectConstructionCosts2, _reportCommonTemporaryConstruction2)

            For Each dr As DataRow In reportData.Tables("KK_DETAILS").Rows

                If dr.Item("KousyuNbr").ToString = "1" Then
                    ' These two labels match the ones this method writes itself in the outsourcing
                    ' row further down. Blocks carrying them are therefore dropped from the copy
                    ' and replaced by the computed row.
                    If dr.Item("Himoku1").ToString = "一括計上価格" Or dr.Item("Himoku1").ToString = "業務委託料" Then
                        flgPreZenki = True
                    Else
                        flgPreZenki = False
                    End If
                End If

                If Not flgPreZenki Then
                    Dim dr1 As DataRow = data.NewRow
                    ' dr1 now refers to the KK_DETAILS row itself. The Nbr, KousyuNbr and Indent
                    ' assignments below change that source row before ImportRow copies it into
                    ' data.
                    dr1 = dr
                    cntGyo = cntGyo + 1
                    dr1.Item("Nbr") = cntGyo
                    ' The work type number is shifted up by one. A source row with KousyuNbr "1"
                    ' becomes 2, which keeps copied rows apart from the summary rows, which all
                    ' use 9.
                    dr1.Item("KousyuNbr") = Int(dr.Item("KousyuNbr").ToString) + 1
                    ' Indents below 6 are pushed two levels deeper, for example 3 becomes 5 and 5
                    ' becomes 7. A row already at indent 6 or more keeps its value. The summary
                    ' rows written later use indents 1 to 3.
                    If CDbl(dr.Item("Indent").ToString) < 6 Then
                        dr1.Item("Indent") = Int(dr.Item("Indent").ToString) + 2
                    End If
                    data.ImportRow(dr1)
                End If

            Next

            Dim entCommonTemporary1 As DocumentPrintEntity = New DocumentPrintEntity
            Dim entCommonTemporary2 As DocumentPrintEntity = New DocumentPrintEntity

            ' The first-estimate target amount is always computed. The change side is computed
            ' only when FirstOrChange is not 1, and otherwise stays at zero so every later change
            ' figure built from it is zero too.
            entCommonTemporary1.TargetAmountForMoney =
                        CommonDocumentPrint.CulcCommonTempExDisposal(_baseParameter.WorkKubun,
                                          allCommonTempory1, allDic1)
            If _baseParameter.FirstOrChange = 1 Then
                entCommonTemporary2.TargetAmountForMoney = 0
            Else
                entCommonTemporary2.TargetAmountForMoney =
                        CommonDocumentPrint.CulcCommonTempExDisposal(_baseParameter.WorkKubun,
                                          allCommonTempory2, allDic2)
            End If


            Dim entDisposalExpense1 As DocumentPrintEntity = New DocumentPrintEntity
            entDisposalExpense1.OrderOrgan = _baseParameter.OrderOrgan
            entDisposalExpense1.WorkKubun = _baseParameter.WorkKubun
            ' The disposal target is derived from the common temporary target computed just above,
            ' so the two calls must stay in this order. The change entity gets OrderOrgan but not
            ' WorkKubun before its own call.
            entDisposalExpense1.TargetAmountForMoney =
                CommonDocumentPrint.CalcDisposalCosts(entDisposalExpense1,
                                  allCommonTempory1, allDic1, entCommonTemporary1.TargetAmountForMoney)

            Dim entDisposalExpense2 As DocumentPrintEntity = New DocumentPrintEntity
            If _baseParameter.FirstOrChange = 1 Then
                entDisposalExpense2.TargetAmountForMoney = 0
            Else
                entDisposalExpense2.OrderOrgan = _baseParameter.OrderOrgan
                entDisposalExpense2.TargetAmountForMoney =
                    CommonDocumentPrint.CalcDisposalCosts(entDisposalExpense2,
                                      allCommonTempory2, allDic2, entCommonTemporary2.TargetAmountForMoney)
            End If

            '内訳書一行目の形式
            headerDr("Title") = entHeader.KojiName
            ' The header row shows either the first or the change figures, never both, chosen by
            ' _baseParameter.FirstOrChange.
            headerDr("Taisyogaku1") = "対象額"
            headerDr("Tani1") = "式"
            headerDr("Himoku1") = "共通仮設費対象額(処分費除く)"
            headerDr("Himoku2") = "処分費対象額"
            If _baseParameter.FirstOrChange = 1 Then
                headerDr("HimokuV1") = "'" & entCommonTemporary1.TargetAmountForMoney.ToString("#,0")
                headerDr("HimokuV2") = "'" & entDisposalExpense1.TargetAmountForMoney.ToString("#,0")
                headerDr("CalcValue1") = "'" & entDisposalExpense1.TargetAmountForMoney.ToString("#,0")
                ' With a common temporary target of 9,000,000 and a disposal target of 500,000,
                ' the formula reads "'9,000,000 = 9,500,000 - 500,000 (処分費対象額 = …)". The leading
                ' quote comes from the HimokuV1 value it starts with.
                headerDr("CalcFomula1") = headerDr("HimokuV1") & " = " & (entCommonTemporary1.TargetAmountForMoney + entDisposalExpense1.TargetAmountForMoney).ToString("#,0") & " - " & entDisposalExpense1.TargetAmountForMoney.ToString("#,0") & " (処分費対象額 = " & entDisposalExpense1.CalcFomula1 & ")"
            Else
                headerDr("HimokuV1") = "'" & entCommonTemporary2.TargetAmountForMoney.ToString("#,0")
                headerDr("HimokuV2") = "'" & entDisposalExpense2.TargetAmountForMoney.ToString("#,0")
                headerDr("CalcValue1") = "'" & entDisposalExpense2.TargetAmountForMoney.ToString("#,0")
                headerDr("CalcFomula1") = headerDr("HimokuV1") & " = " & (entCommonTemporary2.TargetAmountForMoney + entDisposalExpense2.TargetAmountForMoney).ToString("#,0") & " - " & entDisposalExpense2.TargetAmountForMoney.ToString("#,0") & " (処分費対象額 = " & entDisposalExpense2.CalcFomula1 & ")"
            End If
            headerData.Rows.Add(headerDr)
            ' The header table is attached here, before the detail table, which is added only
            ' after all four basis sections are written.
            reportData.Tables.Add(headerData)

            Dim entTemporaryAddUpExpense1 As DocumentPrintEntity = New DocumentPrintEntity
            Dim entTemporaryAddUpExpense2 As DocumentPrintEntity = New DocumentPrintEntity
            '★★共通仮設費
            entTemporaryAddUpExpense1.FirstOrChange = 1
            entTemporaryAddUpExpense2.FirstOrChange = 2

            ' The rate target is the common temporary target plus the disposal target. For
            ' example, 9,000,000 + 500,000 gives 9,500,000, which is also shown as CalcValue1 and
            ' in the formula.
            entTemporaryAddUpExpense1.TargetAmountForMoney =
                entCommonTemporary1.TargetAmountForMoney + entDisposalExpense1.TargetAmountForMoney
            entTemporaryAddUpExpense1.TargetAmountForRate = entTemporaryAddUpExpense1.TargetAmountForMoney
            entTemporaryAddUpExpense1.HimokuV1 = entCommonTemporary1.TargetAmountForMoney.ToString("#,0")
            entTemporaryAddUpExpense1.HimokuV2 = entDisposalExpense1.TargetAmountForMoney.ToString("#,0")
            entTemporaryAddUpExpense1.CalcValue1 = entTemporaryAddUpExpense1.TargetAmountForMoney.ToString("#,0")
            entTemporaryAddUpExpense1.CalcFomula1 = entTemporaryAddUpExpense1.TargetAmountForMoney.ToString("#,0") & " = " &
                entCommonTemporary1.TargetAmountForMoney.ToString("#,0") & " + " &
                entDisposalExpense1.TargetAmountForMoney.ToString("#,0")

            ' entHeader.FirstOrChange is shared state read by CalcExpenseRatio, so it must be set
            ' to 1 or 2 immediately before each call. The code "1" marks the common temporary
            ' category, the same number passed to SetSanteiKonkyoData below.
            entHeader.FirstOrChange = 1
            ' Nothing in this method assigns entTemporaryAddUpExpense1.Costs, so the amount used
            ' in the rate-based and total rows below comes from this call.
            CommonDocumentPrint.CalcExpenseRatio(entHeader, entTemporaryAddUpExpense1, "1", entTemporaryAddUpExpense1.TargetAmountForRate, 0)

            If _baseParameter.FirstOrChange = 1 Then
                ' On the first-only path, only Costs is zeroed; the change entity's target and
                ' formula fields are left unset.
                entTemporaryAddUpExpense2.Costs = 0
            Else
                entTemporaryAddUpExpense2.TargetAmountForMoney =
                    entCommonTemporary2.TargetAmountForMoney + entDisposalExpense2.TargetAmountForMoney
                entTemporaryAddUpExpense2.TargetAmountForRate = entTemporaryAddUpExpense2.TargetAmountForMoney
                entTemporaryAddUpExpense2.HimokuV1 = entCommonTemporary2.TargetAmountForMoney.ToString("#,0")
                entTemporaryAddUpExpense2.HimokuV2 = entDisposalExpense2.TargetAmountForMoney.ToString("#,0")
                entTemporaryAddUpExpense2.CalcValue1 = entTemporaryAddUpExpense2.TargetAmountForMoney.ToString("#,0")
                ' Unlike the first-estimate formula, the leading total here is concatenated
                ' without the "#,0" format, so it appears without thousands separators.
                entTemporaryAddUpExpense2.CalcFomula1 = entTemporaryAddUpExpense2.TargetAmountForMoney & " = " &
                entCommonTemporary2.TargetAmountForMoney.ToString("#,0") & " + " &
                entDisposalExpense2.TargetAmountForMoney.ToString("#,0")

                entHeader.FirstOrChange = 2
                CommonDocumentPrint.CalcExpenseRatio(entHeader, entTemporaryAddUpExpense2, "1", entTemporaryAddUpExpense2.TargetAmountForRate, 0)

            End If

            '共通仮設費積上げ分の詳細出力（初回は消費税移行前の本体決定、変更は最新の上限価格タブの入力値を設定)
            If _baseParameter.FirstOrChange = 1 Then  '初回の場合
                ' Only one column of basis rows is written: the first figures for an initial
                ' estimate, otherwise the change figures. Category 1 matches the code passed to
                ' CalcExpenseRatio.
                SetSanteiKonkyoData(entTemporaryAddUpExpense1, entDetail, 1)
            Else
                SetSanteiKonkyoData(entTemporaryAddUpExpense2, entDetail, 1)
            End If

            'イメージアップ分
            Dim entImageUpCosts1 As DocumentPrintEntity = New DocumentPrintEntity 'イメージアップ分
            Dim entImageUpCosts2 As DocumentPrintEntity = New DocumentPrintEntity 'イメージアップ分
            ' Both image-up entities receive the same header values as strings; only FirstOrChange
            ' tells them apart.
            entImageUpCosts1.WorkKubun = entHeader.WorkKubun.ToString
            entImageUpCosts1.TypeNbr = entHeader.TypeNbr.ToString
            entImageUpCosts1.OrderOrgan = entHeader.OrderOrgan.ToString
            entImageUpCosts1.FirstOrChange = 1
            entImageUpCosts1.ImageUpForWaterAndSewage = _initData.ImageUpForWaterAndSewage.ToString
            entImageUpCosts2.WorkKubun = entHeader.WorkKubun.ToString
            entImageUpCosts2.TypeNbr = entHeader.TypeNbr.ToString
            entImageUpCosts2.OrderOrgan = entHeader.OrderOrgan.ToString
            entImageUpCosts2.FirstOrChange = 2
            entImageUpCosts2.ImageUpForWaterAndSewage = _initData.ImageUpForWaterAndSewage.ToString

            ' If ImageUp does not parse to a positive integer, neither image-up entity gets a
            ' target, cost or basis section. Their Costs stay at the value a new
            ' DocumentPrintEntity holds, and that value still enters the totals below.
            If Parse.ToInteger(entHeader.ImageUp, False) > 0 Then
                entImageUpCosts1.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(entImageUpCosts1, allCommonTempory1, allDic1)
                entImageUpCosts1.TargetAmountForRate = entImageUpCosts1.TargetAmountForMoney
                ' HimokuV1 shows the amount stored under key "D11" of the work table for the
                ' matching side.
                entImageUpCosts1.HimokuV1 = CDec(allCommonTempory1("D11")).ToString("#,0") '諸経費額を設定
                entImageUpCosts1.CalcValue1 = entImageUpCosts1.TargetAmountForMoney.ToString("#,0")

                entHeader.FirstOrChange = 1
                ' The code "4" is the image-up category, matching the SetSanteiKonkyoData call
                ' below.
                CommonDocumentPrint.CalcExpenseRatio(entHeader, entImageUpCosts1, "4", entImageUpCosts1.TargetAmountForRate, 0)

                If _baseParameter.FirstOrChange = 1 Then  '初回の場合
                    entImageUpCosts2.Costs = 0
                Else
                    entImageUpCosts2.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(entImageUpCosts2, allCommonTempory2, allDic2)
                    entImageUpCosts2.TargetAmountForRate = entImageUpCosts2.TargetAmountForMoney
                    entImageUpCosts2.HimokuV1 = CDec(allCommonTempory2("D11")).ToString("#,0") '諸経費額を設定
                    entImageUpCosts2.CalcValue1 = entImageUpCosts2.TargetAmountForMoney.ToString("#,0")
                    entHeader.FirstOrChange = 2
                    CommonDocumentPrint.CalcExpenseRatio(entHeader, entImageUpCosts2, "4", entImageUpCosts2.TargetAmountForRate, 0)
                End If

                If _baseParameter.FirstOrChange = 1 Then  '初回の場合
                    SetSanteiKonkyoData(entImageUpCosts1, entDetail, 4)
                Else
                    SetSanteiKonkyoData(entImageUpCosts2, entDetail, 4)
                End If
            End If

            'イメージアップ（端数）
            Dim rate As String = String.Empty
            Dim amount As String = String.Empty

            rate = entHeader.ImageCorrectionFirst.ToString
            If (Len(Trim(rate)) > 0) AndAlso entImageUpCosts1.RateAssignment < 1000 Then
                amount = " " & Trim(rate)
            End If
            rate = String.Empty
            If _baseParameter.FirstOrChange <> 1 Then
                rate = entHeader.ImageCorrectionChange.ToString
                If (Len(Trim(rate)) > 0) AndAlso entImageUpCosts2.RateAssignment < 1000 Then
                    amount = " " & Trim(rate)
                End If

            End If

            ' The image-up row is written only when either side has a positive cost, so with
            ' image-up off or zero no row appears and no number is used.
            If (entImageUpCosts1.Costs > 0 OrElse entImageUpCosts2.Costs > 0) Then
                cntGyo = cntGyo + 1
                entUchiwakeDetailWork.Indent = "3"
                entUchiwakeDetailWork.Nbr = cntGyo
                entUchiwakeDetailWork.KousyuNbr = 9
                ' TypeNbr "5" selects the image-up label; any other type number gets the site
                ' environment improvement label.
                If _baseParameter.TypeNbr = "5" Then
                    entUchiwakeDetailWork.Himoku1 = "イメージアップ（率計上）"
                Else
                    entUchiwakeDetailWork.Himoku1 = "現場環境改善費（率計上）"
                End If
                entUchiwakeDetailWork.Himoku2 = ""
                entUchiwakeDetailWork.Himoku3 = ""
                entUchiwakeDetailWork.Volume1 = 1
                entUchiwakeDetailWork.Tani = "式"
                entUchiwakeDetailWork.Tanka1 = ""
                entUchiwakeDetailWork.Kingaku1 = entImageUpCosts1.Costs
                entUchiwakeDetailWork.Volume2 = ""
                entUchiwakeDetailWork.Tanka2 = ""
                entUchiwakeDetailWork.Kingaku2 = SetChangeItem(entImageUpCosts2.Costs)
                entUchiwakeDetailWork.KeihiKbn = ""
                entUchiwakeDetailWork.Tekiyo1 = ""
                entUchiwakeDetailWork.Tekiyo2 = ""
                entUchiwakeDetailWork.Tekiyo3 = ""

                '2018/09/19 内訳書集計（通常）追加
                SetUchiwakeDetailData(entUchiwakeDetailWork, data)
            End If

            '内訳書（通常）/共通仮設費積上げ分小計のログ
            Console.WriteLine("内訳書（通常）/共通仮設費積上げ分書き込み")

            ' The subtotal of accumulated common temporary costs is E11 + F11 + image-up cost on
            ' each side. For example, 300,000 + 200,000 + 150,000 = 650,000.
            Dim ADD1 As Decimal = allDic1("E", "11") + allDic1("F", "11") + entImageUpCosts1.Costs
            Dim ADD2 As Decimal = allDic2("E", "11") + allDic2("F", "11") + entImageUpCosts2.Costs

            ' The subtotal row is written only if either side is non-zero. Its Nbr is fixed at
            ' _directConstructionDataCnt + 3 rather than taken from the counter, so it sorts into
            ' the slot reserved above.
            If ADD1 <> 0 OrElse ADD2 <> 0 Then
                entUchiwakeDetailWork.Indent = "2"
                entUchiwakeDetailWork.Nbr = _directConstructionDataCnt + 3
                entUchiwakeDetailWork.KousyuNbr = 9
                entUchiwakeDetailWork.Himoku1 = "共通仮設費"
                entUchiwakeDetailWork.Himoku2 = ""
                entUchiwakeDetailWork.Himoku3 = ""
                entUchiwakeDetailWork.Volume1 = 1
                entUchiwakeDetailWork.Tani = "式"
                entUchiwakeDetailWork.Tanka1 = ""
                entUchiwakeDetailWork.Kingaku1 = ADD1
                entUchiwakeDetailWork.Volume2 = ""
                entUchiwakeDetailWork.Tanka2 = ""
                entUchiwakeDetailWork.Kingaku2 = SetChangeItem(ADD2)
                entUchiwakeDetailWork.KeihiKbn = ""
                entUchiwakeDetailWork.Tekiyo1 = ""
                entUchiwakeDetailWork.Tekiyo2 = ""
                entUchiwakeDetailWork.Tekiyo3 = ""

                '2018/09/19 内訳書集計（通常）追加
                SetUchiwakeDetailData(entUchiwakeDetailWork, data)
            End If

            '共通仮設費（率計上）
            Dim weekCorrection As String = String.Empty
            Dim commonTemporaryCosts As String = String.Empty
            amount = String.Empty
            If _baseParameter.FirstOrChange = 1 Then
                weekCorrection = entHeader.WeekCorrectionFirst.ToString
                commonTemporaryCosts = entHeader.CommonTemporaryCostsFirst.ToString
            Else
                weekCorrection = entHeader.WeekCorrectionChange.ToString
                commonTemporaryCosts = entHeader.CommonTemporaryCostsChange.ToString
            End If
            If (Len(Trim(commonTemporaryCosts)) > 0) AndAlso entTemporaryAddUpExpense1.RateAssignment < 1000 Then
                amount = " " & Trim(commonTemporaryCosts)
            End If

            ' The rate-based common temporary row is always written, even when both costs are
            ' zero.
            cntGyo = cntGyo + 1
            entUchiwakeDetailWork.Indent = "2"
            entUchiwakeDetailWork.Nbr = cntGyo
            entUchiwakeDetailWork.KousyuNbr = 9
            entUchiwakeDetailWork.Himoku1 = "共通仮設費（率計上）"
            entUchiwakeDetailWork.Himoku2 = ""
            entUchiwakeDetailWork.Himoku3 = ""
            entUchiwakeDetailWork.Volume1 = 1
            entUchiwakeDetailWork.Tani = "式"
            entUchiwakeDetailWork.Tanka1 = ""
            entUchiwakeDetailWork.Kingaku1 = entTemporaryAddUpExpense1.Costs
            entUchiwakeDetailWork.Volume2 = ""
            entUchiwakeDetailWork.Tanka2 = ""
            entUchiwakeDetailWork.Kingaku2 = SetChangeItem(entTemporaryAddUpExpense2.Costs)
            entUchiwakeDetailWork.KeihiKbn = ""
            entUchiwakeDetailWork.Tekiyo1 = ""
            entUchiwakeDetailWork.Tekiyo2 = ""
            entUchiwakeDetailWork.Tekiyo3 = ""

            SetUchiwakeDetailData(entUchiwakeDetailWork, data)

            '共通仮設費計の計算内容のログ
            Console.WriteLine("内訳書（通常）/共通仮設費計")

            ' Common temporary total = E11 + F11 + rate-based cost + image-up cost. For example,
            ' 300,000 + 200,000 + 1,500,000 + 150,000 = 2,150,000.
            Dim CommonTemporyTotal1 = allDic1("E", "11") + allDic1("F", "11") + entTemporaryAddUpExpense1.Costs + entImageUpCosts1.Costs
            Dim CommonTemporyTotal2 = allDic2("E", "11") + allDic2("F", "11") + entTemporaryAddUpExpense2.Costs + entImageUpCosts2.Costs
            Console.WriteLine("共通仮設費計 " & CommonTemporyTotal1 & " = " & allDic1("E", "11") & " + " & allDic1("F", "11") & " + " & entTemporaryAddUpExpense1.Costs & " + " & entImageUpCosts1.Costs)
            Console.WriteLine("共通仮設費計 " & CommonTemporyTotal2 & " = " & allDic2("E", "11") & " + " & allDic2("F", "11") & " + " & entTemporaryAddUpExpense2.Costs & " + " & entImageUpCosts2.Costs)

            '2018/09/19 内訳書集計（通常）追加
            entUchiwakeDetailWork.Indent = "1"
            ' The top-level common temporary total takes the other reserved number,
            ' _directConstructionDataCnt + 2, placing it just before the subtotal at + 3.
            entUchiwakeDetailWork.Nbr = _directConstructionDataCnt + 2
            entUchiwakeDetailWork.KousyuNbr = 9
            entUchiwakeDetailWork.Himoku1 = "共通仮設費"
            entUchiwakeDetailWork.Himoku2 = ""
            entUchiwakeDetailWork.Himoku3 = ""
            entUchiwakeDetailWork.Volume1 = 1
            entUchiwakeDetailWork.Tani = "式"
            entUchiwakeDetailWork.Tanka1 = ""
            entUchiwakeDetailWork.Kingaku1 = CommonTemporyTotal1
            entUchiwakeDetailWork.Volume2 = ""
            entUchiwakeDetailWork.Tanka2 = ""
            entUchiwakeDetailWork.Kingaku2 = SetChangeItem(CommonTemporyTotal2)
            entUchiwakeDetailWork.KeihiKbn = ""
            entUchiwakeDetailWork.Tekiyo1 = ""
            entUchiwakeDetailWork.Tekiyo2 = ""
            entUchiwakeDetailWork.Tekiyo3 = ""

            '2018/09/19 内訳書集計（通常）追加
            SetUchiwakeDetailData(entUchiwakeDetailWork, data)

            '純工事費の計算内容のログ
            Dim PureConstructionCosts1 As Decimal = constructionCosts1 + CommonTemporyTotal1
            Dim PureConstructionCosts2 As Decimal = constructionCosts2 + CommonTemporyTotal2
            Console.WriteLine("純工事費 " & PureConstructionCosts1 & " = " & constructionCosts1.ToString & " + " & CommonTemporyTotal1)
            Console.WriteLine("純工事費 " & PureConstructionCosts2 & " = " & constructionCosts2.ToString & " + " & CommonTemporyTotal2)

            '2018/09/19 内訳書集計（通常）追加
            cntGyo = cntGyo + 1
            entUchiwakeDetailWork.Indent = "1"
            entUchiwakeDetailWork.Nbr = cntGyo
            entUchiwakeDetailWork.KousyuNbr = 9
            entUchiwakeDetailWork.Himoku1 = "純工事費"
            entUchiwakeDetailWork.Himoku2 = ""
            entUchiwakeDetailWork.Himoku3 = ""
            entUchiwakeDetailWork.Volume1 = 1
            entUchiwakeDetailWork.Tani = "式"
            entUchiwakeDetailWork.Tanka1 = ""
            entUchiwakeDetailWork.Kingaku1 = PureConstructionCosts1
            entUchiwakeDetailWork.Volume2 = ""
            entUchiwakeDetailWork.Tanka2 = ""
            entUchiwakeDetailWork.Kingaku2 = SetChangeItem(PureConstructionCosts2)
            entUchiwakeDetailWork.KeihiKbn = ""
            entUchiwakeDetailWork.Tekiyo1 = ""
            entUchiwakeDetailWork.Tekiyo2 = ""
            entUchiwakeDetailWork.Tekiyo3 = ""

            '2018/09/19 内訳書集計（通常）追加
            SetUchiwakeDetailData(entUchiwakeDetailWork, data)

            '現場管理費ここから
            Dim entSiteManagement1 As DocumentPrintEntity = New DocumentPrintEntity
            Dim entSiteManagement2 As DocumentPrintEntity = New DocumentPrintEntity
            entSiteManagement1.FirstOrChange = 1
            ' CalcFomula1 is handed to Genbakanritaisyogaku and then wrapped by the lines below,
            ' so the target must be computed before the formula string is assembled.
            entSiteManagement1.TargetAmountForMoney =
                CommonDocumentPrint.Genbakanritaisyogaku(_baseParameter.WorkKubun,
                                                         entDisposalExpense1.TargetAmountForMoney,
                                                         PureConstructionCosts1,
                                                         allCommonTempory1, allDic1,
                                                         entSiteManagement1.CalcFomula1)
            entSiteManagement1.TargetAmountForRate = entSiteManagement1.TargetAmountForMoney

            entSiteManagement1.HimokuV1 = PureConstructionCosts1.ToString("#,0")
            entSiteManagement1.HimokuV2 = entDisposalExpense1.TargetAmountForMoney.ToString("#,0")

            ' The string left in CalcFomula1 by Genbakanritaisyogaku becomes the subtracted part.
            ' For example, "11,120,000 = 11,170,000 - <terms>".
            entSiteManagement1.CalcFomula1 = entSiteManagement1.TargetAmountForMoney.ToString("#,0") & " = " &
                 PureConstructionCosts1.ToString("#,0") & " - " &
                entSiteManagement1.CalcFomula1

            entSiteManagement1.CalcValue1 = entSiteManagement1.TargetAmountForMoney.ToString("#,0")
            entHeader.FirstOrChange = 1
            ' The code "2" is the site management category, matching SetSanteiKonkyoData(…, 2)
            ' below.
            CommonDocumentPrint.CalcExpenseRatio(entHeader, entSiteManagement1, "2", entSiteManagement1.TargetAmountForRate, 0)

            If _baseParameter.FirstOrChange = 1 Then
                entSiteManagement2.Costs = 0
            Else
                entSiteManagement2.FirstOrChange = 2

                entSiteManagement2.TargetAmountForMoney =
                    CommonDocumentPrint.Genbakanritaisyogaku(_baseParameter.WorkKubun,
                                                             entDisposalExpense2.TargetAmountForMoney,
                                                             PureConstructionCosts2,
                                                             allCommonTempory2, allDic2,
                                                             entSiteManagement2.CalcFomula1)
                entSiteManagement2.TargetAmountForRate = entSiteManagement2.TargetAmountForMoney

                entSiteManagement2.HimokuV1 = PureConstructionCosts2.ToString("#,0")
                entSiteManagement2.HimokuV2 = entDisposalExpense2.TargetAmountForMoney.ToString("#,0")
                entSiteManagement2.CalcFomula1 = entSiteManagement2.TargetAmountForMoney.ToString("#,0") & " = " &
                     PureConstructionCosts2.ToString("#,0") & " - " &
                    entSiteManagement2.CalcFomula1
                entSiteManagement2.CalcValue1 = entSiteManagement2.TargetAmountForMoney.ToString("#,0")

                entHeader.FirstOrChange = 2
                CommonDocumentPrint.CalcExpenseRatio(entHeader, entSiteManagement2, "2", entSiteManagement2.TargetAmountForRate, 0)
            End If

            '現場管理費データ
            If _baseParameter.FirstOrChange = 1 Then  '初回の場合
                ' Site management basis rows follow the common temporary and image-up sections in
                ' SK_DETAILS, because the sections are written in call order 1, 4, 2.
                SetSanteiKonkyoData(entSiteManagement1, entDetail, 2)
            Else
                SetSanteiKonkyoData(entSiteManagement2, entDetail, 2)
            End If

            Dim strSiteManagement As String = String.Empty


            If _baseParameter.FirstOrChange = 1 Then
                strSiteManagement = entHeader.SiteManagementCosts.ToString
            Else
                strSiteManagement = entHeader.SiteManagementCostsChange.ToString
            End If

            If (Len(Trim(strSiteManagement)) > 0) AndAlso entSiteManagement1.RateAssignment < 1000 Then
                amount = " " & Trim(strSiteManagement)
            End If

            cntGyo = cntGyo + 1

            entUchiwakeDetailWork.Indent = "2"
            entUchiwakeDetailWork.Nbr = cntGyo
            entUchiwakeDetailWork.KousyuNbr = 9
            entUchiwakeDetailWork.Himoku1 = "現場管理費"
            entUchiwakeDetailWork.Himoku2 = ""
            entUchiwakeDetailWork.Himoku3 = ""
            entUchiwakeDetailWork.Volume1 = 1
            entUchiwakeDetailWork.Tani = "式"
            entUchiwakeDetailWork.Tanka1 = ""
            entUchiwakeDetailWork.Kingaku1 = entSiteManagement1.Costs
            entUchiwakeDetailWork.Volume2 = ""
            entUchiwakeDetailWork.Tanka2 = ""
            entUchiwakeDetailWork.Kingaku2 = SetChangeItem(entSiteManagement2.Costs)
            entUchiwakeDetailWork.KeihiKbn = ""
            entUchiwakeDetailWork.Tekiyo1 = ""
            entUchiwakeDetailWork.Tekiyo2 = ""
            entUchiwakeDetailWork.Tekiyo3 = ""

            '2018/09/19 内訳書集計（通常）追加
            SetUchiwakeDetailData(entUchiwakeDetailWork, data)

            '工事原価
            Dim constructionCosts1A As Decimal = PureConstructionCosts1 + entSiteManagement1.Costs   '工事原価
            Dim constructionCosts2A As Decimal = PureConstructionCosts2 + entSiteManagement2.Costs   '工事原価

            '工事原価のログ
            Console.WriteLine("工事原価　ConstructionCosts1 = " & PureConstructionCosts1 & " + " & entSiteManagement1.Costs)
            Console.WriteLine("工事原価　ConstructionCosts2 = " & PureConstructionCosts2 & " + " & entSiteManagement2.Costs)

            cntGyo = cntGyo + 1

            '2018/09/19 内訳書集計（通常）追加

            entUchiwakeDetailWork.Indent = "1"
            entUchiwakeDetailWork.Nbr = cntGyo
            entUchiwakeDetailWork.KousyuNbr = 9
            entUchiwakeDetailWork.Himoku1 = "工事原価"
            entUchiwakeDetailWork.Himoku2 = ""
            entUchiwakeDetailWork.Himoku3 = ""
            entUchiwakeDetailWork.Volume1 = 1
            entUchiwakeDetailWork.Tani = "式"
            entUchiwakeDetailWork.Tanka1 = ""
            entUchiwakeDetailWork.Kingaku1 = constructionCosts1A
            entUchiwakeDetailWork.Volume2 = ""
            entUchiwakeDetailWork.Tanka2 = ""
            entUchiwakeDetailWork.Kingaku2 = SetChangeItem(constructionCosts2A)
            entUchiwakeDetailWork.KeihiKbn = ""
            entUchiwakeDetailWork.Tekiyo1 = ""
            entUchiwakeDetailWork.Tekiyo2 = ""
            entUchiwakeDetailWork.Tekiyo3 = ""

            '2018/09/19 内訳書集計（通常）追加
            SetUchiwakeDetailData(entUchiwakeDetailWork, data)


            '一般管理費等（→共仮対象額）を取得
            Dim entTemporaryTargetAmount As DocumentPrintEntity = New DocumentPrintEntity
            entTemporaryTargetAmount.FirstOrChange = 1

            ' The general management target comes from CalcGeneralManagementCostAmount. The string
            ' built next is for display and logging only and takes no part in the amount.
            entTemporaryTargetAmount.TargetAmountForMoney =
                CommonDocumentPrint.CalcGeneralManagementCostAmount(constructionCosts1A, allCommonTempory1, allDic1, entDisposalExpense1.TargetAmountForMoney)

            ' The displayed terms are cost of construction − D2 − D6 + D8 + (−E6 + E8) + (−F2 − F6
            ' + F8) + disposal target, each read from the first-side work tables.
            Dim calcFomula1 As String = entTemporaryTargetAmount.TargetAmountForMoney.ToString("#,0") & " = " & constructionCosts1A.ToString("#,0") & " - " &
                     CDec(allCommonTempory1.Item("D2")).ToString("#,0") & " - " &
                     CDec(allCommonTempory1.Item("D6")).ToString("#,0") & " + " &
                     CDec(allCommonTempory1.Item("D8")).ToString("#,0") & " +  ( " &
                     (-allDic1("E", "6")).ToString("#,0") & " + " &
                     allDic1("E", "8").ToString("#,0") & " )  +  ( " &
                     (-allDic1("F", "2")).ToString("#,0") & " - " &
                      allDic1("F", "6").ToString("#,0") & " + " &
                      allDic1("F", "8").ToString("#,0") & " ) + " &
                     entDisposalExpense1.TargetAmountForMoney.ToString("#,0")
            Console.WriteLine("一般管理費の対象額（G15)＝G14-D2-D6+D8+(-E6+E8)+(-D\F2+F6+F8)+G2  " & calcFomula1)

            entTemporaryTargetAmount.TargetAmountForRate = entTemporaryTargetAmount.TargetAmountForMoney
            entTemporaryTargetAmount.HimokuV1 = constructionCosts1A.ToString("#,0")
            entTemporaryTargetAmount.HimokuV2 = entDisposalExpense1.TargetAmountForMoney.ToString("#,0")
            entTemporaryTargetAmount.CalcValue1 = entTemporaryTargetAmount.TargetAmountForMoney.ToString("#,0")
            entTemporaryTargetAmount.CalcFomula1 = calcFomula1
            entHeader.FirstOrChange = 1
            ' The code "3" is the general management category, matching SetSanteiKonkyoData(…, 3)
            ' below.
            CommonDocumentPrint.CalcExpenseRatio(entHeader, entTemporaryTargetAmount, "3", entTemporaryTargetAmount.TargetAmountForRate, 0)

            '費用計算单価取得

            Dim costKbn As String = ""
            Dim expenseRate As Decimal = Nothing
            ' GetHosyohi returns the amount that is later added to Ipan in the general management
            ' row. expenseRate and costKbn are passed along with the "local" argument.
            Dim cost As Decimal = CommonDocumentPrint.GetHosyohi(entHeader, entTemporaryTargetAmount.TargetAmountForMoney, expenseRate, costKbn, "local")
            Dim Ipan As Decimal = Nothing
            Dim IpanRate As Decimal = Nothing

            ' Ipan and IpanRate change only through this call. They become the general management
            ' row (Ipan + cost) and the construction price (IpanRate). The last argument passes
            ' the first-side outsourcing amount stored under ("8", "00").
            CommonDocumentPrint.IPankanrihikeisan(entHeader, constructionCosts1A, entTemporaryTargetAmount.Costs, cost, Ipan, IpanRate, 0,
                              _reportCommonTemporaryConstruction1("8", "00"))

            '一般管理費等
            Dim entGeneralManagementCosts2 As DocumentPrintEntity = New DocumentPrintEntity

            entGeneralManagementCosts2.FirstOrChange = 2
            Dim costKbn2 As String = ""
            Dim expenseRate2 As Decimal = Nothing
            Dim cost2 As Decimal = Nothing
            Dim Ipan2 As Decimal = Nothing
            Dim IpanRate2 As Decimal = Nothing

            ' Decimals declared as Nothing start at 0. On the first-only path they are zeroed
            ' explicitly, so the change general management and construction price are 0.
            If _baseParameter.FirstOrChange = 1 Then
                cost2 = 0
                Ipan2 = 0
                IpanRate2 = 0
            Else
                ' The change side repeats the first-side sequence with the change tables and the
                ' change cost of construction, and also gets its own basis section.
                entGeneralManagementCosts2.TargetAmountForMoney =
                 CommonDocumentPrint.CalcGeneralManagementCostAmount(constructionCosts2A, allCommonTempory2, allDic2, entDisposalExpense2.TargetAmountForMoney)
                calcFomula1 = entGeneralManagementCosts2.TargetAmountForMoney.ToString("#,0") & " = " & constructionCosts2A.ToString("#,0") & " - " &
                          CDec(allCommonTempory2.Item("D2")).ToString("#,0") & " - " &
                          CDec(allCommonTempory2.Item("D6")).ToString("#,0") & " + " &
                          CDec(allCommonTempory2.Item("D8")).ToString("#,0") & " +  ( " &
                          (-allDic2("E", "6")).ToString("#,0") & " + " &
                          allDic2("E", "8").ToString("#,0") & " )  +  ( " &
                          (-allDic2("F", "2")).ToString("#,0") & " - " &
                           allDic2("F", "6").ToString("#,0") & " + " &
                           allDic2("F", "8").ToString("#,0") & " ) + " &
                          entDisposalExpense2.TargetAmountForMoney.ToString("#,0")
                Console.WriteLine("一般管理費の対象額（G15)＝G14-D2-D6+D8+(-E6+E8)+(-D\F2+F6+F8)+G2  " & calcFomula1)

                entGeneralManagementCosts2.TargetAmountForRate = entGeneralManagementCosts2.TargetAmountForMoney
                entGeneralManagementCosts2.HimokuV1 = constructionCosts2A.ToString("#,0")
                entGeneralManagementCosts2.HimokuV2 = entDisposalExpense2.TargetAmountForMoney.ToString("#,0")
                entGeneralManagementCosts2.CalcValue1 = entGeneralManagementCosts2.TargetAmountForMoney.ToString("#,0")
                entGeneralManagementCosts2.CalcFomula1 = calcFomula1
                entHeader.FirstOrChange = 2
                CommonDocumentPrint.CalcExpenseRatio(entHeader, entGeneralManagementCosts2, "3", entGeneralManagementCosts2.TargetAmountForRate, 0)

                cost2 = CommonDocumentPrint.GetHosyohi(entHeader, entGeneralManagementCosts2.TargetAmountForMoney, expenseRate2, costKbn2, "local")
                '一般管理費など端数処理由来の差額を計算
                CommonDocumentPrint.IPankanrihikeisan(entHeader, constructionCosts2A, entGeneralManagementCosts2.Costs, cost2, Ipan2, IpanRate2, 0,
                              _reportCommonTemporaryConstruction2("8", "00"))

            End If
            '一般管理費等データ
            If _baseParameter.FirstOrChange = 1 Then  '初回の場合
                ' General management basis rows are the last section written to SK_DETAILS before
                ' the table is attached.
                SetSanteiKonkyoData(entTemporaryTargetAmount, entDetail, 3)
            Else
                SetSanteiKonkyoData(entGeneralManagementCosts2, entDetail, 3)
            End If


            Dim IpanSum1 As Decimal = Nothing
            Dim IpanSum2 As Decimal = Nothing
            ' IpanRate becomes the construction price on each side. IpanSum2 stays 0 for an
            ' initial estimate.
            IpanSum1 = IpanRate
            If _baseParameter.FirstOrChange <> 1 Then
                IpanSum2 = IpanRate2
            End If

            Dim strGeneralManagementCosts As String = String.Empty
            Dim strGeneralManagementCostsChange As String = String.Empty
            strGeneralManagementCosts = entHeader.GeneralManagementCosts.ToString
            strGeneralManagementCostsChange = entHeader.GeneralManagementCostsChange.ToString

            amount = String.Empty
            If (Len(Trim(strGeneralManagementCosts)) > 0) Then
                amount = Trim(strGeneralManagementCosts)
            Else
                amount = "調整前 " & Format(entTemporaryTargetAmount.Costs, "#,##0")
            End If

            amount = String.Empty
            If (Len(Trim(strGeneralManagementCostsChange)) > 0) Then
                amount = Trim(strGeneralManagementCostsChange)
            Else
                amount = "調整前 " & Format(entGeneralManagementCosts2.Costs, "#,##0")
            End If

            cntGyo = cntGyo + 1

            entUchiwakeDetailWork.Indent = "2"
            entUchiwakeDetailWork.Nbr = cntGyo
            entUchiwakeDetailWork.KousyuNbr = 9
            entUchiwakeDetailWork.Himoku1 = "一般管理費等"
            entUchiwakeDetailWork.Himoku2 = ""
            entUchiwakeDetailWork.Himoku3 = ""
            entUchiwakeDetailWork.Volume1 = 1
            entUchiwakeDetailWork.Tani = "式"
            entUchiwakeDetailWork.Tanka1 = ""
            ' The general management row shows Ipan plus the amount from GetHosyohi, for example
            ' 12,000,000 + 300,000 = 12,300,000.
            entUchiwakeDetailWork.Kingaku1 = Ipan + cost
            entUchiwakeDetailWork.Volume2 = ""
            entUchiwakeDetailWork.Tanka2 = ""
            entUchiwakeDetailWork.Kingaku2 = SetChangeItem(Ipan2 + cost2)
            entUchiwakeDetailWork.KeihiKbn = ""
            entUchiwakeDetailWork.Tekiyo1 = ""
            entUchiwakeDetailWork.Tekiyo2 = ""
            entUchiwakeDetailWork.Tekiyo3 = ""

            '2018/09/19 内訳書集計（通常）追加
            SetUchiwakeDetailData(entUchiwakeDetailWork, data)

            ' SK_DETAILS is attached only after all its sections are written. A second call with
            ' the same reportData would fail here or at the header table.
            reportData.Tables.Add(entDetail)

            '業務委託料ここから
            If _reportCommonTemporaryConstruction1("8", "00") <> 0 OrElse _reportCommonTemporaryConstruction2("8", "00") <> 0 Then
                cntGyo = cntGyo + 1
                entUchiwakeDetailWork.Indent = "2"
                entUchiwakeDetailWork.Nbr = cntGyo
                entUchiwakeDetailWork.KousyuNbr = 9
                ' The label depends on the first character of OrderOrgan: a numeric 0 gives the
                ' outsourcing label, any other digit gives the lump-sum label. An empty OrderOrgan
                ' makes Substring throw, and a non-numeric first character makes CDbl throw.
                If CDbl(entHeader.OrderOrgan.ToString.Substring(0, 1)) = 0 Then
                    entUchiwakeDetailWork.Himoku1 = "業務委託料"
                Else
                    entUchiwakeDetailWork.Himoku1 = "一括計上価格"
                End If
                entUchiwakeDetailWork.Himoku2 = ""
                entUchiwakeDetailWork.Himoku3 = ""
                entUchiwakeDetailWork.Volume1 = 1
                entUchiwakeDetailWork.Tani = "式"
                entUchiwakeDetailWork.Tanka1 = ""
                entUchiwakeDetailWork.Kingaku1 = _reportCommonTemporaryConstruction1("8", "00")
                entUchiwakeDetailWork.Volume2 = ""
                entUchiwakeDetailWork.Tanka2 = ""
                entUchiwakeDetailWork.Kingaku2 = SetChangeItem(_reportCommonTemporaryConstruction2("8", "00"))
                entUchiwakeDetailWork.KeihiKbn = ""
                entUchiwakeDetailWork.Tekiyo1 = ""
                entUchiwakeDetailWork.Tekiyo2 = ""
                entUchiwakeDetailWork.Tekiyo3 = ""

                '2018/09/19 内訳書集計（通常）追加
                SetUchiwakeDetailData(entUchiwakeDetailWork, data)
            End If
            '工事価格ここから

            cntGyo = cntGyo + 1

            entUchiwakeDetailWork.Indent = "1"
            entUchiwakeDetailWork.Nbr = cntGyo
            entUchiwakeDetailWork.KousyuNbr = 9
            entUchiwakeDetailWork.Himoku1 = "工事価格"
            entUchiwakeDetailWork.Himoku2 = ""
            entUchiwakeDetailWork.Himoku3 = ""
            entUchiwakeDetailWork.Volume1 = 1
            entUchiwakeDetailWork.Tani = "式"
            entUchiwakeDetailWork.Tanka1 = ""
            ' The construction price row shows IpanRate from IPankanrihikeisan directly, not a sum
            ' of the rows above.
            entUchiwakeDetailWork.Kingaku1 = IpanSum1
            entUchiwakeDetailWork.Volume2 = ""
            entUchiwakeDetailWork.Tanka2 = ""
            entUchiwakeDetailWork.Kingaku2 = SetChangeItem(IpanSum2)
            entUchiwakeDetailWork.KeihiKbn = ""
            entUchiwakeDetailWork.Tekiyo1 = ""
            entUchiwakeDetailWork.Tekiyo2 = ""
            entUchiwakeDetailWork.Tekiyo3 = ""

            '2018/09/19 内訳書集計（通常）追加
            SetUchiwakeDetailData(entUchiwakeDetailWork, data)

            '消費税相当額
            Dim entVat1 As Decimal = OriginalFunctions.TC(IpanSum1 * CDec(Trim(entHeader.ShohiZei.ToString)) / 100, 1)
            Dim entVat2 As Decimal = OriginalFunctions.TC(IpanSum2 * CDec(Trim(entHeader.ShohiZei.ToString)) / 100, 1)

            cntGyo = cntGyo + 1
            entUchiwakeDetailWork.Indent = "1"
            entUchiwakeDetailWork.Nbr = cntGyo
            entUchiwakeDetailWork.KousyuNbr = 9
            entUchiwakeDetailWork.Himoku1 = "消費税相当額"
            entUchiwakeDetailWork.Himoku2 = ""
            entUchiwakeDetailWork.Himoku3 = ""
            entUchiwakeDetailWork.Volume1 = 1
            entUchiwakeDetailWork.Tani = "式"
            entUchiwakeDetailWork.Tanka1 = ""
            entUchiwakeDetailWork.Kingaku1 = entVat1
            entUchiwakeDetailWork.Volume2 = ""
            entUchiwakeDetailWork.Tanka2 = ""
            entUchiwakeDetailWork.Kingaku2 = SetChangeItem(entVat2)
            entUchiwakeDetailWork.KeihiKbn = ""
            entUchiwakeDetailWork.Tekiyo1 = ""
            entUchiwakeDetailWork.Tekiyo2 = ""
            entUchiwakeDetailWork.Tekiyo3 = ""

            '2018/09/19 内訳書集計（通常）追加
            SetUchiwakeDetailData(entUchiwakeDetailWork, data)

            '工事費計
            Dim sumcostConstruction1 As Decimal = IpanSum1 + entVat1
            Dim sumcostConstruction2 As Decimal = IpanSum2 + entVat2

            cntGyo = cntGyo + 1

            entUchiwakeDetailWork.Indent = "1"
            entUchiwakeDetailWork.Nbr = cntGyo
            entUchiwakeDetailWork.KousyuNbr = 9
            entUchiwakeDetailWork.Himoku1 = "工事費計"
            entUchiwakeDetailWork.Himoku2 = ""
            entUchiwakeDetailWork.Himoku3 = ""
            entUchiwakeDetailWork.Volume1 = 1
            entUchiwakeDetailWork.Tani = "式"
            entUchiwakeDetailWork.Tanka1 = ""
            entUchiwakeDetailWork.Kingaku1 = sumcostConstruction1
            entUchiwakeDetailWork.Volume2 = ""
            entUchiwakeDetailWork.Tanka2 = ""
            entUchiwakeDetailWork.Kingaku2 = SetChangeItem(sumcostConstruction2)
            entUchiwakeDetailWork.KeihiKbn = ""
            entUchiwakeDetailWork.Tekiyo1 = ""
            entUchiwakeDetailWork.Tekiyo2 = ""
            entUchiwakeDetailWork.Tekiyo3 = ""

            '2018/09/19 内訳書集計（通常）追加
            SetUchiwakeDetailData(entUchiwakeDetailWork, data)

        Catch ex As DbException
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

#End Region
End Class
End Namespace
