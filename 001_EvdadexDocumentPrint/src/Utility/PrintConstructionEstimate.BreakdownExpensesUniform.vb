' Builds the expense breakdown rows of a construction estimate and appends them to the DataTable
' passed in, with two amount series side by side in each row. It first copies the KK_DETAILS rows
' of reportData into data, numbered after the existing rows and indented two steps deeper.
' Sections headed by either of two lump-sum labels are skipped. It then works out, for each
' series, the common temporary cost, net construction cost, site management base, overheads,
' construction price, consumption tax and total. It writes one row per figure through a single
' reused ConstructionDetailEntity and SetUchiwakeDetailData. The class fields it reads
' (reportData, the direct and common temporary cost tables, _baseParameter,
' _directConstructionDataCnt) must be set before it runs.
Imports System.Data
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports System.Windows.Forms
Imports Evdadex.Operation.OriginalFunctions
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard

Namespace Utility
    Partial Public Class PrintConstructionEstimate
        Implements IDisposable

        ''' <summary>
        ''' 経費の内訳明細
        ''' </summary>
        ''' <history>
        '''  [2013/10/22] 一式抽出_工事価格への反映
        ''' </history>
        ''' <remarks></remarks>
        Private Sub MakeUchiwakeDataExpensesUniform(ByRef data As DataTable, _
                                                    ByVal entHeader As DocumentPrintEntity)

            ' Running row number. Every row added below takes the next value, except the common
            ' temporary cost row, which uses _directConstructionDataCnt + 2 and does not advance
            ' it.
            Dim startCell As Integer
            ' One entity is reused for every summary row. Each block reassigns all its fields
            ' before SetUchiwakeDetailData, so a new row must set every field or it inherits the
            ' previous row's values.
            Dim entDetails As New ConstructionDetailEntity
            ' Tells the copy loop whether it is inside a section that must be left out.
            Dim dataOrderGivenFlg As Boolean = False

            ' Only DbException is caught below. Any other exception, such as a failed decimal
            ' conversion, leaves the method without being logged.
            Try

                '▼▼▼内訳の行を入れなおす場合の開始行▼▼▼
                startCell = (From row As DataRow In data.Rows Where row("BreakdownDetailDataFlag") = 0 Select Nbr = Parse.ToInteger(row("Nbr"), False)).Max + 3

                ' Start position, traced: a largest Nbr of 10 gives 13. With 12 KK_DETAILS rows,
                ' 13 >= 13, so numbering restarts at _directConstructionDataCnt + 3. With 20 rows
                ' it continues from 20. If no row has flag 0, Max on the empty sequence throws
                ' InvalidOperationException.
                If startCell >= reportData.Tables("KK_DETAILS").Rows.Count + 1 Then
                    startCell = _directConstructionDataCnt + 3
                Else
                    startCell = reportData.Tables("KK_DETAILS").Rows.Count
                End If

                dataOrderGivenFlg = False

                ' Rows are copied in table order because the skip state set on a KousyuNbr "1" row
                ' applies to every following row until the next KousyuNbr "1" row.
                For Each row As DataRow In reportData.Tables("KK_DETAILS").Rows
                    If row("KousyuNbr").ToString = "1" Then
                        ' A section whose head row carries either lump-sum label is dropped as a
                        ' whole, head row included. Any other head row turns copying back on.
                        If row("Himoku1").ToString = "一括計上価格" Or row("Himoku1").ToString = "業務委託料" Then
                            dataOrderGivenFlg = True
                        Else
                            dataOrderGivenFlg = False
                        End If
                    End If

                    If dataOrderGivenFlg = False Then
                        Dim newRow As DataRow = data.NewRow
                        ' newRow takes a copy of the KK_DETAILS row's values, so the Nbr,
                        ' KousyuNbr and Indent values set below change only data and leave
                        ' reportData as it is.
                        newRow.ItemArray = row.ItemArray
                        ' The number is increased before it is assigned. The first copied row
                        ' therefore gets startCell + 1, and startCell ends on the last number
                        ' used.
                        startCell += 1
                        newRow("Nbr") = startCell
                        ' Each copied row moves one level down in the work hierarchy, so KousyuNbr
                        ' 1 becomes 2.
                        newRow("KousyuNbr") = Int(row("KousyuNbr").ToString) + 1
                        ' The indent grows by two only below 6. For example, 3 becomes 5, while 6
                        ' or more is kept, which caps the depth.
                        If row("Indent").ToString < 6 Then
                            newRow("Indent") = Int(row("Indent").ToString) + 2
                        Else
                        End If
                        data.Rows.Add(newRow)
                    Else
                    End If
                Next

                '▲▲▲内訳の行を入れなおす場合の開始行▲▲▲

                Dim entHead As New DocumentPrintEntity
                ' Holds the second series' common temporary amount, which is later passed as the
                ' base for that series' disposal cost.
                Dim entKojiKa As New DocumentPrintEntity
                ' Variables come in pairs. The plain name (or the name ending in 2) belongs to the
                ' first series and fills Kingaku1. The name ending in Sync (or 22) belongs to the
                ' second series and fills Kingaku2.
                Dim genbakanritaisyogaku As Decimal
                Dim genbakanritaisyogakuSync As Decimal

                Dim bufJunkojihi As Decimal 'ｳ=純工事費
                Dim bufJunkojihiSync As Decimal 'ｳ=純工事費
                Dim kanritusyohizeigakuFORMarume As Decimal
                Dim kanritusyohizeigakuFORMarumeSync As Decimal
                Dim SyouhiZeiFORMarume As Decimal
                Dim SyouhiZeiFORMarumeSync As Decimal
                Dim ExSyokeihi2 As Decimal
                Dim ExSyokeihi22 As Decimal
                Dim KoujiKakaku2 As Decimal
                Dim KoujiKakaku22 As Decimal
                Dim Koujihikei2 As Decimal
                Dim Koujihikei22 As Decimal

                '直接工事費計
                Dim TotalOne As Decimal = Convert.ToDecimal(_reportDirectConstructionCosts1("00").ToString)
                Dim TotalOneSync As Decimal = Convert.ToDecimal(_reportDirectConstructionCosts2("00").ToString)

                '諸経費等
                Dim _reportCommonTemporaryConstructionSho1 As New Hashtable
                ' These local tables exist per series. They are handed to ReplaceToWork with that
                ' series' direct total and source tables, and every later figure for the series
                ' reads them, not the fields.
                Dim _reportCommonTemporaryConstructionNashiBuffers1 As New Dic3(Of String, String, Decimal)
                Dim _reportCommonTemporaryConstructionSho2 As New Hashtable
                Dim _reportCommonTemporaryConstructionNashiBuffers2 As New Dic3(Of String, String, Decimal)

                ReplaceToWork(_reportCommonTemporaryConstructionSho1, _
                              _reportCommonTemporaryConstructionNashiBuffers1, _
                              TotalOne, _
                              _reportDirectConstructionCosts1, _
                              _reportCommonTemporaryConstruction1)
                ReplaceToWork(_reportCommonTemporaryConstructionSho2, _
                              _reportCommonTemporaryConstructionNashiBuffers2, _
                              TotalOneSync, _
                              _reportDirectConstructionCosts2, _
                              _reportCommonTemporaryConstruction2)

                '④(10)	共通仮設費
                entHead.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_baseParameter.WorkKubun, _reportCommonTemporaryConstructionSho1, _reportCommonTemporaryConstructionNashiBuffers1)
                entHead.TargetAmountForRate = entHead.TargetAmountForRate

                '1回目の場合は0を返却
                If _baseParameter.FirstOrChange = 1 Then
                    entKojiKa.TargetAmountForMoney = 0
                Else
                    entKojiKa.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_baseParameter.WorkKubun, _reportCommonTemporaryConstructionSho2, _reportCommonTemporaryConstructionNashiBuffers2)
                End If

                '廃棄物処理費（共通仮設費から廃棄費を取得）
                Dim entWasteDispoCommon As New DocumentPrintEntity
                '共通仮設費からかかる廃棄物処理費を計上している場合
                entWasteDispoCommon.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(entWasteDispoCommon, _reportCommonTemporaryConstructionSho1, _reportCommonTemporaryConstructionNashiBuffers1, entHead.TargetAmountForMoney)
                Dim entWasteDispoMain As New DocumentPrintEntity
                '1回目の場合は0を返却
                If _baseParameter.FirstOrChange = 1 Then
                    entWasteDispoMain.TargetAmountForMoney = 0
                Else
                    ' The second series uses its own buffers and entKojiKa's amount, which mirrors
                    ' the first-series call above.
                    entWasteDispoMain.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(entWasteDispoMain, _reportCommonTemporaryConstructionSho2, _reportCommonTemporaryConstructionNashiBuffers2, entKojiKa.TargetAmountForMoney)
                End If

                Console.WriteLine("内訳書（諸雑費一律）/共通仮設費")
                '┣共通仮設費(10)
                Dim GpojiMi As Decimal = _reportCommonTemporaryConstructionNashiBuffers1("E", "11") + _reportCommonTemporaryConstructionNashiBuffers1("F", "11") + 0 + 0
                Dim GpojiMi2 As Decimal = _reportCommonTemporaryConstructionNashiBuffers2("E", "11") + _reportCommonTemporaryConstructionNashiBuffers2("F", "11") + 0 + 0

                '元請より先に(緑)をを先に計算する
                '諸経費
                Dim InnerShokeihi As Decimal = 0
                Dim InnerShokeihi22 As Decimal = 0

                '共通仮設費,純工事費,仮設材損料があれば「中項目　共通仮設費(10)」を作成
                If GpojiMi + GpojiMi2 > 0 Then
                    '中項目　共通仮設費(10)
                    entDetails.Indent = 1
                    entDetails.Nbr = _directConstructionDataCnt + 2
                    entDetails.KousyuNbr = 9
                    entDetails.Himoku1 = "共通仮設費"
                    entDetails.Himoku2 = ""
                    entDetails.Himoku3 = ""
                    entDetails.Volume1 = 1
                    entDetails.Tani = "式"
                    entDetails.Tanka1 = ""
                    entDetails.Kingaku1 = USNG(12, 0, 15, ",", GpojiMi)
                    entDetails.Volume2 = ""
                    entDetails.Tanka2 = ""
                    entDetails.Kingaku2 = SetChangeItem(USNG(12, 0, 15, ",", GpojiMi2))
                    entDetails.KeihiKbn = ""
                    entDetails.Tekiyo1 = ""
                    entDetails.Tekiyo2 = ""
                    entDetails.Tekiyo3 = ""

                    SetUchiwakeDetailData(entDetails, data)
                End If
                ' Net construction cost is the direct total plus the common temporary cost. For
                ' example, 1,000,000 + 50,000 = 1,050,000.
                bufJunkojihi = TotalOne + GpojiMi
                bufJunkojihiSync = TotalOneSync + GpojiMi2

                ' From here every summary row takes the next consecutive number after the copied
                ' rows.
                startCell = startCell + 1
                '中項目　純工事費(11)
                entDetails.Indent = 1
                entDetails.Nbr = startCell
                entDetails.KousyuNbr = 9
                entDetails.Himoku1 = "純工事費"
                entDetails.Himoku2 = ""
                entDetails.Himoku3 = ""
                entDetails.Volume1 = 1
                entDetails.Tani = "式"
                entDetails.Tanka1 = ""
                entDetails.Kingaku1 = USNG(12, 0, 15, ",", bufJunkojihi)
                entDetails.Volume2 = ""
                entDetails.Tanka2 = ""
                entDetails.Kingaku2 = SetChangeItem(USNG(12, 0, 15, ",", bufJunkojihiSync))
                entDetails.KeihiKbn = ""
                entDetails.Tekiyo1 = ""
                entDetails.Tekiyo2 = ""
                entDetails.Tekiyo3 = ""

                SetUchiwakeDetailData(entDetails, data)

                '現場管理費率(表題情報入力シートの数値)　それを基にした現場管理費
                Dim GenbaKanri As Decimal
                ' The rate is entered as a percentage, so 25 becomes 0.25. Both series use the
                ' same rate.
                GenbaKanri = CDec(entHeader.ExpensesCorrectionRate) / 100
                ' The base for site management cost comes from the work category, the disposal
                ' cost, the net construction cost and this series' buffers. The first-series base
                ' is then multiplied by the rate, so 1,050,000 × 0.25 = 262,500 before TC.
                genbakanritaisyogaku = CommonDocumentPrint.Genbakanritaisyogaku(_baseParameter.WorkKubun, entWasteDispoCommon.TargetAmountForMoney, bufJunkojihi, _reportCommonTemporaryConstructionSho1, _reportCommonTemporaryConstructionNashiBuffers1, Nothing)
                kanritusyohizeigakuFORMarume = TC(genbakanritaisyogaku * GenbaKanri, 1)

                genbakanritaisyogakuSync = CommonDocumentPrint.Genbakanritaisyogaku(_baseParameter.WorkKubun, entWasteDispoMain.TargetAmountForMoney, bufJunkojihiSync, _reportCommonTemporaryConstructionSho2, _reportCommonTemporaryConstructionNashiBuffers2, Nothing)
                kanritusyohizeigakuFORMarumeSync = TC(genbakanritaisyogakuSync * GenbaKanri, 1)

                Dim JOhosyoKenHilist As String = ""
                Dim JOhosyoKenHi As Decimal
                Dim JOhosyoKenHiSync As Decimal
                ' Both series pass the same list string and the "local" argument, so the second
                ' call sees whatever state the first left in that variable.
                CommonDocumentPrint.GetHosyohi(entHeader, genbakanritaisyogaku, JOhosyoKenHi, JOhosyoKenHilist, "local")
                CommonDocumentPrint.GetHosyohi(entHeader, genbakanritaisyogakuSync, JOhosyoKenHiSync, JOhosyoKenHilist, "local")

                '1-8 諸経費
                ExSyokeihi2 = 0
                KoujiKakaku2 = 0
                ExSyokeihi22 = 0
                KoujiKakaku22 = 0

                '共通仮設費記載行用計算処理
                '----------------------------------------------------------------------------------------------
                Dim BufMyKyoutuKasetu As Decimal
                Dim BufMyKyoutuKasetuSync As Decimal

                ' Key ("8","00") is read from the fields, not the local buffers. The value is both
                ' passed to the overhead calculation and printed in the extra overhead row.
                BufMyKyoutuKasetu = _commonTemporaryConstruction1("8", "00")
                BufMyKyoutuKasetuSync = _commonTemporaryConstruction2("8", "00")

                '----------------------------------------------------------------------------------------------

                Call Syokeihikeisan(entHeader, _
                                    bufJunkojihi, _
                                    kanritusyohizeigakuFORMarume, _
                                    Decimal.Zero, _
                                    ExSyokeihi2, _
                                    KoujiKakaku2, _
                                    Decimal.Zero, _
                                    BufMyKyoutuKasetu)

                ' The second series' results go to ExSyokeihi22 and KoujiKakaku22, which fill
                ' Kingaku2 of the overhead and construction price rows.
                Call Syokeihikeisan(entHeader, _
                                    bufJunkojihiSync, _
                                    kanritusyohizeigakuFORMarumeSync, _
                                    Decimal.Zero, _
                                    ExSyokeihi22, _
                                    KoujiKakaku22, _
                                    Decimal.Zero, _
                                    BufMyKyoutuKasetuSync)

                '⑥諸経費
                startCell = startCell + 1
                '中項目　諸経費(12)
                entDetails.Indent = 2
                entDetails.Nbr = startCell
                entDetails.KousyuNbr = 9
                entDetails.Himoku1 = "諸経費"
                entDetails.Himoku2 = ""
                entDetails.Himoku3 = ""
                entDetails.Volume1 = 1
                entDetails.Tani = "式"
                entDetails.Tanka1 = ""
                entDetails.Kingaku1 = USNG(12, 0, 15, ",", ExSyokeihi2)
                entDetails.Volume2 = ""
                entDetails.Tanka2 = ""
                entDetails.Kingaku2 = SetChangeItem(USNG(12, 0, 15, ",", ExSyokeihi22))
                entDetails.KeihiKbn = ""
                entDetails.Tekiyo1 = ""
                entDetails.Tekiyo2 = ""
                entDetails.Tekiyo3 = ""

                SetUchiwakeDetailData(entDetails, data)

                ' The extra overhead row is added only when either series has a non-zero
                ' ("8","00") entry. Otherwise the construction price row follows the overheads
                ' directly.
                If _commonTemporaryConstruction1("8", "00") <> 0 OrElse _commonTemporaryConstruction2("8", "00") <> 0 Then
                    startCell = startCell + 1
                    '項目　諸経費追加(12-1)
                    entDetails.Indent = 2
                    entDetails.Nbr = startCell
                    entDetails.KousyuNbr = 9
                    ' A first character of "0" in OrderOrgan selects one label and anything else
                    ' selects the other. These are the same two labels that make the copy loop
                    ' skip a section. An empty OrderOrgan makes Substring throw.
                    If entHeader.OrderOrgan.ToString.Substring(0, 1) = 0 Then
                        entDetails.Himoku1 = "業務委託料"
                    Else
                        entDetails.Himoku1 = "一括計上価格"
                    End If
                    entDetails.Himoku2 = ""
                    entDetails.Himoku3 = ""
                    entDetails.Volume1 = 1
                    entDetails.Tani = "式"
                    entDetails.Tanka1 = ""
                    entDetails.Kingaku1 = USNG(12, 0, 15, ",", BufMyKyoutuKasetu)
                    entDetails.Volume2 = ""
                    entDetails.Tanka2 = ""
                    entDetails.Kingaku2 = SetChangeItem(USNG(12, 0, 15, ",", BufMyKyoutuKasetuSync))
                    entDetails.KeihiKbn = ""
                    entDetails.Tekiyo1 = ""
                    entDetails.Tekiyo2 = ""
                    entDetails.Tekiyo3 = ""

                    SetUchiwakeDetailData(entDetails, data)
                End If
                startCell = startCell + 1
                '中項目　工事価格(13)
                entDetails.Indent = 1
                ' The construction price row shows the totals returned by Syokeihikeisan; they are
                ' not summed here.
                entDetails.Nbr = startCell
                entDetails.KousyuNbr = 9
                entDetails.Himoku1 = "工事価格"
                entDetails.Himoku2 = ""
                entDetails.Himoku3 = ""
                entDetails.Volume1 = 1
                entDetails.Tani = "式"
                entDetails.Tanka1 = ""
                entDetails.Kingaku1 = USNG(12, 0, 15, ",", KoujiKakaku2)
                entDetails.Volume2 = ""
                entDetails.Tanka2 = ""
                entDetails.Kingaku2 = SetChangeItem(USNG(12, 0, 15, ",", KoujiKakaku22))
                entDetails.KeihiKbn = ""
                entDetails.Tekiyo1 = ""
                entDetails.Tekiyo2 = ""
                entDetails.Tekiyo3 = ""
                SetUchiwakeDetailData(entDetails, data)

                '中項目　消費税相当額(14)
                SyouhiZeiFORMarume = TC(KoujiKakaku2 * CDec(Trim(entHeader.ShohiZei.ToString)) / 100, 1)
                SyouhiZeiFORMarumeSync = TC(KoujiKakaku22 * CDec(Trim(entHeader.ShohiZei.ToString)) / 100, 1)
                startCell = startCell + 1
                entDetails.Indent = 1
                entDetails.Nbr = startCell
                entDetails.KousyuNbr = 9
                entDetails.Himoku1 = "消費税相当額"
                entDetails.Himoku2 = ""
                entDetails.Himoku3 = ""
                entDetails.Volume1 = 1
                entDetails.Tani = "式"
                entDetails.Tanka1 = ""
                entDetails.Kingaku1 = USNG(12, 0, 15, ",", SyouhiZeiFORMarume)
                entDetails.Volume2 = ""
                entDetails.Tanka2 = ""
                entDetails.Kingaku2 = SetChangeItem(USNG(12, 0, 15, ",", SyouhiZeiFORMarumeSync))
                entDetails.KeihiKbn = ""
                entDetails.Tekiyo1 = ""
                entDetails.Tekiyo2 = ""
                entDetails.Tekiyo3 = ""
                SetUchiwakeDetailData(entDetails, data)

                '中項目　工事費計(15)
                Koujihikei2 = KoujiKakaku2 + SyouhiZeiFORMarume
                Koujihikei22 = KoujiKakaku22 + SyouhiZeiFORMarumeSync
                startCell = startCell + 1
                entDetails.Indent = 1
                entDetails.Nbr = startCell
                entDetails.KousyuNbr = 9
                entDetails.Himoku1 = "工事費計"
                entDetails.Himoku2 = ""
                entDetails.Himoku3 = ""
                entDetails.Volume1 = 1
                entDetails.Tani = "式"
                entDetails.Tanka1 = ""
                entDetails.Kingaku1 = USNG(12, 0, 15, ",", Koujihikei2)
                entDetails.Volume2 = ""
                entDetails.Tanka2 = ""
                entDetails.Kingaku2 = SetChangeItem(USNG(12, 0, 15, ",", Koujihikei22))
                entDetails.KeihiKbn = ""
                entDetails.Tekiyo1 = ""
                entDetails.Tekiyo2 = ""
                entDetails.Tekiyo3 = ""

                SetUchiwakeDetailData(entDetails, data)

            Catch ex As System.Data.Common.DbException
                ' Database errors are logged, and Throw re-raises the same exception with its
                ' original stack trace.
                Logger.WriteError(ex)
                Throw
            End Try


        End Sub
    End Class
End Namespace
