' Builds the detail rows of the uniform-display estimate cover sheet and appends them to the print
' table in a fixed order: direct construction cost with its breakdown, common temporary cost with
' its breakdown, net construction cost, overhead, contract bond cost, an optional lump-sum item,
' construction price, consumption tax and the contract total. Amounts come from cost tables filled
' by ChangeUseTables and from CommonDocumentPrint helpers. Running totals are held in local
' variables and summed again at each later row. A database error is logged and rethrown.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Tortalix.Standard
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Utility
Imports Print = Evdadex.DocumentPrint.Definition.FileName
Imports Evdadex.Operation


Namespace Utility
    Partial Public Class PrintGeneralReport

#Region "Field"

#End Region

#Region " 明細データ作成 "

        ''' <summary>
        ''' 明細作成を内訳出力と同様としたため当該Ｓｕｂは未使用
        ''' 見積書表紙 - 明細部のデータを作成する
        ''' </summary>
        ''' <param name="data">印刷データ</param>
        ''' <param name="entHeader">ヘッダデータ</param>
        Private Sub MakeMitumoriDataDetail(ByRef data As DataTable,
                                           ByVal entHeader As Evdadex.DocumentPrint.Entities.DocumentPrintEntity)

            Try
                Dim directConstructionCosts As New Hashtable               '直接工事費
                Dim commonTemporaryConstruction As New Dic3(Of String, String, Decimal)           '共通仮設費

                Dim directConstructionCosts1 As New Hashtable              '直接工事費
                Dim commonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)          '共通仮設費

                ' The four tables start empty and are handed over with the argument 0; the code
                ' below reads D11 from the first hashtable, F/11 and 8/00 from the first Dic3 and
                ' iterates the two "1" tables, so it relies on this call filling them.
                ChangeUseTables(directConstructionCosts,
                       commonTemporaryConstruction,
                       0,
                       directConstructionCosts1,
                       commonTemporaryConstruction1)


                '見積書（一律表示）
                Dim entDetail As New Evdadex.DocumentPrint.Entities.ConstructionEstimatesEntity
                entDetail.Indent = 0
                entDetail.Himoku1 = "直接工事費"
                entDetail.Himoku2 = ""
                entDetail.Himoku3 = ""
                entDetail.Volume = 1
                entDetail.Tani = "式"
                ' If key D11 is absent the lookup yields Nothing and ToString throws, which the
                ' DbException handler does not catch.
                entDetail.Kingaku = Convert.ToDecimal(directConstructionCosts("D11").ToString())
                entDetail.Tekiyo = ""
                SetMitumoriDetailData(entDetail, data)

                ' Keys 00, 01 and 99 and zero amounts are skipped; each remaining entry becomes
                ' one row labelled with the matching _keihiList name.
                For Each de As DictionaryEntry In directConstructionCosts1
                    If de.Key <> "01" And
                       de.Key <> "00" And
                       de.Key <> "99" AndAlso
                       de.Value <> 0 Then
                        entDetail.Indent = 0
                        entDetail.Himoku1 = ""
                        entDetail.Himoku2 = _keihiList.Keihi(de.Key).ToString()
                        entDetail.Himoku3 = ""
                        entDetail.Volume = 1
                        entDetail.Tani = "式"
                        entDetail.Kingaku = Convert.ToDecimal(de.Value)
                        entDetail.Tekiyo = ""
                        SetMitumoriDetailData(entDetail, data)
                    End If
                Next

                ' These two entities serve only as holders for TargetAmountForMoney; the second
                ' result feeds the Genbakanritaisyogaku call further down.
                Dim entHeader_ As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity
                entHeader_.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_entHeader.WorkKubun, directConstructionCosts, commonTemporaryConstruction) '諸雑費一律のみ
                Dim entHeader2 As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity
                entHeader2.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(entHeader2, _directConstructionCosts1, _commonTemporaryConstruction1, entHeader_.TargetAmountForMoney) '内訳一律
                Console.WriteLine("見積書（諸雑費一律）/共通仮設費")

                '見積書（一律表示）共通仮設費
                Dim commonTempExpense As Decimal
                ' For example, F/11 = 50,000 gives 50,000. The trailing + 0
                ' terms add nothing.
                commonTempExpense = commonTemporaryConstruction("F", "11") + 0 + 0 ' 工事価格用 #8531
                If commonTempExpense > 0 Then
                    entDetail.Indent = 0
                    entDetail.Himoku1 = "共通仮設費"
                    entDetail.Himoku2 = ""
                    entDetail.Himoku3 = ""
                    entDetail.Volume = 1
                    entDetail.Tani = "式"
                    entDetail.Kingaku = commonTempExpense
                    entDetail.Tekiyo = ""
                    SetMitumoriDetailData(entDetail, data)

                    Dim D2 As Boolean = False      '直接工事費の直下に数値項目を出力させない

                    ' Nothing in this loop changes commonTempExpense, so any breakdown rows appear
                    ' only when the F/11 amount is positive.
                    For Each de As KeyValuePair(Of String, String) In _himokuList.n                           '共仮項目分Do

                        ' Resetting the flag for each group means the group name is printed on
                        ' only the first non-zero row of that group.
                        D2 = False
                        ' The E and F tests come first and AndAlso short-circuits, so CInt never
                        ' sees those keys; any other key that is not numeric would make CInt
                        ' throw.
                        If de.Key <> "E" AndAlso de.Key <> "F" AndAlso CInt(de.Key) < 8 Then

                            For Each frow As String In _keihiList.Keihi.Keys

                                If commonTemporaryConstruction1.Item(de.Key, frow) = 0 Then

                                Else
                                    entDetail.Indent = 0
                                    entDetail.Himoku1 = ""
                                    If D2 = False Then
                                        entDetail.Himoku2 = de.Value
                                        D2 = True
                                    Else
                                        entDetail.Himoku2 = ""
                                    End If
                                    entDetail.Himoku3 = ""
                                    entDetail.Volume = 1
                                    entDetail.Tani = "式"
                                    entDetail.Kingaku = commonTemporaryConstruction1.Item(de.Key, frow)
                                    entDetail.Tekiyo = "共通仮設費積上分内訳書"
                                    ' Rows with a breakdown key above 7 still print their amount,
                                    ' but the remark is changed to say it is not counted.
                                    If CInt(frow) > 7 Then
                                        entDetail.Tekiyo = "金額は計上しない。"
                                    End If
                                    SetMitumoriDetailData(entDetail, data)

                                End If

                            Next

                        End If

                    Next


                End If

                ' Added whether or not the common temporary row was printed; for example, D11 =
                ' 1,000,000 and 50,000 give 1,050,000.
                Dim totalJunKojiHi As Decimal = Convert.ToDecimal(directConstructionCosts("D11").ToString()) + commonTempExpense
                entDetail.Indent = 0
                entDetail.Himoku1 = "純工事費"
                entDetail.Himoku2 = ""
                entDetail.Himoku3 = ""
                entDetail.Volume = 1
                entDetail.Tani = "式"
                entDetail.Kingaku = totalJunKojiHi
                entDetail.Tekiyo = ""
                SetMitumoriDetailData(entDetail, data)

                '諸経費
                Dim keihiRitsu As Decimal = data.Rows(0)("keihi_ritsu") / 100D
                Dim genbaKanriAmount As Decimal = CommonDocumentPrint.Genbakanritaisyogaku(_entHeader.WorkKubun, entHeader2.TargetAmountForMoney, totalJunKojiHi, _directConstructionCosts1, _commonTemporaryConstruction1)
                Dim keihiWork As Decimal = OriginalFunctions.TC(genbaKanriAmount * keihiRitsu, 1)
                Dim HosyoRate As String = ""
                Dim shokeihi As Decimal
                ' shokeihi has no value yet and is later printed as the bond rate, so that row
                ' depends on this call assigning it; otherwise it shows 0.
                Dim HosyoHikako As Decimal = CommonDocumentPrint.GetHosyohi(entHeader, genbaKanriAmount, shokeihi, HosyoRate, "local")
                Dim Yoso As Decimal = 0
                Dim Sokusuhikako As Decimal = 0
                ' Yoso and Sokusuhikako start at 0, and Yoso becomes the overhead amount used in
                ' every later sum, so this call must set it before the overhead row is written.
                Syokeihikeisan(entHeader, totalJunKojiHi, keihiWork, HosyoHikako, Yoso, Sokusuhikako)

                entDetail.Indent = 0
                entDetail.Himoku1 = ""
                entDetail.Himoku2 = "諸経費"
                ' The overhead row shows the raw keihi_ritsu value, not the divided rate, followed
                ' by a percent sign.
                entDetail.Himoku3 = CommonDocumentPrint.USNG(5, 2, 5, ".", CType(data.Rows(0)("keihi_ritsu"), Decimal)) & " %"
                entDetail.Volume = 1
                entDetail.Tani = "式"
                entDetail.Kingaku = Yoso
                entDetail.Tekiyo = ""
                SetMitumoriDetailData(entDetail, data)

                entDetail.Indent = 0
                entDetail.Himoku1 = ""
                entDetail.Himoku2 = "契約保証費"
                entDetail.Himoku3 = CommonDocumentPrint.USNG(5, 2, 5, ".", shokeihi) & " %"
                entDetail.Volume = 1
                entDetail.Tani = "式"
                entDetail.Kingaku = HosyoHikako
                entDetail.Tekiyo = ""
                SetMitumoriDetailData(entDetail, data)

                Dim kai As Decimal = commonTemporaryConstruction("8", "00")
                ' A Decimal used as a condition is True for any non-zero value, negatives
                ' included, so the row is skipped only when the amount is exactly 0.
                If kai Then
                    entDetail.Indent = 0
                    ' Only the first character of OrderOrgan is tested: "0" selects the label
                    ' 業務委託料, any other value selects 一括計上価格.
                    If entHeader.OrderOrgan.ToString.Substring(0, 1) = 0 Then
                        entDetail.Himoku1 = "業務委託料"
                    Else
                        entDetail.Himoku1 = "一括計上価格"
                    End If
                    entDetail.Himoku2 = ""
                    entDetail.Himoku3 = ""
                    entDetail.Volume = 1
                    entDetail.Tani = "式"
                    entDetail.Kingaku = kai
                    entDetail.Tekiyo = ""
                    SetMitumoriDetailData(entDetail, data)
                End If

                ' 工事価格に業務委託料が含まれているので
                ' 工事価格＋業務委託料
                entDetail.Indent = 0
                entDetail.Himoku1 = "工事価格"
                entDetail.Himoku2 = ""
                entDetail.Himoku3 = ""
                entDetail.Volume = 1
                entDetail.Tani = "式"
                ' This sums net cost, overhead, bond cost and kai. The same sum is repeated for tax and the
                ' total, and all three must stay in step.
                entDetail.Kingaku = totalJunKojiHi + Yoso + HosyoHikako + kai
                ' The remark shows kai with thousands separators, so 120000 appears as "調整前
                ' 120,000".
                entDetail.Tekiyo = "調整前 " & Format(kai, "#,##0")
                SetMitumoriDetailData(entDetail, data)

                ' The tax rate string is trimmed and converted with CDec, so a non-numeric rate
                ' throws; for example, a base of 2,000,000 at 10 gives 200,000 before TC is
                ' applied.
                Dim shohizeiWork As Decimal = OriginalFunctions.TC(((totalJunKojiHi + Yoso + HosyoHikako + kai) * CDec(Trim(entHeader.ShohiZei.ToString()))) / 100, 1)

                entDetail.Indent = 0
                entDetail.Himoku1 = "消費税"
                entDetail.Himoku2 = ""
                entDetail.Himoku3 = CommonDocumentPrint.USNG(5, 2, 5, ".", CType(Trim(entHeader.ShohiZei.ToString()), Decimal)) & " %"
                entDetail.Volume = 1
                entDetail.Tani = "式"
                entDetail.Kingaku = shohizeiWork
                entDetail.Tekiyo = ""
                SetMitumoriDetailData(entDetail, data)

                ' Continuing the example, 2,000,000 plus 200,000 tax gives a contract total of
                ' 2,200,000.
                Dim totalAmountForMoney As Decimal = totalJunKojiHi + Yoso + HosyoHikako + kai + shohizeiWork

                entDetail.Indent = 0
                entDetail.Himoku1 = "請負工事費"
                entDetail.Himoku2 = ""
                entDetail.Himoku3 = ""
                entDetail.Volume = 1
                entDetail.Tani = "式"
                entDetail.Kingaku = totalAmountForMoney
                entDetail.Tekiyo = ""
                SetMitumoriDetailData(entDetail, data)


            Catch ex As DbException
                ' Only database errors are logged here before being rethrown; any other exception
                ' leaves the method without being logged.
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

#End Region

    End Class
End Namespace
