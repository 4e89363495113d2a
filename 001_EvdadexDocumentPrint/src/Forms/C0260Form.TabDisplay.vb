' Fills the expense display of the C0260Form, a form that inherits ApplicationBaseForm. One method
' reads the detail rows from GetDetailData. For one area it sums the kousyu 6 amounts at the rate
' typed in TankaRateTextBoxEx, and it rescales that area's saved common expenses. Other methods
' show the area "00" totals in text boxes and write each area into a column of
' KoukuDataGridViewEx. While doing so they add every area's values into the "00" keys of the
' shared _dispExpensesDirect and _dispExpensesCommon dictionaries. A last method sets the labels
' and the default format radio button that depend on the selected HatKikanComboBoxEx value.
Imports System.Data.SqlClient
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.Utilities
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Definition

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "項目名を作るList"

#End Region '項目名を作るList

#Region "Private変数"

#End Region 'Private変数

#Region "高空作業車内訳データセット"
#Region "内訳データを見出しごとに集計する処理"
    ''' <summary>
    ''' 内訳データを見出しごとに集計する処理
    ''' </summary>
    ''' <param name="areaCnt">エリア番号</param>
    ''' <remarks>内訳データを見出しごとに集計する処理</remarks>
    Private Sub MakeUchiwakeDataDetailInitK2(ByVal areaCnt As Integer)

        ''明細用データテーブル作成
        Dim dtDetail As New DataTable("WK_DETAILS")

        ' Area keys are two-digit strings, so area 3 becomes "03" and area 12 stays "12"; "00" is
        ' the key the other methods use for totals across areas.
        Dim areaNo As String = areaCnt.ToString.PadLeft(2, "0"c)

        Try

            ''経費マスタに検索キーを保持
            Dim keihiKbn As String = String.Empty

            ''内訳書テーブルを検索し、データがある場合は、表側・裏側を保持
            Dim dt As DataTable = Nothing
            ' Rows are handled in the order they come back. A kousyu 1 row only sets keihiKbn, and
            ' each following kousyu 6 row is sorted by whatever keihiKbn the last kousyu 1 row
            ' left.
            dt = GetDetailData()

            ''前払い用を作成
            Dim businessLossValue As Decimal = 0
            Dim businessLossValue2 As Decimal = 0
            ' Each pair of accumulators follows the two quantity and unit price columns. The plain
            ' ones take suryo1 times tanka, and the ones ending in 2 take suryo2 times tanka2.
            Dim allFTotalValue As Decimal = 0
            Dim allFTotalValue2 As Decimal = 0

            ' With no rows, or a Nothing table, none of the display dictionaries are touched, so
            ' the area keeps whatever values it already had.
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then

                For Each dr As DataRow In dt.Rows

                    ''項目を設定する
                    Dim kousyu_nbr As String = Parse.ToString(dr("kousyu_nbr"))

                    ''工種が'1'の場合
                    If kousyu_nbr = "1" Then

                        ''項目名称が'事業損失施設防止費'の場合
                        Dim dataHimoku = dr("meisyo").ToString()
                        ' The heading is found by value in _himokuList.n, and the first match
                        ' wins. If nothing matches, keihiKbn keeps the value from the previous
                        ' kousyu 1 row, or the empty string if there was none.
                        For Each item In _himokuList.n
                            If item.Value = dataHimoku Then
                                keihiKbn = item.Key
                                Exit For
                            End If
                        Next

                        ' These checks run after the lookup, so they override whatever key the
                        ' lookup found for these two spellings and for the contract fee heading
                        ' below.
                        If dataHimoku = "事業損失施設防止費" Or
                         dataHimoku = "事業損失防止施設費" Then
                            ''ひとつ上に出力
                            keihiKbn = "6"
                        End If

                        ''項目名称が'業務委託料'の場合
                        If dataHimoku = "業務委託料" Then
                            ''ひとつ下に出力
                            keihiKbn = "8"
                        End If

                    ElseIf kousyu_nbr = "6" Then
                        ''工種が'6'の場合
                        ''地区コードを取得
                        Dim kasetu_kbn As String = Parse.ToString(dr("syubetsu_nbr"))
                        ''経費内訳区分を取得
                        Dim shikyu_hin As String = Parse.ToString(dr("keihi_kbn"))
                        ''内訳－数量1
                        Dim suryo1 As Decimal = 0
                        ''内訳－数量2
                        Dim suryo2 As Decimal = 0
                        ''内訳－単価1 小数点以下を切捨て
                        Dim tanka As Decimal = Int(Parse.ToDecimal(dr("tanka")) * CDec(TankaRateTextBoxEx.Text))
                        ''内訳－単価2 小数点以下を切捨て
                        Dim tanka2 As Decimal = Int(Parse.ToDecimal(dr("tanka2")) * CDec(TankaRateTextBoxEx.Text))

                        ' For unit code "C1" the quantities are stored times 100, so a stored
                        ' suryo1 of 250 is used as 2.5.
                        If dr("tani_code").ToString = "C1" Then
                            suryo1 = Parse.ToDecimal(dr("suryo1") / 100)
                            suryo2 = Parse.ToDecimal(dr("suryo2") / 100)
                        Else
                            suryo1 = Parse.ToDecimal(dr("suryo1"))
                            suryo2 = Parse.ToDecimal(dr("suryo2"))
                        End If

                        ''仮設損料（非自社）と交通費・宿泊費と直接人件費(8)以外が処理対象。
                        ''作業員旅費が入力された時の処理
                        If shikyu_hin.Substring(0, 1) < "5" OrElse
                            (shikyu_hin.Substring(0, 1) = "7" AndAlso shikyu_hin.Substring(7, 1) = "0") Then
                            ' A row is added to the "20" totals only while the carried-over
                            ' keihiKbn is "6"; every other value, including the initial empty
                            ' string, sends it to the "40" totals.
                            If keihiKbn = "6" Then
                                ''ひとつ上に出力
                                businessLossValue += Int(suryo1 * tanka)
                                ' The test above compares one-character strings. A keihi_kbn
                                ' starting "3" qualifies. One starting "7" qualifies only when its
                                ' eighth character is "0", and because of OrElse and AndAlso the
                                ' eighth character is read only for rows that do not start below
                                ' "5".
                                businessLossValue2 += Int(suryo2 * tanka2)
                            Else
                                ' Each product is truncated with Int before it is added. For
                                ' example, with tanka 333 and a rate of 1.1, the unit price
                                ' becomes Int(366.3) = 366. A quantity of 2.5 then adds Int(915) =
                                ' 915.
                                allFTotalValue += Int(suryo1 * tanka)
                                allFTotalValue2 += Int(suryo2 * tanka2)
                            End If
                        End If

                    End If

                Next



                ''単価変更率を適用する
                For areakabekbn As Integer = 22 To 35


                    ' Keys 22 to 35 are rewritten except 32, which this loop leaves as it was.
                    ' Each value is computed from _saveExpensesCommon1/2 rather than from the
                    ' display value, so running this again does not compound the rate: a saved
                    ' 10000 at rate 0.95 always shows 9500.
                    If areakabekbn <> 32 Then

                        ''項目が異なる科目を合算
                        _dispExpensesCommon1(areaNo, areakabekbn) = Int(_saveExpensesCommon1(areaNo, areakabekbn) * CDec(TankaRateTextBoxEx.Text))
                        _dispExpensesCommon2(areaNo, areakabekbn) = Int(_saveExpensesCommon2(areaNo, areakabekbn) * CDec(TankaRateTextBoxEx.Text))

                    End If

                Next

                ' The same rescaling covers keys 42 to 55 but leaves key 52 unchanged.
                For areakabekbn As Integer = 42 To 55

                    If areakabekbn <> 52 Then

                        ''項目が異なる科目を合算
                        _dispExpensesCommon1(areaNo, areakabekbn) = Int(_saveExpensesCommon1(areaNo, areakabekbn) * CDec(TankaRateTextBoxEx.Text))
                        _dispExpensesCommon2(areaNo, areakabekbn) = Int(_saveExpensesCommon2(areaNo, areakabekbn) * CDec(TankaRateTextBoxEx.Text))

                    End If
                Next
                ''事業損失防止施設費をtani2に設定
                _dispExpensesCommon1(areaNo, "20") = businessLossValue
                ' These overwrite the area's "20" and "40" values with the kousyu 6 totals.
                ' Those totals already carry the rate through the truncated unit prices, so the
                ' rate is not applied to them again.
                _dispExpensesCommon2(areaNo, "20") = businessLossValue2
                ' AllFTotalCode is a named key and receives the kousyu 6 total for rows that did
                ' not fall under keihiKbn "6".
                _dispExpensesCommon1(areaNo, AllFTotalCode) = allFTotalValue
                _dispExpensesCommon2(areaNo, AllFTotalCode) = allFTotalValue2
            End If

        Catch ex As Exception
            ' Every method here logs the exception and then throws it again, so the caller still
            ' sees the failure.
            Tortalix.Standard.Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
#End Region

#End Region

#Region "メソッド"

#Region "経費　直接工事費初期表示"
    ''' <summary>
    ''' 経費　直接工事費初期表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispAllTab()

        Try

            ''画面初期表示(直接工事費）
            ChokuKouHiTextBoxEx.Text = _dispExpensesDirect("00", "00").ToString("#,0")
            ' The "#,0" format inserts group separators and shows no decimals, so 1234567 appears
            ' as "1,234,567" in the current culture.
            ChokuShobunTextBoxEx.Text = _dispExpensesDirect("00", "02").ToString("#,0")
            ChokuKyotuKasetuGaiTextBoxEx.Text = _dispExpensesDirect("00", "03").ToString("#,0")
            ChokuKyotuGenbaGaiTextBoxEx.Text = _dispExpensesDirect("00", "04").ToString("#,0")
            ' Key "07" is shown before "05", the same order the grid uses for rows 8 and 9 in
            ' DispKoukuTab.
            ChokuGenIppanGaiTextBoxEx.Text = _dispExpensesDirect("00", "07").ToString("#,0")
            ChokuKeihiGaiTextBoxEx.Text = _dispExpensesDirect("00", "05").ToString("#,0")
            ChokuKanzaiHiTextBoxEx.Text = _dispExpensesDirect("00", "06").ToString("#,0")
            ChokuMushoKashiKikaiHyoukaTextBoxEx.Text = _dispExpensesDirect("00", "08").ToString("#,0")
            ChokuShikyuhinHiTextBoxEx.Text = _dispExpensesDirect("00", "09").ToString("#,0")
            ChokuShikyuhinHiKounyuTextBoxEx.Text = _dispExpensesDirect("00", "10").ToString("#,0")
            ChokuShikyuhinHiKanzaiTextBoxEx.Text = _dispExpensesDirect("00", "11").ToString("#,0")

            ''画面初期表示（共通仮設費）
            JigyoSonshituBoushiShisetuHiTextBoxEx.Text = _dispExpensesCommon("00", "20").ToString("#,0")
            ' All these text boxes read area "00", the key into which DispKoukuTab adds each
            ' area's values.
            JigyoGenIppanGaiTextBoxEx.Text = _dispExpensesCommon("00", "27").ToString("#,0")
            JigyoKeihiGaiTextBoxEx.Text = _dispExpensesCommon("00", "25").ToString("#,0")
            JigyoSikyuTextBoxEx.Text = _dispExpensesCommon("00", "29").ToString("#,0")

            ''画面初期表示（現場管理費）
            OtherSummaryTextBoxEx.Text = _dispExpensesCommon("00", AllFTotalCode).ToString("#,0")
            OtherShobunHiTextBoxEx.Text = _dispExpensesCommon("00", "42").ToString("#,0")
            OtherGenbaKanriHiTextBoxEx.Text = _dispExpensesCommon("00", "44").ToString("#,0")
            OtherKeihiGaiTextBoxEx.Text = _dispExpensesCommon("00", "45").ToString("#,0")
            OtherShikyuHinHiTextBoxEx.Text = _dispExpensesCommon("00", "49").ToString("#,0")
            OtherIkkatuKeijyoTextBoxEx.Text = _dispExpensesCommon("00", "54").ToString("#,0")

        Catch ex As Exception
            Tortalix.Standard.Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
#End Region

#Region " 工区タブ初期表示"
    ''' <summary>
    ''' 工区タブ初期表示
    ''' </summary>
    ''' <param name="workAreaCnt">エリア番号</param>
    ''' <param name="dispExpensesDirect">直接経費</param>
    ''' <param name="dispExpensesCommon">共通経費</param>
    ''' <remarks></remarks>
    Private Sub DispKoukuTab(ByVal workAreaCnt As Integer _
                             , ByVal dispExpensesDirect As Dic3(Of String, String, Decimal) _
                             , ByRef dispExpensesCommon As Dic3(Of String, String, Decimal))

        Try

            ''処理中
            _eventFlg = True

            ' Area n is written to column n - 1 of every grid row, so area 1 fills column 0.
            Dim areaNo As String = workAreaCnt.ToString.PadLeft(2, "0"c)

            ''高所作業車内訳書
            KoukuDataGridViewEx.Rows(0).Cells(workAreaCnt - 1).Value = _workExpensesBasic(areaNo).AreaName
            KoukuDataGridViewEx.Rows(1).Cells(workAreaCnt - 1).Value = _workExpensesBasic(areaNo).Kousyu
            KoukuDataGridViewEx.Rows(2).Cells(workAreaCnt - 1).Value = _workExpensesBasic(areaNo).AreaCorrection
            KoukuDataGridViewEx.Rows(3).Cells(workAreaCnt - 1).Value = _workExpensesBasic(areaNo).ImageUp

            ' Rows 4 to 14 take the direct expense keys in the same order DispAllTab uses for its
            ' text boxes.
            KoukuDataGridViewEx.Rows(4).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "00")
            KoukuDataGridViewEx.Rows(5).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "02")
            KoukuDataGridViewEx.Rows(6).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "03")
            KoukuDataGridViewEx.Rows(7).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "04")
            KoukuDataGridViewEx.Rows(8).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "07")
            KoukuDataGridViewEx.Rows(9).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "05")
            KoukuDataGridViewEx.Rows(10).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "06")
            KoukuDataGridViewEx.Rows(11).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "08")
            KoukuDataGridViewEx.Rows(12).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "09")
            KoukuDataGridViewEx.Rows(13).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "10")
            KoukuDataGridViewEx.Rows(14).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaNo, "11")

            KoukuDataGridViewEx.Rows(15).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, "20")
            KoukuDataGridViewEx.Rows(16).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, "27")
            KoukuDataGridViewEx.Rows(17).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, "25")
            KoukuDataGridViewEx.Rows(18).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, "29")

            KoukuDataGridViewEx.Rows(19).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, AllFTotalCode)

            KoukuDataGridViewEx.Rows(20).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, "42")
            KoukuDataGridViewEx.Rows(21).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, "53")
            KoukuDataGridViewEx.Rows(22).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, "45")
            KoukuDataGridViewEx.Rows(23).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, "49")
            KoukuDataGridViewEx.Rows(24).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaNo, "54")


            ' Each cell just written is added into the "00" key, so the totals grow with every
            ' call. For example, if "00","02" starts at 0 and areas 1 and 2 hold 1000 and 2500, it
            ' ends at 3500. Nothing here resets the totals first.
            dispExpensesDirect("00", "00") += KoukuDataGridViewEx.Rows(4).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "02") += KoukuDataGridViewEx.Rows(5).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "03") += KoukuDataGridViewEx.Rows(6).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "04") += KoukuDataGridViewEx.Rows(7).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "07") += KoukuDataGridViewEx.Rows(8).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "05") += KoukuDataGridViewEx.Rows(9).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "06") += KoukuDataGridViewEx.Rows(10).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "08") += KoukuDataGridViewEx.Rows(11).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "09") += KoukuDataGridViewEx.Rows(12).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "10") += KoukuDataGridViewEx.Rows(13).Cells(workAreaCnt - 1).Value
            dispExpensesDirect("00", "11") += KoukuDataGridViewEx.Rows(14).Cells(workAreaCnt - 1).Value

            dispExpensesCommon("00", "20") += KoukuDataGridViewEx.Rows(15).Cells(workAreaCnt - 1).Value
            dispExpensesCommon("00", "27") += KoukuDataGridViewEx.Rows(16).Cells(workAreaCnt - 1).Value
            dispExpensesCommon("00", "25") += KoukuDataGridViewEx.Rows(17).Cells(workAreaCnt - 1).Value
            dispExpensesCommon("00", "29") += KoukuDataGridViewEx.Rows(18).Cells(workAreaCnt - 1).Value

            ' The AllFTotalCode row is added into the "00" AllFTotalCode key, the value
            ' OtherSummaryTextBoxEx shows.
            dispExpensesCommon("00", AllFTotalCode) += KoukuDataGridViewEx.Rows(19).Cells(workAreaCnt - 1).Value

            dispExpensesCommon("00", "42") += KoukuDataGridViewEx.Rows(20).Cells(workAreaCnt - 1).Value
            ' Row 21 is filled from key "53" and added to key "44", the key that
            ' OtherGenbaKanriHiTextBoxEx shows.
            dispExpensesCommon("00", "44") += KoukuDataGridViewEx.Rows(21).Cells(workAreaCnt - 1).Value
            dispExpensesCommon("00", "45") += KoukuDataGridViewEx.Rows(22).Cells(workAreaCnt - 1).Value
            dispExpensesCommon("00", "49") += KoukuDataGridViewEx.Rows(23).Cells(workAreaCnt - 1).Value
            ' Row 24 is filled from key "54" and added to the same key, the key
            ' OtherIkkatuKeijyoTextBoxEx shows.
            dispExpensesCommon("00", "54") += KoukuDataGridViewEx.Rows(24).Cells(workAreaCnt - 1).Value

            ''処理終了
            _eventFlg = False

        Catch ex As Exception
            Tortalix.Standard.Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region


