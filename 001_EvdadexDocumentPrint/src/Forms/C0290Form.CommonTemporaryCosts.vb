Option Explicit On

Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities

Imports DocumentPrintDefinition = Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports DocumentPrintEntity = Evdadex.DocumentPrint.Entities.DocumentPrintEntity
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "メンバー変数"



#End Region


#Region "工事単位出力パラメータ設定"
    ''' <summary>
    ''' 工事単位出力パラメータ設定_内訳(普通作業員～諸雑費の7項目)
    ''' </summary>
    ''' <param name="construction">帳票作成テーブル</param>
    ''' <param name="areaCnt"></param>
    ''' <remarks></remarks>
    Private Sub HimokuReadCommon(construction As DataTable, areaCnt As Integer)
        ' Reads the area's title and detail tables, clears the area's sums, books each detail row
        ' into the S1, T1, S2 and T2 sums, copies S1, T1 and T2 into the display tables, and for
        ' work kubun 3 rounds S1, T1 and T2. The display tables are filled before that rounding
        ' pass, so they get the sums as added, not as rounded.
        Try
            ''作成した内訳データを格納するテーブルの作成
            Dim tableWkDetails As New DataTable("WK_DETAILS")

            Dim workDetails As DataTable = Nothing
            Dim titleTable As DataTable = Nothing
            ' titleTable is searched for every "U"/"T" row whose unit price type is not Koutei or
            ' Kouteikei. detailsTable is only passed on to AdditionSekoUchiawakeDataCommon.
            Dim detailsTable As DataTable = Nothing

            ' The connection is used only for the two reads and is closed before the rows are
            ' processed.
            Using database As New DataOperators.DocumentPrintDataOperator("local")
                '該当画面での内訳データ取得
                titleTable = GetBreakdownTitleData(database, areaCnt)
                ' Both reads use the same areaCnt, so the title and detail data belong to the area
                ' being processed.
                detailsTable = GetBreakdownDetailData(database, areaCnt)
            End Using

            ' Writes to the console only and has no effect on the sums.
            Console.WriteLine("※※※　共通仮設費　START ※※※")
            ' 格納用テーブルのクリア
            ClearReportCommonTemporaryConstruction(areaCnt)

            '単価表エリア用
            '共通仮設1-2行目印字出力パラメーターの設定用に使用する列内訳
            _initData.ChangeTableOfCommon = 2

            '列内訳の追加
            SetUchiwakeDataColumn(tableWkDetails)

            ' The rows summed come from GetDetailData, not from the two reads above. Each row is
            ' read for kousyu_nbr, meisyo, syubetsu_nbr, suryo1, suryo2, keihi_kbn,
            ' taiwa_kumiawase, shinki_kosyu_flg, kingaku, kingaku2 and tani_name.
            workDetails = GetDetailData()

            '共通仮設費データに関する追加処理
            ''※内訳項目は別のstringで作成することにする
            Dim kousyu1 As String = String.Empty   ''種別区分毎に工種1の集計をいれる
            Dim row As DataRow
            Dim sekoUtiwake As ConstructionDetailEntity
            Dim kousyu_nbr As String
            Dim meisyo As String
            ' keihi is reassigned on every kousyu 6 row before any use, so a value never carries
            ' over between rows.
            Dim keihi As String = String.Empty

            ' With no detail rows, nothing is summed and no price table is created.
            If workDetails IsNot Nothing AndAlso 0 < workDetails.Rows.Count Then
                For Each row In workDetails.Rows
                    sekoUtiwake = New ConstructionDetailEntity
                    ' Only kousyu 1 and kousyu 6 rows do anything. Rows with any other number are
                    ' passed over.
                    kousyu_nbr = row("kousyu_nbr").ToString()

                    ' kousyu1 is kept across rows, so each kousyu 6 row is booked under the latest
                    ' kousyu 1 row before it. A kousyu 6 row with no kousyu 1 row before it leaves
                    ' kousyu1 empty, and CInt(kousyu1) below then throws.
                    If kousyu_nbr = "1" Then
                        meisyo = row("meisyo").ToString
                        ' If meisyo matches no entry, kousyu1 keeps the value from the earlier
                        ' kousyu 1 row.
                        For Each himoku As KeyValuePair(Of String, String) In _himokuList.n
                            ' The search compares each value with meisyo and keeps the key of the
                            ' first match, so with duplicate values the earlier entry wins.
                            If himoku.Value = meisyo Then
                                kousyu1 = himoku.Key
                                Exit For
                            End If
                        Next

                        '事業損失施設防止費(6)仮対応(事業損失配置技術員のみの工事でこのロジックが必須)
                        If meisyo = "事業損失施設防止費" Or meisyo = "事業損失防止施設費" Then
                            ' These name checks run after the list search and override its result,
                            ' so either spelling maps to "6" even if the list has a different key
                            ' for it.
                            kousyu1 = "6"
                        End If

                        '業務委託料(8)仮対応(業務委託料のみの工事でこのロジックが必須)
                        If meisyo = "業務委託料" Then
                            kousyu1 = "8"
                        End If

                    ElseIf kousyu_nbr = "6" Then
                        '工種6
                        '数量合計値を保存するためのリスト
                        Dim total As List(Of Double)
                        ' Trimmed so that the first character tested below is the code's real
                        ' first letter and the title filter matches the stored code.
                        Dim syubetsu_nbr As String = Parse.ToString(row("syubetsu_nbr"), False).Trim

                        ' Indexes 0 and 1 hold suryo1 and suryo2 as read. Indexes 2 and 3, added
                        ' below, are the items passed at the end of this row.
                        total = New List(Of Double)
                        total.Add(Parse.ToDouble(row("suryo1"), False))
                        total.Add(Parse.ToDouble(row("suryo2"), False))

                        ' keihi_kbn is not trimmed, so it must match the eight-digit codes tested
                        ' further down exactly.
                        keihi = row("keihi_kbn").ToString()
                        Dim syosu_kabushiki_flg As Boolean = False
                        Dim ut As Evdadex.Common.UserCommonCodeDataTypes = Nothing
                        ' syubetsu_nbr must not be empty here, or Substring(0, 1) throws. Only
                        ' codes starting with "U" or "T" are looked up.
                        If CommonFunctions.MatchingValues(syubetsu_nbr.Substring(0, 1), "U", "T") Then
                            ' The unit price type depends on the work kubun, the construction
                            ' number and the item code together.
                            ut = Evdadex.Common.Utilities.GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun, False), Parse.ToString(_initData.ConstructionNumber, False), syubetsu_nbr)
                            ' For Koutei and Kouteikei types no title row is consulted, so
                            ' syosu_kabushiki_flg stays False.
                            If ut <> Evdadex.Common.UserCommonCodeDataTypes.Koutei _
                                AndAlso ut <> Evdadex.Common.UserCommonCodeDataTypes.Kouteikei Then
                                Dim taiwaKumiawase As String = Parse.ToString(row("taiwa_kumiawase"), False).Trim
                                ' With syubetsu_nbr "U123" and taiwa_kumiawase "A", this gives
                                ' "common_code = 'U123' And taiwa_kumiawase = 'A'".
                                Dim where As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", syubetsu_nbr, "taiwa_kumiawase", taiwaKumiawase)
                                Dim rowsArray As DataRow() = titleTable.Select(where)
                                If Not CommonFunctions.IsNull(rowsArray) AndAlso rowsArray.Count > 0 Then
                                    ' Only the first title row that matches on common_code and
                                    ' taiwa_kumiawase is checked. Its marume_code "3" sets the
                                    ' flag passed to CalcHoseiKingaku_Common.
                                    If rowsArray(0).Item("marume_code").ToString() = "3" Then
                                        syosu_kabushiki_flg = True
                                    End If
                                End If
                            End If
                        End If

                        ' Rows flagged "*" are new work types. They go only to S2 and T2, using
                        ' kingaku2 with no correction.
                        If row("shinki_kosyu_flg").ToString() = "*" Then
                            '監督者・技術員の場合は端数の処理が異なる為別処理
                            If kousyu1 = "6" Then
                                '事業損失施設防止費の場合は、事業損失施設防止費用の集計（新規工種用）に計上

                                'S2 は新規工種の抽出用なので工事天端の数量などは関係ないため、そのままの数量を加算する
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionS2, keihi, CDec(row("kingaku2").ToString()), kousyu1)

                                'T2でも新規工種は加算されない(mathbwseによるMF送りはされる)
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionT2, keihi, CDec(row("kingaku2").ToString()), kousyu1)
                                'MFは常にこの項目
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionS2, keihi, CDec(row("kingaku2").ToString()), kousyu1)
                                'T1はK1以外の時に出現するが新規工種の時はK2とコピーするから2だけでもかまわない
                                CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionT2, keihi, CDec(row("kingaku2").ToString()), kousyu1)
                            Else
                                ' For new work types other than kousyu 6, the plain temporary-cost
                                ' helpers are used. S2 and T2 both get the same kingaku2, once as
                                ' a cost and once toward the total.
                                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionS2, keihi, CDec(row("kingaku2").ToString()), kousyu1)
                                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionT2, keihi, CDec(row("kingaku2").ToString()), kousyu1)
                                CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionS2, keihi, CDec(row("kingaku2").ToString()), kousyu1)
                                CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionT2, keihi, CDec(row("kingaku2").ToString()), kousyu1)
                            End If
                        Else
                            ' CalcHoseiKingaku_Common fills both lists. The code below reads only
                            ' hoseiKingaku and expects at least two entries.
                            Dim hoseiKingaku As New List(Of Decimal)
                            Dim hoseiTaiwa As New List(Of String)

                            ' Indexes 0 and 1 of hoseiKingaku are read below, one for each
                            ' quantity column (suryo1, suryo2).
                            CalcHoseiKingaku_Common(row, hoseiKingaku, CInt(kousyu1), hoseiTaiwa, syosu_kabushiki_flg)
                            '新規工種でない場合 4項目ある場合の処理
                            If kousyu1 = "6" Then
                                '事業損失施設防止費の場合は、事業損失施設防止費用の集計に計上
                                If CDec(row("suryo1")) <> 0 Then
                                    ' S1 takes the stored kingaku, while T1 takes the corrected
                                    ' hoseiKingaku(0). A row with suryo1 of zero adds to neither.
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionS1, keihi, CDec(row("kingaku").ToString()), kousyu1)
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionS1, keihi, CDec(row("kingaku").ToString()), kousyu1)
                                    '事損施設は補正なし
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionT1, keihi, hoseiKingaku(0), kousyu1)
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionT1, keihi, hoseiKingaku(0), kousyu1)
                                End If

                                ' suryo2 feeds only T2, through hoseiKingaku(1). S1 is driven by
                                ' suryo1 alone.
                                If CDec(row("suryo2")) <> 0 Then
                                    '事損施設は補正なし
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstructionT2, keihi, hoseiKingaku(1), kousyu1)
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuTotal(_reportCommonTemporaryConstructionT2, keihi, hoseiKingaku(1), kousyu1)
                                End If
                            Else
                                ' Same split as the kousyu 6 branch, except that the Kasetsu
                                ' helpers are used instead of the business-loss ones.
                                If CDec(row("suryo1")) <> 0 Then
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionS1, keihi, CDec(row("kingaku").ToString()), kousyu1)
                                    CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionS1, keihi, CDec(row("kingaku").ToString()), kousyu1)
                                    '労務費など補正あり
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionT1, keihi, hoseiKingaku(0), kousyu1)
                                    CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionT1, keihi, hoseiKingaku(0), kousyu1)
                                End If

                                ' With suryo1 0 and suryo2 5, only T2 grows for this row. S1 and
                                ' T1 are left unchanged.
                                If CDec(row("suryo2")) <> 0 Then
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstructionT2, keihi, hoseiKingaku(1), kousyu1)
                                    CommonDocumentPrint.CalcReportKasetsuTotal(_reportCommonTemporaryConstructionT2, keihi, hoseiKingaku(1), kousyu1)
                                End If
                            End If
                        End If

                        ' Extra construction detail is added only for these four keihi codes, and
                        ' only for "U"/"T" codes.
                        If keihi = "10000000" OrElse keihi = "10110000" OrElse keihi = "70000000" OrElse keihi = "70110000" Then
                            ' The same "U"/"T" test as above is repeated, so codes starting with
                            ' any other letter add no construction detail even for these keihi
                            ' codes.
                            If CommonFunctions.MatchingValues(syubetsu_nbr.Substring(0, 1), "U", "T") Then
                                Dim kubunType = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(syubetsu_nbr, True)
                                ' Quantities with unit C1 are scaled down by 100, so 250 becomes
                                ' 2.5.
                                If row("tani_name").ToString = "C1" Then
                                    total.Add(Parse.ToDouble(row("suryo1"), False) / 100)
                                    total.Add(Parse.ToDouble(row("suryo2"), False) / 100)
                                Else
                                    total.Add(Parse.ToDouble(row("suryo1"), False))
                                    total.Add(Parse.ToDouble(row("suryo2"), False))
                                End If

                                ' shinki_kosyu repeats the "*" test from above so that
                                ' AdditionSekoUchiawakeDataCommon can tell new work types apart.
                                Dim shinki_kosyu As Boolean = False
                                If row("shinki_kosyu_flg").ToString() = "*" Then
                                    shinki_kosyu = True
                                End If
                                ' Only indexes 2 and 3 are passed, so the C1 scaling applies to
                                ' this call. The unscaled quantities at indexes 0 and 1 are not
                                ' passed.
                                AdditionSekoUchiawakeDataCommon(shinki_kosyu, kousyu1, syubetsu_nbr, Parse.ToString(row("taiwa_kumiawase"), False).Trim, total.Item(2), total.Item(3), titleTable, detailsTable)
                            End If
                        End If
                    End If
                Next

                '別表１、別表２共通仮設費
                Dim area As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

                '単価表データの作成
                SetDispExpensesTableCommonT2(CInt(area), _reportCommonTemporaryConstructionT2)
                ' area turns back into the same number, so areaCnt 3 gives "03" and then 3. Each
                ' setter adds into its table's "00" row, so this method must run once per area, or
                ' that area is counted twice in the totals.
                SetDispExpensesTableCommonT1(CInt(area), _reportCommonTemporaryConstructionT1)
                SetDispExpensesTableCommonS1(CInt(area), _reportCommonTemporaryConstructionS1)
            End If

            '土木 改造分綿密ランドマーク端数処理
            If CDbl(_initData.WorkKubun) = 3 Then
                ' CDbl accepts both "3" and "03" for this test. The rounding pass covers S1, T1
                ' and T2 but not S2.
                For Each himokuItem As KeyValuePair(Of String, String) In _himokuList.n
                    For Each keihiCode As String In _keihiList.Keihi.Keys
                        ' Each cell is written back for every himoku and keihi pair, including
                        ' pairs no row added to.
                        _reportCommonTemporaryConstructionS1(himokuItem.Key, keihiCode) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, _reportCommonTemporaryConstructionS1(himokuItem.Key, keihiCode))
                        ' LandMarume gets the work kubun with each value, and the result
                        ' overwrites the cell in place.
                        _reportCommonTemporaryConstructionT1(himokuItem.Key, keihiCode) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, _reportCommonTemporaryConstructionT1(himokuItem.Key, keihiCode))
                        _reportCommonTemporaryConstructionT2(himokuItem.Key, keihiCode) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, _reportCommonTemporaryConstructionT2(himokuItem.Key, keihiCode))
                    Next
                Next
            End If

        Catch ex As Exception
            ' The error is logged here and then passed on, so the caller still sees the failure.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

End Class
End Namespace
