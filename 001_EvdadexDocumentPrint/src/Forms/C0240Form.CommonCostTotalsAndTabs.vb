' Builds the per-area material-cost totals from the estimate detail rows, scaled by the unit-price
' rate in TankaRateTextBoxEx. It also writes each area's direct and common amounts into a column
' of KoukuDataGridViewEx, adds them onto the overall "00" entries, and fills the summary text
' boxes from those "00" entries. Area numbers become two-digit keys ("01", "02", …), which index
' the Dic3 tables shared across the form. DispKoukuTabInit calls DispAllTab before its per-area
' loop, so the text boxes show the "00" totals as they stood before that loop adds this pass's
' amounts. SettingGappeiConstractionData picks label wording from the selected ordering body and
' resets the format radio button.
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.DocumentPrint.Class
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports System.Configuration
Imports System.Data.Common
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "フィールド"

#End Region

#Region "内訳データ処理"

    ''' <summary>
    ''' 内訳表データ作成（材料費内訳）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeUchiwakeDataDetailInitK2(areaCnt As Integer)
        Dim uchiwakedetailTable As New DataTable("WK_DETAILS")
        ' The area number is padded to two digits (3 becomes "03") so it matches the first key of
        ' the expense tables.
        Dim pareaCnt As String = areaCnt.ToString().PadLeft(2, "0"c)

        Try
            'キーと名称
            Dim cKey As String = String.Empty

            '明細データ取得
            Dim detailTable As DataTable = Nothing
            ' The detail rows are read in table order, which the heading-then-item logic below
            ' depends on.
            detailTable = Me.GetDetailData()

            '合計額金額
            Dim saun As Decimal = 0
            ' Totals under heading key 6 go into saun/saub, and all other material totals go into
            ' main/mainb. The plain variables use suryo1 and tanka, and the "b" variables use
            ' suryo2 and tanka2.
            Dim saub As Decimal = 0
            Dim main As Decimal = 0
            Dim mainb As Decimal = 0

            ' With no table or no rows, nothing below runs, and this area's display entries keep
            ' whatever values they held before.
            If detailTable IsNot Nothing AndAlso detailTable.Rows.Count > 0 Then

                ' cKey is kept from row to row. Each kousyu 1 row sets the item key that the
                ' kousyu 6 rows after it are filed under, so the rows must come header first. A
                ' header whose name matches nothing keeps the previous key. Kousyu 6 rows before
                ' any header see an empty key and go to the AllFTotalCode totals.
                For Each dtRow As DataRow In detailTable.Rows
                    ' The text is compared with the numeric cases 1 and 6, so it is converted to a
                    ' number for the match. Rows with any other value fall through Select Case
                    ' untouched.
                    Dim kousyu_nbr As String = Parse.ToString(dtRow("kousyu_nbr"), False)
                    Select Case kousyu_nbr
                        Case 1
                            ' The heading name is matched exactly against the item list, and the
                            ' first matching entry's key wins.
                            Dim meisyou As String = dtRow("meisyo").ToString()
                            '内訳項目大分類取得
                            For Each setting In _himokuList.n
                                ' Only an exact, whole-string match sets the key.
                                If setting.Value = meisyou Then
                                    cKey = setting.Key
                                    Exit For
                                End If
                            Next
                            '事業損失防止施工費設定

                            If meisyou = "事業損失施設防止費" _
                                Or meisyou = "事業損失防止施設費" Then
                                ' These fixed names are tested after the list lookup, so they
                                ' override any key the lookup found.
                                cKey = "6"
                            End If

                            If meisyou = "業務委託料" Then
                                ' Likewise, this name forces key 8 whatever the lookup returned.
                                cKey = "8"
                            End If
                        Case 6
                            Dim syubetsunbr As String = Parse.ToString(dtRow("syubetsu_nbr"), False)
                            Dim chkKeihi_kbn As String = Parse.ToString(dtRow("keihi_kbn"), False)
                            Dim suryo1 As Decimal = 0
                            Dim suryo2 As Decimal = 0
                            ' Each unit price is multiplied by the rate and truncated to a whole
                            ' number. For example, tanka 1234 at rate 0.95 gives 1172.3, which
                            ' becomes 1172. A rate text that is not a number makes CDec throw, and
                            ' the handler logs and rethrows.
                            Dim tan1 As Decimal = Int(Parse.ToDecimal(dtRow("tanka"), False) * CDec(TankaRateTextBoxEx.Text))
                            Dim tan2 As Decimal = Int(Parse.ToDecimal(dtRow("tanka2"), False) * CDec(TankaRateTextBoxEx.Text))


                            ' Unit C1 stores quantities as percentages, so 50 becomes 0.5 before
                            ' it multiplies the price.
                            If dtRow("tani_code").ToString() = "C1" Then
                                '割合の場合は100で割る
                                suryo1 = Parse.ToDecimal(dtRow("suryo1") / 100, False)
                                suryo2 = Parse.ToDecimal(dtRow("suryo2") / 100, False)
                            Else
                                suryo1 = Parse.ToDecimal(dtRow("suryo1"), False)
                                suryo2 = Parse.ToDecimal(dtRow("suryo2"), False)
                            End If


                            '【材料費項目】
                            If (chkKeihi_kbn.Substring(0, 1) < "5") _
                            OrElse (chkKeihi_kbn.Substring(0, 1) = "7" AndAlso chkKeihi_kbn.Substring(7, 1) = "0") Then
                                '費目が６の場合  
                                If cKey = "6" Then
                                    ' Rows get here only when keihi_kbn starts with a character
                                    ' below "5" in string order, or starts with "7" and has "0" as
                                    ' its eighth character. Each row's amount is truncated before
                                    ' summing, so 0.5 × 1172 adds 586.
                                    saun = saun + Int(suryo1 * tan1)
                                    saub = saub + Int(suryo2 * tan2)
                                Else
                                    ' Rows under any heading other than key 6 land here, including
                                    ' rows that come before any heading.
                                    main = main + Int(suryo1 * tan1)
                                    mainb = mainb + Int(suryo2 * tan2)
                                End If
                            End If

                    End Select

                Next

                '内訳書の金額をセット
                For i As Integer = 22 To 35
                    ' Common keys 22 to 35, except 32, are rebuilt from the saved unscaled amounts
                    ' each time. Because of this, a new rate never compounds on an earlier one.
                    ' For example, a saved 10000 at rate 1.08 displays as 10800.
                    If i <> 32 Then
                        _dispExpensesCommon1(pareaCnt, i.ToString()) = Int(_saveExpensesCommon1(pareaCnt, i.ToString()) * CDec(TankaRateTextBoxEx.Text))
                        _dispExpensesCommon2(pareaCnt, i.ToString()) = Int(_saveExpensesCommon2(pareaCnt, i.ToString()) * CDec(TankaRateTextBoxEx.Text))
                    End If
                Next

                For i As Integer = 42 To 55
                    ' The same rebuild covers keys 42 to 55, skipping 52.
                    If i <> 52 Then
                        _dispExpensesCommon1(pareaCnt, i.ToString()) = Int(_saveExpensesCommon1(pareaCnt, i.ToString()) * CDec(TankaRateTextBoxEx.Text))
                        _dispExpensesCommon2(pareaCnt, i.ToString()) = Int(_saveExpensesCommon2(pareaCnt, i.ToString()) * CDec(TankaRateTextBoxEx.Text))
                    End If
                Next

                '費目が6の合計金額を保存
                _dispExpensesCommon1(pareaCnt, "20") = saun
                ' Keys 20 and AllFTotalCode lie outside the rescaled ranges above. They hold sums whose
                ' unit prices were already scaled, so they are not scaled a second time.
                _dispExpensesCommon2(pareaCnt, "20") = saub

                ' Material totals outside heading key 6 are stored under the AllFTotalCode entry
                ' for this area.
                _dispExpensesCommon1(pareaCnt, AllFTotalCode) = main
                _dispExpensesCommon2(pareaCnt, AllFTotalCode) = mainb


            End If

        Catch ex As Exception
            ' Errors are logged here and then rethrown to the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