#Region "★高空作業車★工区タブ初期表示"
    ''' <summary>
    ''' 工区タブ初期表示
    ''' </summary>
    ''' <param name="areaCnt">エリア番号</param>
    ''' <remarks></remarks>
    Private Sub DispKoukuTabInit(Optional ByVal areaCnt As Integer = 10)

        Try

            ''経費　直接工事費初期表示
            DispAllTab()

            ' DispAllTab runs before this loop, so the text boxes show the "00" values as they
            ' stood before this round of per-area additions. With an areaCnt of 0 or less, the
            ' loop does not run and only the text boxes are filled.
            For workAreaCnt As Integer = 1 To areaCnt

                ' The shared dictionaries are passed in, so the additions each call makes to their
                ' "00" keys are what the next area adds onto.
                DispKoukuTab(workAreaCnt, _dispExpensesDirect, _dispExpensesCommon)

            Next

        Catch ex As Exception
            Tortalix.Standard.Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region


#Region "画面設定処理（メール作成用）"

    ''' <summary>
    ''' 画面設定処理（メール作成用）
    ''' </summary>
    ''' <remarks>画面設定処理（メール作成用）</remarks>
    Private Sub SettingGappeiConstractionData()

        Try
            ''ユーザーマスタCALL
            Call GetUserMasterDataMail()

            ' The user master data is loaded before this test. Value "01" gives both labels the
            ' contract fee caption, and any other selection, including none, gives the lump-sum
            ' caption.
            If HatKikanComboBoxEx.SelectedValue = "01" Then
                Me.OtherIkkatuKeijyoLabelEx.Text = "業務委託料"
                Me.CpcGItakuLabelEx.Text = "業務委託料"
            Else
                Me.OtherIkkatuKeijyoLabelEx.Text = "一括計上価格"
                Me.CpcGItakuLabelEx.Text = "一括計上価格"

            End If
            ''内訳様式をデフォルト
            FormatRadioButtonEx1.Checked = True
        Catch ex As Exception
            Tortalix.Standard.Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
#End Region

#End Region

End Class
End Namespace
