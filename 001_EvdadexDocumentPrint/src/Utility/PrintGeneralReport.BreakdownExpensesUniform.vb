Imports System.Data.Common

Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Logic
Imports Evdadex.Operation.OriginalFunctions
Imports System.Windows.Forms

Namespace Utility
    Partial Public Class PrintGeneralReport
        Implements IDisposable

#Region "内訳明細標準単価方式の時　諸雑費一律計上項の共通仮設費を作成する"
        ''' <summary>
        ''' 内訳明細標準単価方式の時　諸雑費一律計上項の共通仮設費を作成する
        ''' </summary>
        ''' <param name="data">Excel用内訳明細データ</param>
        ''' <param name="entHeader">ヘッダー情報</param>
        Private Sub MakeUchiwakeDataExpensesUniform(ByRef data As DataTable, ByVal entHeader As DocumentPrintEntity)

            Try
                ' Appends the summary rows after the existing detail rows, in printed order. Each
                ' row takes the next number after the current highest Nbr, so the numbers stay
                ' consecutive and unique. If data has no rows, indexing the Select result throws.
                Dim maxNbr As Integer = CInt(data.Select("Nbr = Max(Nbr)")(0)("Nbr"))
                ' This one entity is reused for every appended row. Each block reassigns every
                ' field before SetUchiwakeDetailData, so any field left unset in a new row would
                ' carry over the previous row's value.
                Dim entDetail As New ConstructionDetailEntity
                ' These two entities carry only the disposal amounts before redistribution;
                ' TargetAmountForMoney is the one field that later steps read from them.
                Dim oldDisposalCosts1 As New DocumentPrintEntity
                Dim oldDisposalCosts2 As New DocumentPrintEntity

                '割返し前の処分費_M
                oldDisposalCosts1.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_entHeader.WorkKubun, _directConstructionCosts1, _commonTemporaryConstruction1)
                oldDisposalCosts1.TargetAmountForRate = oldDisposalCosts1.TargetAmountForRate
                '割返し前の処分費_D
                If _entHeader.FirstOrChange = 1 Then
                    ' When FirstOrChange is 1, only the original side is calculated here, so the
                    ' changed-side disposal amount is forced to 0 instead of being taken from the
                    ' suffix-2 tables.
                    oldDisposalCosts2.TargetAmountForMoney = 0
                Else
                    oldDisposalCosts2.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_entHeader.WorkKubun, _directConstructionCosts2, _commonTemporaryConstruction2)
                End If

                '割返し後の処分費_M
                Dim disposalCosts1 As New DocumentPrintEntity
                ' The amount before redistribution is passed in, so the old disposal cost must be
                ' computed first.
                disposalCosts1.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(disposalCosts1, _directConstructionCosts1, _commonTemporaryConstruction1, oldDisposalCosts1.TargetAmountForMoney)
                '割返し後の処分費_D
                Dim disposalCosts2 As New DocumentPrintEntity
                ' The same original-only rule applies to the redistributed amount: it is 0 rather
                ' than calculated, so the site management base for the changed side gets 0 as its
                ' disposal input.
                If _entHeader.FirstOrChange = 1 Then
                    disposalCosts2.TargetAmountForMoney = 0
                Else
                    disposalCosts2.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(disposalCosts2, _directConstructionCosts2, _commonTemporaryConstruction2, oldDisposalCosts2.TargetAmountForMoney)
                End If

                ' This is a console trace only. Nothing in the report reads it.
                Console.WriteLine("内訳書（諸雑費一律）/共通仮設費")

                '共通仮設費
                Dim kyotuKasetuhi1 As Decimal = _commonTemporaryConstruction1("E", "11") + _commonTemporaryConstruction1("F", "11") + 0 + 0
                ' The changed-side common temporary amount comes from the ("E","11") and
                ' ("F","11") cells. It is printed on the 共通仮設費 row and added into 純工事費 below.
                Dim kyotuKasetuhi2 As Decimal = _commonTemporaryConstruction2("E", "11") + _commonTemporaryConstruction2("F", "11") + 0 + 0

                ' Counts matches between detail rows and listed items. Only whether the count is
                ' above zero matters below.
                Dim kyotuKasetuhi_cnt As Integer = 0

                '共通仮設費_の_指定共通仮設費が存在するかをカウントする
                For Each row As DataRow In reportData.Tables("KK_DETAILS").Rows
                    ' Every key is tried against every row, so one row that matches several keys
                    ' adds more than once. The count only decides whether the two rows below are
                    ' written.
                    For Each item_M In _himokuList.n
                        If item_M.Value = row("Himoku1").ToString Then
                            ' A key qualifies only if it starts with "0" and converts to a number
                            ' below 8. For example "05" counts, while "08" and "15" do not. A key
                            ' that starts with "0" but is not numeric makes CInt throw.
                            If item_M.Key.Substring(0, 1) = "0" Then
                                If CInt(item_M.Key) < 8 Then
                                    kyotuKasetuhi_cnt = kyotuKasetuhi_cnt + 1
                                End If
                            End If

                        End If
                    Next
                Next

                ' These hold 純工事費 for each side. Both branches below set them, so the later totals
                ' have a value whether or not the 共通仮設費 and 純工事費 rows are printed.
                Dim junkouzi1 As Decimal = 0
                Dim junkouzi2 As Decimal = 0

                '表に出る種別を増やす
                If kyotuKasetuhi_cnt > 0 Then
                    ' Each written row first advances maxNbr, so Nbr stays consecutive after the
                    ' existing rows. A skipped row uses up no number.
                    maxNbr += 1

                    entDetail.Indent = "1"
                    entDetail.Nbr = maxNbr
                    entDetail.KousyuNbr = 9
                    entDetail.Himoku1 = "共通仮設費"
                    entDetail.Himoku2 = ""
                    entDetail.Himoku3 = ""
                    entDetail.Volume1 = "1"
                    entDetail.Tani = "式"
                    entDetail.Tanka1 = ""
                    ' Every amount in this method goes through the same USNG call with the same
                    ' arguments, so a change of format must be made at each call.
                    entDetail.Kingaku1 = CommonDocumentPrint.USNG(12, 0, 15, ",", kyotuKasetuhi1)
                    entDetail.Volume2 = ""
                    entDetail.Tanka2 = ""
                    ' Only the changed-side amount passes through SetChangeItem. The original-side
                    ' amount is set as formatted, and every row below follows the same pattern.
                    entDetail.Kingaku2 = SetChangeItem(CommonDocumentPrint.USNG(12, 0, 15, ",", kyotuKasetuhi2))
                    entDetail.KeihiKbn = ""
                    entDetail.Tekiyo1 = ""
                    entDetail.Tekiyo2 = ""
                    entDetail.Tekiyo3 = ""

                    SetUchiwakeDetailData(entDetail, data)

                    ' D11 is read through ToString, so a missing D11 key in either hashtable
                    ' throws here.
                    junkouzi1 = Convert.ToDecimal(_directConstructionCosts1("D11").ToString) + kyotuKasetuhi1
                    ' The changed side also reads the suffix-2 D11 cell and common temporary
                    ' amount in original-only mode; only the disposal figures are zeroed there.
                    junkouzi2 = Convert.ToDecimal(_directConstructionCosts2("D11").ToString) + kyotuKasetuhi2

                    ' 純工事費 takes the next number, so it always follows 共通仮設費 directly.
                    maxNbr += 1

                    entDetail.Indent = "1"
                    entDetail.Nbr = maxNbr
                    entDetail.KousyuNbr = 9
                    entDetail.Himoku1 = "純工事費"
                    entDetail.Himoku2 = ""
                    entDetail.Himoku3 = ""
                    entDetail.Volume1 = "1"
                    entDetail.Tani = "式"
                    entDetail.Tanka1 = ""
                    entDetail.Kingaku1 = CommonDocumentPrint.USNG(12, 0, 15, ",", junkouzi1)
                    entDetail.Volume2 = ""
                    entDetail.Tanka2 = ""
                    entDetail.Kingaku2 = SetChangeItem(CommonDocumentPrint.USNG(12, 0, 15, ",", junkouzi2))
                    entDetail.KeihiKbn = ""
                    entDetail.Tekiyo1 = ""
                    entDetail.Tekiyo2 = ""
                    entDetail.Tekiyo3 = ""

                    SetUchiwakeDetailData(entDetail, data)

                Else
                    ' This is the same 純工事費 as in the printed branch; only the two rows are
                    ' skipped, not the calculation. For example, D11 3,000,000 + common temporary
                    ' 200,000 gives 3,200,000 either way.
                    junkouzi1 = Convert.ToDecimal(_directConstructionCosts1("D11").ToString) + kyotuKasetuhi1
                    junkouzi2 = Convert.ToDecimal(_directConstructionCosts2("D11").ToString) + kyotuKasetuhi2

                End If

                ' keihi_ritsu comes from the first row only and is stored as a percentage. For
                ' example, 25 becomes 0.25. The same rate applies to both the original and changed
                ' sides.
                Dim kanri_ritsu As Decimal = data.Rows(0)("keihi_ritsu") / 100D

                '現場管理費の対象額_M
                Dim taisyogaku1 As Decimal = CommonDocumentPrint.Genbakanritaisyogaku(_entHeader.WorkKubun, disposalCosts1.TargetAmountForMoney, junkouzi1, _directConstructionCosts1, _commonTemporaryConstruction1, Nothing)
                ' The original-side site management amount is the base times the rate, passed to
                ' TC with 1. For example, 10,000,000 × 0.25 = 2,500,000 before TC.
                Dim genbakanri1 As Decimal = TC(taisyogaku1 * kanri_ritsu, 1)
                '現場管理費の対象額_D
                Dim taisyogaku2 As Decimal = TC(CommonDocumentPrint.Genbakanritaisyogaku(_entHeader.WorkKubun, disposalCosts2.TargetAmountForMoney, junkouzi2, _directConstructionCosts2, _commonTemporaryConstruction2, Nothing) * kanri_ritsu, 1)

                '契約保証費_M（現場管理費の対象額を正式に計算するため）
                Dim keiyakuHM As String = ""
                ' These two values and keiyakuHM are handed to GetHosyohi. keiyakuHM is one
                ' variable shared by both the original and changed calls.
                Dim keiyakuhosyoHimoku1 As Decimal = 0
                Dim keiyakuhosyoHimoku2 As Decimal = 0
                ' The original-side contract guarantee is taken from the site management base,
                ' taisyogaku1, not from the rate-applied genbakanri1.
                Dim Keiyakuhosyo1 As Decimal = CommonDocumentPrint.GetHosyohi(entHeader, taisyogaku1, keiyakuhosyoHimoku1, keiyakuHM, "local")
                ' The changed-side base is recomputed here instead of taken from taisyogaku2,
                ' because taisyogaku2 already holds the base times the rate. Both calls therefore
                ' receive a base before the rate.
                Dim Keiyakuhosyo2 As Decimal = CommonDocumentPrint.GetHosyohi(entHeader, CommonDocumentPrint.Genbakanritaisyogaku(_entHeader.WorkKubun, disposalCosts2.TargetAmountForMoney, junkouzi2, _directConstructionCosts2, _commonTemporaryConstruction2, Nothing), keiyakuhosyoHimoku2, keiyakuHM, "local")

                ' These four start at 0 and are handed to Syokeihikeisan. syokeihi1 and syohikei2
                ' are printed on the 諸経費 row straight after.
                Dim syokeihi1 As Decimal = 0
                Dim syohikei2 As Decimal = 0
                Dim syokeihikei_M As Decimal = 0
                Dim syokeihikei_D As Decimal = 0
                ' This call receives 純工事費, site management and contract guarantee for the original
                ' side. The changed-side call takes taisyogaku2 in the site management position.
                Syokeihikeisan(entHeader, junkouzi1, genbakanri1, Keiyakuhosyo1, syokeihi1, syokeihikei_M)
                Syokeihikeisan(entHeader, junkouzi2, taisyogaku2, Keiyakuhosyo2, syohikei2, syokeihikei_D)

                ' 諸経費 is always written, unlike the two rows above, which depend on
                ' kyotuKasetuhi_cnt.
                maxNbr += 1
                entDetail.Indent = "1"
                entDetail.Nbr = maxNbr
                entDetail.KousyuNbr = 9
                entDetail.Himoku1 = "諸経費"
                entDetail.Himoku2 = ""
                entDetail.Himoku3 = ""
                entDetail.Volume1 = "1"
                entDetail.Tani = "式"
                entDetail.Tanka1 = ""
                entDetail.Kingaku1 = CommonDocumentPrint.USNG(12, 0, 15, ",", syokeihi1)
                entDetail.Volume2 = ""
                entDetail.Tanka2 = ""
                entDetail.Kingaku2 = SetChangeItem(CommonDocumentPrint.USNG(12, 0, 15, ",", syohikei2))
                entDetail.KeihiKbn = ""
                entDetail.Tekiyo1 = ""
                entDetail.Tekiyo2 = ""
                entDetail.Tekiyo3 = ""

                SetUchiwakeDetailData(entDetail, data)

                '項目ずらし
                maxNbr += 1
                ' The 契約保証費 row shows the GetHosyohi results. The same values feed 工事価格, 消費税相当額
                ' and 工事費計 below.
                entDetail.Indent = "1"
                entDetail.Nbr = maxNbr
                entDetail.KousyuNbr = 9
                entDetail.Himoku1 = "契約保証費"
                entDetail.Himoku2 = ""
                entDetail.Himoku3 = ""
                entDetail.Volume1 = "1"
                entDetail.Tani = "式"
                entDetail.Tanka1 = ""
                entDetail.Kingaku1 = CommonDocumentPrint.USNG(12, 0, 15, ",", Keiyakuhosyo1)
                entDetail.Volume2 = ""
                entDetail.Tanka2 = ""
                entDetail.Kingaku2 = SetChangeItem(CommonDocumentPrint.USNG(12, 0, 15, ",", Keiyakuhosyo2))
                entDetail.KeihiKbn = ""
                entDetail.Tekiyo1 = ""
                entDetail.Tekiyo2 = ""
                entDetail.Tekiyo3 = ""

                SetUchiwakeDetailData(entDetail, data)


                ' This row appears only when either side has a nonzero "8","00" amount. When both
                ' are 0, the row and its number are skipped.
                If _commonTemporaryConstruction1("8", "00") <> 0 _
         OrElse _commonTemporaryConstruction2("8", "00") <> 0 Then
                    maxNbr += 1
                    entDetail.Indent = "1"
                    entDetail.Nbr = maxNbr
                    entDetail.KousyuNbr = 9
                    ' The label depends on the first character of OrderOrgan: "0" gives 業務委託料, and
                    ' anything else gives 一括計上価格. An empty OrderOrgan throws on Substring.
                    If entHeader.OrderOrgan.ToString.Substring(0, 1) = 0 Then
                        entDetail.Himoku1 = "業務委託料"
                    Else
                        entDetail.Himoku1 = "一括計上価格"
                    End If
                    entDetail.Himoku2 = ""
                    entDetail.Himoku3 = ""
                    entDetail.Volume1 = "1"
                    entDetail.Tani = "式"
                    entDetail.Tanka1 = ""
                    entDetail.Kingaku1 = CommonDocumentPrint.USNG(12, 0, 15, ",", _commonTemporaryConstruction1("8", "00"))
                    entDetail.Volume2 = ""
                    entDetail.Tanka2 = ""
                    entDetail.Kingaku2 = SetChangeItem(CommonDocumentPrint.USNG(12, 0, 15, ",", _commonTemporaryConstruction2("8", "00")))
                    entDetail.KeihiKbn = ""
                    entDetail.Tekiyo1 = ""
                    entDetail.Tekiyo2 = ""
                    entDetail.Tekiyo3 = ""

                    SetUchiwakeDetailData(entDetail, data)

                End If
                ' 工事価格 takes the next number, which is one higher when the optional ("8","00") row
                ' above was written.
                maxNbr += 1
                entDetail.Indent = "1"
                entDetail.Nbr = maxNbr
                entDetail.KousyuNbr = 9
                entDetail.Himoku1 = "工事価格"
                entDetail.Himoku2 = ""
                entDetail.Himoku3 = ""
                entDetail.Volume1 = "1"
                entDetail.Tani = "式"
                entDetail.Tanka1 = ""
                ' 工事価格 adds 純工事費, the contract guarantee and the ("8","00") amount. For example,
                ' 1,000,000 + 10,000 + 0 = 1,010,000, and the literal +0 term adds nothing.
                entDetail.Kingaku1 = CommonDocumentPrint.USNG(12, 0, 15, ",", junkouzi1 + 0 + Keiyakuhosyo1 + _commonTemporaryConstruction1("8", "00"))
                entDetail.Volume2 = ""
                entDetail.Tanka2 = ""
                entDetail.Kingaku2 = SetChangeItem(CommonDocumentPrint.USNG(12, 0, 15, ",", junkouzi2 + 0 + Keiyakuhosyo2 + _commonTemporaryConstruction2("8", "00")))
                entDetail.KeihiKbn = ""
                entDetail.Tekiyo1 = ""
                entDetail.Tekiyo2 = ""
                entDetail.Tekiyo3 = ""

                SetUchiwakeDetailData(entDetail, data)

                ' Tax is (net construction + contract guarantee) times ShohiZei as a percentage,
                ' then passed through TC. For example, (1,000,000 + 10,000) × 10 / 100 = 101,000.
                ' A ShohiZei that does not parse as a decimal throws InvalidCastException.
                Dim syohizei1 As Decimal = TC(((junkouzi1 + 0 + Keiyakuhosyo1) * CDec(Trim(Trim(entHeader.ShohiZei.ToString)))) / 100, 1)
                ' The changed side uses the same ShohiZei percentage. Its base is the changed 純工事費
                ' plus the changed contract guarantee, computed as described above.
                Dim syohizei2 As Decimal = TC(((junkouzi2 + 0 + Keiyakuhosyo2) * CDec(Trim(Trim(entHeader.ShohiZei.ToString)))) / 100, 1)

                maxNbr += 1
                entDetail.Indent = "1"
                entDetail.Nbr = maxNbr
                entDetail.KousyuNbr = 9
                entDetail.Himoku1 = "消費税相当額"
                entDetail.Himoku2 = ""
                entDetail.Himoku3 = ""
                entDetail.Volume1 = "1"
                entDetail.Tani = "式"
                entDetail.Tanka1 = ""
                entDetail.Kingaku1 = CommonDocumentPrint.USNG(12, 0, 15, ",", syohizei1)
                entDetail.Volume2 = ""
                entDetail.Tanka2 = ""
                entDetail.Kingaku2 = SetChangeItem(CommonDocumentPrint.USNG(12, 0, 15, ",", syohizei2))
                entDetail.KeihiKbn = ""
                entDetail.Tekiyo1 = ""
                entDetail.Tekiyo2 = ""
                entDetail.Tekiyo3 = ""

                SetUchiwakeDetailData(entDetail, data)

                ' The total is net construction + contract guarantee + tax. For example, 1,000,000
                ' + 10,000 + 101,000 = 1,111,000.
                Dim tyousei1 As Decimal = junkouzi1 + 0 + Keiyakuhosyo1 + syohizei1
                ' This is the changed-side counterpart, built from the same three terms using the
                ' suffix-2 values.
                Dim tyousei2 As Decimal = junkouzi2 + 0 + Keiyakuhosyo2 + syohizei2

                ' 工事費計 is the last row written, so after this call maxNbr equals the highest Nbr
                ' in data.
                maxNbr += 1
                entDetail.Indent = "1"
                entDetail.Nbr = maxNbr
                entDetail.KousyuNbr = 9
                entDetail.Himoku1 = "工事費計"

                entDetail.Himoku2 = ""
                entDetail.Himoku3 = ""
                entDetail.Volume1 = "1"
                entDetail.Tani = "式"
                entDetail.Tanka1 = ""
                entDetail.Kingaku1 = CommonDocumentPrint.USNG(12, 0, 15, ",", tyousei1)
                entDetail.Volume2 = ""
                entDetail.Tanka2 = ""
                entDetail.Kingaku2 = SetChangeItem(CommonDocumentPrint.USNG(12, 0, 15, ",", tyousei2))
                entDetail.KeihiKbn = ""
                entDetail.Tekiyo1 = ""
                entDetail.Tekiyo2 = ""
                entDetail.Tekiyo3 = ""

                SetUchiwakeDetailData(entDetail, data)

            Catch ex As DbException
                ' Logs the database error and then hands it back to the caller. Errors of any
                ' other type are neither caught nor logged here.
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub
#End Region

    End Class
End Namespace