#Region "タブ制御"
    ''' <summary>
    ''' 各タブの表示
    ''' </summary>
    Private Sub DispAllTab()
        ' Each box shows an overall "00" entry formatted with thousands separators, so 1234567
        ' appears as "1,234,567". Common key 20 goes to the loss-prevention box and the
        ' AllFTotalCode total goes to OtherSummaryTextBoxEx.
        Try

            '直接input 工事費
            Me.ChokuKouHiTextBoxEx.Text = _dispExpensesDirect("00", "00").ToString("#,0")
            '直接input 処分費
            Me.ChokuShobunTextBoxEx.Text = _dispExpensesDirect("00", "02").ToString("#,0")
            '直接input 運搬費（京都・ＰＣＢ・化学・他）
            Me.ChokuKyotuKasetuGaiTextBoxEx.Text = _dispExpensesDirect("00", "03").ToString("#,0")
            '直接input 運搬費（現場・ＰＣＢ・化学・他）
            Me.ChokuKyotuGenbaGaiTextBoxEx.Text = _dispExpensesDirect("00", "04").ToString("#,0")
            '直接input 現場一般経費
            Me.ChokuGenIppanGaiTextBoxEx.Text = _dispExpensesDirect("00", "07").ToString("#,0")
            '直接input 鑑査費
            Me.ChokuKeihiGaiTextBoxEx.Text = _dispExpensesDirect("00", "05").ToString("#,0")
            '直接input 化学物質管理費
            Me.ChokuKanzaiHiTextBoxEx.Text = _dispExpensesDirect("00", "06").ToString("#,0")
            '直接input 無償貸付機械等評価額
            Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.Text = _dispExpensesDirect("00", "08").ToString("#,0")
            '直接input 支給品費
            Me.ChokuShikyuhinHiTextBoxEx.Text = _dispExpensesDirect("00", "09").ToString("#,0")
            '直接input 支給品費購入
            Me.ChokuShikyuhinHiKounyuTextBoxEx.Text = _dispExpensesDirect("00", "10").ToString("#,0")
            '直接input 支給品費管理
            Me.ChokuShikyuhinHiKanzaiTextBoxEx.Text = _dispExpensesDirect("00", "11").ToString("#,0")
            '共通input 工事原価
            Me.JigyoSonshituBoushiShisetuHiTextBoxEx.Text = _dispExpensesCommon("00", "20").ToString("#,0")
            '共通input 現場一般管理費
            Me.JigyoGenIppanGaiTextBoxEx.Text = _dispExpensesCommon("00", "27").ToString("#,0")
            '共通input 経費
            Me.JigyoKeihiGaiTextBoxEx.Text = _dispExpensesCommon("00", "25").ToString("#,0")
            '共通input 工事原価
            Me.JigyoSikyuTextBoxEx.Text = _dispExpensesCommon("00", "29").ToString("#,0")
            '共通input 運搬費
            Me.OtherSummaryTextBoxEx.Text = _dispExpensesCommon("00", AllFTotalCode).ToString("#,0")

            '共通input 処分費
            Me.OtherShobunHiTextBoxEx.Text = _dispExpensesCommon("00", "42").ToString("#,0")
            '共通input 現場管理費
            Me.OtherGenbaKanriHiTextBoxEx.Text = _dispExpensesCommon("00", "44").ToString("#,0")
            '共通input 経費
            Me.OtherKeihiGaiTextBoxEx.Text = _dispExpensesCommon("00", "45").ToString("#,0")
            '共通input 支給品費管理
            Me.OtherShikyuHinHiTextBoxEx.Text = _dispExpensesCommon("00", "49").ToString("#,0")
            '共通input 一括計上価格
            Me.OtherIkkatuKeijyoTextBoxEx.Text = _dispExpensesCommon("00", "54").ToString("#,0")

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Excelの値を画面に表示する
    ''' </summary>
    ''' <remarks>見積書（原価計算書）のデータから表示用の値を取得する</remarks>
    Private Sub DispKoukuTab(workAreaCnt As Integer, dispExpensesDirect As Dic3(Of String, String, Decimal), ByRef dispExpensesCommon As Dic3(Of String, String, Decimal))
        ' Each call adds this area's amounts onto the "00" totals. The "00" entries must start at
        ' zero, and each area must be shown once per pass, or it is counted twice. The sums are
        ' read back from the cells just written. The per-area key 54 in row 24 adds into
        ' overall key 54, and key 53 in row 21 adds into overall 44.
        Try
            ' _eventFlg is held True while the cells are written and is cleared on both the normal
            ' and the error path.
            Me._eventFlg = True

            ' The area number gives both the dictionary key and the column: area 1 uses key "01"
            ' and column 0. The number must therefore fall between 1 and the grid's column count.
            Dim areaCnt As String = workAreaCnt.ToString().PadLeft(2, "0"c)

            '工区名、作業数量、工事範囲、見上げの値を表示
            Me.KoukuDataGridViewEx.Rows(0).Cells(workAreaCnt - 1).Value = Me._workExpensesBasic(areaCnt).AreaName
            ' Rows 0 to 3 hold the area's basic info from _workExpensesBasic. Rows 4 to 14 hold
            ' direct amounts and rows 15 to 24 hold common amounts.
            Me.KoukuDataGridViewEx.Rows(1).Cells(workAreaCnt - 1).Value = Me._workExpensesBasic(areaCnt).Kousyu
            Me.KoukuDataGridViewEx.Rows(2).Cells(workAreaCnt - 1).Value = Me._workExpensesBasic(areaCnt).AreaCorrection
            Me.KoukuDataGridViewEx.Rows(3).Cells(workAreaCnt - 1).Value = Me._workExpensesBasic(areaCnt).ImageUp
            '各項目に金額をセット
            '直接  工事費
            Me.KoukuDataGridViewEx.Rows(4).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "00")
            '直接  処分費
            Me.KoukuDataGridViewEx.Rows(5).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "02")
            '直接  運搬費（京都）
            Me.KoukuDataGridViewEx.Rows(6).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "03")
            '直接  運搬費（現場）
            Me.KoukuDataGridViewEx.Rows(7).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "04")
            '直接  現場一般管理費
            Me.KoukuDataGridViewEx.Rows(8).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "07")
            '直接  鑑査費
            Me.KoukuDataGridViewEx.Rows(9).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "05")
            '直接  化学物質管理費
            Me.KoukuDataGridViewEx.Rows(10).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "06")
            '直接  無償貸付機械等評価額
            Me.KoukuDataGridViewEx.Rows(11).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "08")
            '直接  支給品費
            Me.KoukuDataGridViewEx.Rows(12).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "09")
            '直接  支給品費相当額（購入）
            Me.KoukuDataGridViewEx.Rows(13).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "10")
            '直接  支給品費相当額（管理）
            Me.KoukuDataGridViewEx.Rows(14).Cells(workAreaCnt - 1).Value = dispExpensesDirect(areaCnt, "11")
            '共通  工事費
            Me.KoukuDataGridViewEx.Rows(15).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, "20")
            '共通  現場一般管理費
            Me.KoukuDataGridViewEx.Rows(16).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, "27")
            '共通  経費
            Me.KoukuDataGridViewEx.Rows(17).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, "25")
            '共通  工事原価
            Me.KoukuDataGridViewEx.Rows(18).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, "29")
            '共通  運搬費
            Me.KoukuDataGridViewEx.Rows(19).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, AllFTotalCode)
            '共通  処分費
            Me.KoukuDataGridViewEx.Rows(20).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, "42")
            '共通  鑑査費（鑑査費(実績）（京都・送アスベスト））
            Me.KoukuDataGridViewEx.Rows(21).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, "53")
            '共通  現場管理費
            Me.KoukuDataGridViewEx.Rows(22).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, "45")
            '共通  支給品費管理
            Me.KoukuDataGridViewEx.Rows(23).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, "49")
            '共通  一括計上価格
            Me.KoukuDataGridViewEx.Rows(24).Cells(workAreaCnt - 1).Value = dispExpensesCommon(areaCnt, "54")

            '全体表示　計算
            '直接  工事費
            dispExpensesDirect("00", "00") += Me.KoukuDataGridViewEx.Rows(4).Cells(workAreaCnt - 1).Value
            '直接  処分費
            dispExpensesDirect("00", "02") += Me.KoukuDataGridViewEx.Rows(5).Cells(workAreaCnt - 1).Value
            '直接  運搬費（京都）
            dispExpensesDirect("00", "03") += Me.KoukuDataGridViewEx.Rows(6).Cells(workAreaCnt - 1).Value
            '直接  運搬費（現場）
            dispExpensesDirect("00", "04") += Me.KoukuDataGridViewEx.Rows(7).Cells(workAreaCnt - 1).Value
            '直接  現場一般管理費
            dispExpensesDirect("00", "07") += Me.KoukuDataGridViewEx.Rows(8).Cells(workAreaCnt - 1).Value
            '直接  鑑査費
            dispExpensesDirect("00", "05") += Me.KoukuDataGridViewEx.Rows(9).Cells(workAreaCnt - 1).Value
            '直接  化学物質管理費
            dispExpensesDirect("00", "06") += Me.KoukuDataGridViewEx.Rows(10).Cells(workAreaCnt - 1).Value
            '直接  無償貸付機械等評価額
            dispExpensesDirect("00", "08") += Me.KoukuDataGridViewEx.Rows(11).Cells(workAreaCnt - 1).Value
            '直接  支給品費
            dispExpensesDirect("00", "09") += Me.KoukuDataGridViewEx.Rows(12).Cells(workAreaCnt - 1).Value
            '直接  支給品費相当額（購入）
            dispExpensesDirect("00", "10") += Me.KoukuDataGridViewEx.Rows(13).Cells(workAreaCnt - 1).Value
            '直接  支給品費相当額（管理）
            dispExpensesDirect("00", "11") += Me.KoukuDataGridViewEx.Rows(14).Cells(workAreaCnt - 1).Value
            '共通  工事費
            dispExpensesCommon("00", "20") += Me.KoukuDataGridViewEx.Rows(15).Cells(workAreaCnt - 1).Value
            '共通  現場一般管理費
            dispExpensesCommon("00", "27") += Me.KoukuDataGridViewEx.Rows(16).Cells(workAreaCnt - 1).Value
            '共通  経費
            dispExpensesCommon("00", "25") += Me.KoukuDataGridViewEx.Rows(17).Cells(workAreaCnt - 1).Value
            '共通  工事原価
            dispExpensesCommon("00", "29") += Me.KoukuDataGridViewEx.Rows(18).Cells(workAreaCnt - 1).Value
            '共通  運搬費
            dispExpensesCommon("00", AllFTotalCode) += Me.KoukuDataGridViewEx.Rows(19).Cells(workAreaCnt - 1).Value
            '共通  処分費
            dispExpensesCommon("00", "42") += Me.KoukuDataGridViewEx.Rows(20).Cells(workAreaCnt - 1).Value
            '共通  鑑査費（鑑査費(実績）（京都・送アスベスト））
            dispExpensesCommon("00", "44") += Me.KoukuDataGridViewEx.Rows(21).Cells(workAreaCnt - 1).Value
            '共通  現場管理費
            dispExpensesCommon("00", "45") += Me.KoukuDataGridViewEx.Rows(22).Cells(workAreaCnt - 1).Value
            '共通  支給品費管理
            dispExpensesCommon("00", "49") += Me.KoukuDataGridViewEx.Rows(23).Cells(workAreaCnt - 1).Value
            '共通  一括計上価格
            dispExpensesCommon("00", "54") += Me.KoukuDataGridViewEx.Rows(24).Cells(workAreaCnt - 1).Value

            ' The flag is reset only after every cell write and every addition has finished.
            Me._eventFlg = False
        Catch ex As Exception
            ' The flag is also cleared on failure, so a thrown error does not leave it set for
            ' later grid events.
            Me._eventFlg = False
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 工程別タブの表示(Init用)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispKoukuTabInit(Optional areaCnt As Integer = 10)
        ' By default areas 1 through 10 are shown, each once per call, which gives the "00" totals
        ' one contribution per area.
        Try
            '全体タブ＆ダイレクトタブのデータを表示する
            Call DispAllTab()


            '見積作製画面のDBからデータを取得
            For i As Integer = 1 To areaCnt
                ' The form's own tables are passed in, so the "00" additions made inside
                ' DispKoukuTab land in those fields.
                Call DispKoukuTab(i, Me._dispExpensesDirect, Me._dispExpensesCommon)
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 共通項目の設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SettingGappeiConstractionData()
        ' The mail destination lookup runs first, before the labels are set.
        Try

            ' 見積書宛先取得
            Me.GetUserMasterDataMail()


            ' 発注機関でラベル設定
            If Me.HatKikanComboBoxEx.SelectedValue = "01" Then
                ' Ordering body "01" labels the lump-sum row as a service fee. Any other selection
                ' uses the lump-sum price wording on both labels.
                Me.OtherIkkatuKeijyoLabelEx.Text = "業務委託料"
                Me.CpcGItakuLabelEx.Text = "業務委託料"
            Else
                Me.OtherIkkatuKeijyoLabelEx.Text = "一括計上価格"
                Me.CpcGItakuLabelEx.Text = "一括計上価格"
            End If

            'ラジオボタン初期化
            Me.FormatRadioButtonEx1.Checked = True

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

End Class
End Namespace
