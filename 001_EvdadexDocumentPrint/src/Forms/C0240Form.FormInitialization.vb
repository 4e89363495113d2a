' Sets up the C0240 estimate form when it opens and builds the per-area direct and common
' temporary costs it shows. SettingInitializeData stores the passed DocumentPrintEntity in
' _initData. InitializeLocalForm, run from InitializeForm, reads _initData: an empty construction
' number gives default values, and any other number loads the saved construction row into the
' controls, the area 1 basics and the tabs. The cost builders set ChangeTableOfCommon on both the
' area entity and _initData, to 1 before direct-cost work and to 2 before common-cost work, so the
' code they call can tell which phase is running. _workAllChoku and the _dispExpenses tables are
' keyed by two-digit area strings, and "00" collects the sum over areas "01" to _workAreaCnt.
Option Explicit On

Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataLinkage
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "イベント"
#Region "フォーム初期化処理"

    ''' <summary>
    ''' フォーム初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeForm()

        ' The base setup runs first, because InitializeLocalForm reads _initData and fills
        ' controls that must already exist.
        MyBase.InitializeForm()
        Me.InitializeLocalForm()

    End Sub

#End Region

    ''' <summary>
    ''' 初期処理データの設定
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SettingInitializeData()
        If Me.InitializeData IsNot Nothing Then
            ' When no data was passed, _initData keeps its previous value; a value that is not a
            ' DocumentPrintEntity makes CType throw.
            Me._initData = CType(Me.InitializeData, DocumentPrintEntity)
        End If
    End Sub

    ''' <summary>
    ''' フォームの初期表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeLocalForm()

        Try
            ' WorkKubun is turned into text and parsed as an integer before the enum cast, so a
            ' non-numeric value throws and ends in the Catch below; the enum's name then looks up
            ' the division title.
            Dim workKind As WorkKbn = CType(Integer.Parse(Me._initData.WorkKubun.ToString()), WorkKbn)
            '見出し設定
            Dim workKbn1 As String = EstimateDivisionNames.GetValue(workKind.ToString())
            ' Me.Text is used as the format pattern, so the division name appears only if the
            ' designer caption contains a {0} placeholder.
            Me.Text = String.Format(Me.Text, workKbn1)

            'コントロールをクリア
            ClearInputItems()
            ' Lists, hash table, combined-construction controls and grid are prepared before
            ' either branch, because both branches end by filling the grid's combo lists.
            SetComboBoxListItems()
            '仮単位(台など)求積表示用
            SetHashTable()
            '複数工事(コントロール定義)
            SettingGappeiConstractionData()
            '工種テーブル（グリッド設定）
            SettingKoukuDataGridViewEx()
            ' An empty construction number is the fresh-entry path used after a clear, so only
            ' defaults are set; any other number loads the saved construction.
            Dim strKojiNbr As String = Me._initData.ConstructionNumber
            If strKojiNbr.Equals(String.Empty) Then
                'クリアボタンでの初期処理の場合
                '工事の枝番表示
                Me.KojiNbrLabelEx2.Text = NewKojiNbr
                '前払率10%
                Me.BeforPayRateTextBoxEx.Text = Maebarai
                '消費税は8%(新消費税対応において3(初期値))
                Me.ConsumptionTaxTextBoxEx.Text = Shohizei
                '工種テーブル（コンボセット）
                SettingKoukuDataGridViewExToSetComboboxList()

            Else
                ' Returns with only the cleared controls when no initial data was passed.
                If InitializeData Is Nothing Then
                    Return
                End If
                ' Every value below comes from the first row of this table; extra rows are
                ' ignored, and a Nothing or empty result leaves the form cleared.
                Dim data As DataTable = GetConstractionData()
                If data IsNot Nothing Then
                    If data.Rows.Count > 0 Then
                        ' A construction whose kousyu is "081" stops here: the message is shown,
                        ' the form closes, and Return skips all further setup.
                        If data.Rows(0).Item("kousyu").ToString() = "081" Then
                            MessageBox.Show("諸経費一律は変更経費積算はできません。")
                            Me.Close()
                            Return
                        End If
                        'パラメータ設定
                        Me._initData.FirstOrChange = data.Rows(0).Item("kouji_kbn").ToString()
                        ' The construction kind and ordering body are written into _initData, so
                        ' later steps that read _initData use the saved construction's values.
                        Me._initData.OrderOrgan = data.Rows(0).Item("hatyu").ToString()

                        '全額
                        AllRadioButtonEx.Checked = True
                        '半額
                        HalfRadioButtonEx.Checked = False
                        '画像
                        ImageUpGroupBox.Visible = False

                        '端数調整
                        Me.HasuCheckBoxEx1.Visible = False

                        '工種区分
                        Select Case Me._initData.WorkKubun
                            ' The defaults set above are full amount, no image group and a hidden
                            ' rounding box. FillingUp keeps all of them, civil works and parking
                            ' show and tick the rounding box, and land improvement shows the image
                            ' group and switches to half amount. WorkKubun is compared as a string
                            ' with each enum value converted by CType.
                            Case CType(DocumentPrintDefinition.WorkKbn.FillingUp, String)
                            Case CType(DocumentPrintDefinition.WorkKbn.CivilEngineeringWorks, String)
                                Me.HasuCheckBoxEx1.Visible = True
                                Me.HasuCheckBoxEx1.Checked = True
                            Case CType(DocumentPrintDefinition.WorkKbn.Parking, String)
                                Me.HasuCheckBoxEx1.Visible = True
                                Me.HasuCheckBoxEx1.Checked = True
                            Case CType(DocumentPrintDefinition.WorkKbn.LandImprovement, String)
                                '画像
                                Me.ImageUpGroupBox.Visible = True
                                ' Checking the half-amount button here replaces the full-amount
                                ' default chosen above.
                                Me.HalfRadioButtonEx.Checked = True
                        End Select
                        ' Trader-name printing starts off on every load, whatever the saved data
                        ' holds.
                        OutputTraderNameCheckBoxEx.Checked = False   '印字なし
                        Me.DisplayData(KojiPanel1, data)
                        Me.DisplayData(KojiPanel2, data)
                        Me.DisplayData(DayOffPanel, data)

                        Me.SetVariousManagementRate(data)
                        Me.SetConstructionBaseInformation(1, data)
                        ' Runs after SetConstructionBaseInformation(1, data), so the "00" entry
                        ' receives the area 1 entry as loaded from this construction.
                        _workExpensesBasic("00") = _workExpensesBasic("01")
                        ' 一件当たりの集計(直工事費/共通仮設費計/機械経費計...)
                        CalcTotalCostPerItemForDispInit(data)
                        '工種テーブル（コンボセット）
                        SettingKoukuDataGridViewExToSetComboboxList()
                        ' The cost call above passes no area count, so it only clears the cost
                        ' tables in each phase; the tabs are then laid out for _workAreaCnt areas.
                        Me.DispKoukuTabInit(_workAreaCnt)
                        ' Both flags are cleared only at the end of a full load; the early returns
                        ' and the exception path leave them unchanged.
                        Me._initDispFlg = False
                        Me._eventFlg = False
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are logged and shown on the error screen instead of being passed up, so setup
            ' stops at the failing step and keeps whatever was set before it.
            Logger.WriteError(ex)
            Tortalix.Standard.Utilities.ExceptionScreen.Display(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs two phases over one area: phase 1 clears both cost sets and builds direct costs, and
    ''' phase 2 clears them again and builds common temporary costs. When areaCnt is 0, the default,
    ''' each phase only clears.
    ''' </summary>
    Private Sub CalcTotalCostPerItemForDispInit(construction As DataTable, Optional areaCnt As Integer = 0)

        Try
            ' Chr(48) is "0", so area 3 becomes "03" and area 12 stays "12"; this key selects the
            ' area's entry in _workExpensesBasic.
            Dim paddingCnt As String = areaCnt.ToString().PadLeft(2, Chr(48))

            '内訳明細データ取得 
            _workExpensesBasic(paddingCnt).ChangeTableOfCommon = 1
            _initData.ChangeTableOfCommon = 1
            ' The same four tables of each set are cleared before each phase, so each builder
            ' starts from cleared tables.
            ClearCommonTemporaryConstruction(Me._directConstructionCosts1, Me._commonTemporaryConstruction1, Me._reportDirectConstructionCosts1, Me._reportCommonTemporaryConstruction1)
            ClearCommonTemporaryConstruction(Me._directConstructionCosts2, Me._commonTemporaryConstruction2, Me._reportDirectConstructionCosts2, Me._reportCommonTemporaryConstruction2)
            If areaCnt <> 0 Then
                MakeUchiwakeDataDetailInitC(construction, CInt(paddingCnt))
            End If

            ' Phase 2 switches the flag on both objects before clearing and building common costs,
            ' matching the order used for phase 1.
            _workExpensesBasic(paddingCnt).ChangeTableOfCommon = 2
            _initData.ChangeTableOfCommon = 2
            ClearCommonTemporaryConstruction(Me._directConstructionCosts1, Me._commonTemporaryConstruction1, Me._reportDirectConstructionCosts1, Me._reportCommonTemporaryConstruction1)
            ClearCommonTemporaryConstruction(Me._directConstructionCosts2, Me._commonTemporaryConstruction2, Me._reportDirectConstructionCosts2, Me._reportCommonTemporaryConstruction2)
            If areaCnt <> 0 Then
                MakeUchiwakeDataDetailInitK(construction, CInt(paddingCnt))
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds every area and sums the results into the "00" entries. The totals are zeroed first;
    ''' then, for each area from 1 to _workAreaCnt, the direct build runs and its values are added,
    ''' followed by the common build and its values. When _workAreaCnt is 0 the totals stay zero.
    ''' </summary>
    Private Sub CalcTotalCostPerItemForDispInit2()

        Try
            ' Zeroing comes first because the loop below only adds. The direct keys are the 16
            ' work-kind codes that ChangeStrings(i, 2) makes from 0 to 15.
            _workAllChoku1("00") = 0
            _workAllChoku2("00") = 0
            Dim strSagyoKbn As String = String.Empty
            For i As Integer = 0 To 15
                strSagyoKbn = CommonDocumentPrint.ChangeStrings(i, 2)
                Me._dispExpensesDirect1("00", strSagyoKbn) = 0D
                Me._dispExpensesDirect2("00", strSagyoKbn) = 0D
            Next
            ' Common cost keys are 22-35 and 42-55 without 32 and 52, plus "20" and AllFTotalCode. The
            ' summing loops below must use the same key set, or "00" keeps stale values.
            For i As Integer = 22 To 35
                If i = 32 Then Continue For
                Me._dispExpensesCommon1("00", CStr(i)) = 0D
                Me._dispExpensesCommon2("00", CStr(i)) = 0D
            Next
            For i As Integer = 42 To 55
                If i = 52 Then Continue For
                Me._dispExpensesCommon1("00", CStr(i)) = 0D
                Me._dispExpensesCommon2("00", CStr(i)) = 0D
            Next
            Me._dispExpensesCommon1("00", "20") = 0D
            Me._dispExpensesCommon2("00", "20") = 0D
            Me._dispExpensesCommon1("00", AllFTotalCode) = 0D
            Me._dispExpensesCommon2("00", AllFTotalCode) = 0D

            ' With _workAreaCnt 2, areas "01" and "02" are built in turn; direct totals of 1,000
            ' and 2,500 leave 3,500 in _workAllChoku1("00").
            For areaCnt As Integer = 1 To _workAreaCnt
                Dim paddingCnt As String = areaCnt.ToString().PadLeft(2, Chr(48))
                ' After the loop, _initData.ConstructionNumber holds the last area's number, not
                ' the value it had before the call.
                _initData.ConstructionNumber = _workExpensesBasic(paddingCnt).ConstructionNumber ' GetDetailData reads this area's rows

                '直工事費集計
                _workExpensesBasic(paddingCnt).ChangeTableOfCommon = 1
                _initData.ChangeTableOfCommon = 1
                ' The per-area values are read straight after each builder call, so every sum uses
                ' the figures that call leaves for this area.
                Me.MakeUchiwakeDataDetailInitC2(areaCnt)

                Me._workAllChoku1("00") += Me._workAllChoku1(paddingCnt)
                Me._workAllChoku2("00") += Me._workAllChoku2(paddingCnt)

                For i As Integer = 0 To 15
                    strSagyoKbn = CommonDocumentPrint.ChangeStrings(i, 2)
                    Me._dispExpensesDirect1("00", strSagyoKbn) += Me._dispExpensesDirect1(paddingCnt, strSagyoKbn)
                    Me._dispExpensesDirect2("00", strSagyoKbn) += Me._dispExpensesDirect2(paddingCnt, strSagyoKbn)
                Next

                _workExpensesBasic(paddingCnt).ChangeTableOfCommon = 2
                _initData.ChangeTableOfCommon = 2
                '共通仮設費集計
                Me.MakeUchiwakeDataDetailInitK2(areaCnt)

                For i As Integer = 22 To 35
                    If i = 32 Then Continue For
                    Me._dispExpensesCommon1("00", CStr(i)) += Me._dispExpensesCommon1(paddingCnt, CStr(i))
                    Me._dispExpensesCommon2("00", CStr(i)) += Me._dispExpensesCommon2(paddingCnt, CStr(i))
                Next

                For i As Integer = 42 To 55
                    If i = 52 Then Continue For
                    Me._dispExpensesCommon1("00", CStr(i)) += Me._dispExpensesCommon1(paddingCnt, CStr(i))
                    Me._dispExpensesCommon2("00", CStr(i)) += Me._dispExpensesCommon2(paddingCnt, CStr(i))
                Next

                Me._dispExpensesCommon1("00", "20") += Me._dispExpensesCommon1(paddingCnt, "20")
                Me._dispExpensesCommon2("00", "20") += Me._dispExpensesCommon2(paddingCnt, "20")

                Me._dispExpensesCommon1("00", AllFTotalCode) += Me._dispExpensesCommon1(paddingCnt, AllFTotalCode)
                Me._dispExpensesCommon2("00", AllFTotalCode) += Me._dispExpensesCommon2(paddingCnt, AllFTotalCode)

            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Builds one area's direct costs from its saved detail rows. It chooses a tier and a rounding
    ''' code from the work type and the price adjustment, sums the matching rows into report cost
    ''' set 1 (and set 2 for change estimates), and rounds the work-kind entries. It then totals a
    ''' slice of the detail table for each section and pushes the results into the display tables
    ''' and _workAllChoku.
    ''' </summary>
    Private Sub MakeUchiwakeDataDetailInitC(construction As DataTable, Optional areaCnt As Integer = 0)

        '内訳明細データ取得 
        Dim detailsTenDt As DataTable = New DataTable("WK_DETAILS")
        Dim strAreaCnt As String = areaCnt.ToString().PadLeft(2, Chr(48))
        Try

            Dim constDt As DataTable = Nothing
            Dim titleDt As DataTable = Nothing
            Dim detailDt As DataTable = Nothing
            Dim nKaisou As Integer

            Me.SetUchiwakeDataColumn(detailsTenDt)

            '明細_客先明細の取得
            constDt = Me.GetDetailData()

            ' The "local" data operator is held only for the two breakdown queries and is disposed
            ' by Using; titleDt and detailDt are later passed to the U and T expense sums.
            Using ope As New DocumentPrintDataOperator("local")
                '内訳データタイトル(見出し)取得 
                titleDt = Me.GetBreakdownTitleData(ope, areaCnt)
                '内訳データを取得 
                detailDt = Me.GetBreakdownDetailData(ope, areaCnt)
            End Using

            ' Only rows whose kousyu_nbr equals nKaisou add to the direct total. nKaisou stays 1
            ' unless the adjustment case below raises it, and strCode starts as the area's
            ' two-character work type, which Function_TP receives.
            nKaisou = 1   ' 基礎のみ区分=1   
            Dim strCode As String = CommonDocumentPrint.ChangeStrings(CType(Me._workExpensesBasic(strAreaCnt).WorkKubun, Integer), 2)

            '基礎・杭有りＣＢ・土摺・埋戻(基礎まで訳中までは有り)
            If Me._workExpensesBasic(strAreaCnt).HasuAdjustment = True AndAlso Me._workExpensesBasic(strAreaCnt).TankaHiritsu = 1 Then
                If Me._workExpensesBasic(strAreaCnt).WorkKubun = CType(Evdadex.Common.EstimateDivisions.CivilEngineeringWorks, String) Then
                    strCode = "13"
                    nKaisou = 3    ' 区分=3  
                ElseIf Me._workExpensesBasic(strAreaCnt).WorkKubun = CType(Evdadex.Common.EstimateDivisions.Parking, String) Then
                    strCode = "12"
                    nKaisou = 2    ' 区分=2   
                End If
            End If


            If Not constDt Is Nothing AndAlso constDt.Rows.Count > 0 Then

                For Each row As DataRow In constDt.Rows
                    ' kousyu_nbr is converted through its string, so a blank or non-numeric value
                    ' throws into the Catch. Rows with other numbers skip the sums but still reach
                    ' the detail table below.
                    If CInt(row("kousyu_nbr").ToString()) = nKaisou Then

                        '直工事費
                        Me._reportDirectConstructionCosts1("00") += OriginalFunctions.Function_TP(strCode, Parse.ToDouble(row.Item("kingaku"), False))

                        '一般見積の時のみ、工種が準備の行をコピーする
                        If Me.FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                            ' Set 2 receives kingaku2 only when the combo selects a change
                            ' estimate; for a first estimate it stays as cleared.
                            Me._reportDirectConstructionCosts2("00") += OriginalFunctions.Function_TP(strCode, Parse.ToDouble(row.Item("kingaku2"), False))
                        End If

                    ElseIf CInt(row("kousyu_nbr").ToString()) = 6 Then

                        Dim keihiKbn As String = row("keihi_kbn").ToString()
                        Dim syubetsu As String = Parse.ToString(row.Item("syubetsu_nbr"), False).Trim()
                        Dim daisu As Double = 0
                        Dim suryo As Double = 0
                        Dim price As Double = Parse.ToDouble(row.Item("kingaku"), False)
                        ' An expense row whose keihi_kbn does not start with "1" goes to
                        ' CalcReportDirectExpensesCosts. One that starts with "1" is added through
                        ' the breakdown sum only when its species code starts with U or T; any
                        ' other species adds nothing.
                        Dim price2 As Double = Parse.ToDouble(row.Item("kingaku2"), False)

                        '３位の数値が 1⇒直工事費材料費、2⇒直工事費諸経費 明細4, 明細5
                        If keihiKbn.Substring(0, 1) <> "1" Then
                            CommonDocumentPrint.CalcReportDirectExpensesCosts(Me._reportDirectConstructionCosts1, keihiKbn, CType(price, Decimal))

                            '一般見積の時のみ、工種が準備の行をコピーする
                            If Me.FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(Me._reportDirectConstructionCosts2, keihiKbn, CType(price2, Decimal))
                            End If
                        Else
                            '諸経費コード
                            If CommonFunctions.MatchingValues(syubetsu.Substring(0, 1), "U", "T") Then
                                Dim code_1 As String = syubetsu
                                Dim code_2 As String = Parse.ToString(row.Item("taiwa_kumiawase"), False).Trim()

                                '行単価に合わせて変換
                                If row("tani_code").ToString() = "C1" Then
                                    '単価を100で割る
                                    daisu = Parse.ToDouble(row("suryo1") / 100, False)
                                    ' For tani_code C1 both quantities are divided by 100, so a
                                    ' suryo1 of 250 becomes a daisu of 2.5; other units pass
                                    ' through unchanged.
                                    suryo = Parse.ToDouble(row("suryo2") / 100, False)
                                Else
                                    '単価の変換無し
                                    daisu = Parse.ToDouble(row("suryo1"), False)
                                    suryo = Parse.ToDouble(row("suryo2"), False)
                                End If
                                '内訳明細"U"か"T"の時呼び出す。直工事費諸経費、共通仮設費計を求める　20110310
                                CommonDocumentPrint.SumConstructionBreakdownDirect(1, Me._reportDirectConstructionCosts1, code_1, code_2, daisu, suryo, titleDt, detailDt)

                                '一般見積の時のみ、工種が準備の行をコピーする
                                If Me.FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                                    '内訳明細"U"か"T"の時呼び出す。直工事費諸経費、共通仮設費計を求める　20110310
                                    CommonDocumentPrint.SumConstructionBreakdownDirect(2, Me._reportDirectConstructionCosts2, code_1, code_2, daisu, suryo, titleDt, detailDt)
                                End If
                            End If
                        End If
                    End If

                    ' Every row, whatever its kousyu_nbr, becomes a ConstructionDetailEntity and a
                    ' row of detailsTenDt, and the section totals below read that table.
                    Dim detailsTen As ConstructionDetailEntity = New ConstructionDetailEntity()

                    EditUchiwakeDetailData(row, detailsTen, areaCnt)

                    Me.SetUchiwakeDetailData(detailsTen, detailsTenDt, areaCnt)
                Next

                '特殊処理-土摺取扱い追加(平米・建築)
                '単価調整チェック on・工種 土摺
                If Me._workExpensesBasic(strAreaCnt).WorkKubun = CType(WorkKbn.LandImprovement, String) AndAlso Me._workExpensesBasic(strAreaCnt).HasuAdjustment = True AndAlso Me._workExpensesBasic(strAreaCnt).TankaHiritsu = 1 Then

                    'コントロールにセット
                    Dim sagyoKbn As String = String.Empty
                    ' Only keys 01 to 15 are rounded, not the "00" total. In this land-improvement
                    ' case LandMarume rounds set 1 for a first estimate and set 2 otherwise, so
                    ' only one set is rounded.
                    For i As Integer = 1 To 15
                        sagyoKbn = CommonDocumentPrint.ChangeStrings(i, 2)

                        '１画面目
                        If Me.FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                            Me._reportDirectConstructionCosts1(sagyoKbn) = CommonDocumentPrint.LandMarume(Me._workExpensesBasic(strAreaCnt).WorkKubun, CType(Me._reportDirectConstructionCosts1(sagyoKbn), Decimal))
                        Else
                            Me._reportDirectConstructionCosts2(sagyoKbn) = CommonDocumentPrint.LandMarume(Me._workExpensesBasic(strAreaCnt).WorkKubun, CType(Me._reportDirectConstructionCosts2(sagyoKbn), Decimal))
                        End If
                    Next
                Else
                    Dim sagyoKbn As String = String.Empty
                    ' In every other case Int drops the fraction, so 1234.7 becomes 1234 and -1.5
                    ' becomes -2 because Int rounds down; set 2 is changed only for change
                    ' estimates.
                    For i As Integer = 1 To 15
                        sagyoKbn = CommonDocumentPrint.ChangeStrings(i, 2)

                        Me._reportDirectConstructionCosts1(sagyoKbn) = Int(Me._reportDirectConstructionCosts1(sagyoKbn))

                        If Me.FirstOrChangeComboBoxEx.SelectedValue = Evdadex.DocumentPrint.Definition.DocumentPrintDefinition.KoujiKbn.change Then
                            Me._reportDirectConstructionCosts2(sagyoKbn) = Int(Me._reportDirectConstructionCosts2(sagyoKbn))
                        End If
                    Next
                End If

                Dim detailsTenNo As Integer = 0
                ' The rows with the lowest KousyuNbr mark where each section starts. If the
                ' minimum comes back null, for example with no rows, detailsTenNo stays 0 and the
                ' Select matches KousyuNbr = 0.
                Dim detailsTenNoSelected As Object = detailsTenDt.Compute(String.Format("Min({0})", "KousyuNbr"), String.Empty)
                If Not CommonFunctions.IsNull(detailsTenNoSelected) Then detailsTenNo = CInt(detailsTenNoSelected)

                Dim nokori As DataRow() = detailsTenDt.Select("KousyuNbr = " & detailsTenNo.ToString())

                ' Each section runs from its start Nbr to the next start Nbr, both included; the
                ' last one runs to the Nbr of the table's last row. Starts 1, 5 and 9 with a last
                ' Nbr of 12 give the ranges 1-5, 5-9 and 9-12, so a boundary row falls in two
                ' slices.
                For i As Integer = 0 To nokori.Length - 1
                    If (i + 1) < nokori.Length Then
                        Me._minDataNbr = CInt(nokori(i).Item("Nbr"))
                        Me._maxDataNbr = CInt(nokori(i + 1).Item("Nbr"))
                    Else
                        Me._minDataNbr = CInt(nokori(i).Item("Nbr"))
                        Me._maxDataNbr = CInt(detailsTenDt.Rows(detailsTenDt.Rows.Count - 1).Item("Nbr"))
                    End If

                    'データのフィルタリング
                    Dim expression As String = String.Format("({0} >= {1} And {2} <= {3}) Or {4} = 1", "Nbr", _minDataNbr, "Nbr", _maxDataNbr, "BreakdownDetailDataFlag")
                    ' Rows with BreakdownDetailDataFlag = 1 join every slice whatever their Nbr.
                    ' Clone copies only the columns, and ImportRow then fills the copy with the
                    ' selected rows.
                    Dim rows() As DataRow = detailsTenDt.Select(expression)
                    Dim selectedDt As DataTable = detailsTenDt.Clone()
                    For Each dataRow As DataRow In rows
                        selectedDt.ImportRow(dataRow)
                    Next

                    Me.SetUchiwakeTotalData(selectedDt, areaCnt)

                    '単価調整警告時の対応
                    Me._workAllChoku1(strAreaCnt) = 0
                    Me._workAllChoku2(strAreaCnt) = 0
                    '印刷するコントロールを設定
                    Me.SetDispExpensesTableDirect(strAreaCnt, Me._reportDirectConstructionCosts1, Me._dispExpensesDirect1)

                    ' The area's direct total is taken from "00" of set 1 after the display table
                    ' is filled; when there are several sections, the last section's values
                    ' remain.
                    Me._workAllChoku1(strAreaCnt) = Me._reportDirectConstructionCosts1("00")
                    Me._saveExpensesDirect1 = Me._dispExpensesDirect1
                    If Me.FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                        '印刷するコントロールを設定
                        Me.SetDispExpensesTableDirect(strAreaCnt, Me._reportDirectConstructionCosts2, Me._dispExpensesDirect2)

                        Me._workAllChoku2(strAreaCnt) = Me._reportDirectConstructionCosts2("00")
                        Me._saveExpensesDirect2 = Me._dispExpensesDirect2
                    End If

                    selectedDt.Dispose()
                    ' The flag is set only when at least one section was processed.
                    Me._calcReprtFlag = True
                Next
            Else
                ' When there are no detail rows, only a phase 2 pass sets
                ' _commonTemporaryConstructionEx; a phase 1 pass leaves it unchanged.
                If Me._initData.ChangeTableOfCommon = 2 Then
                    Me._commonTemporaryConstructionEx = True
                End If
            End If

            ' Flagged rows are collected first and removed afterwards, because removing from Rows
            ' while indexing through it would shift the later rows and skip some. Any positive
            ' flag is removed here, although the slices above matched only a flag of 1.
            Dim deleteDetailsTen As List(Of DataRow) = New List(Of DataRow)()

            For i As Integer = 0 To detailsTenDt.Rows.Count - 1
                If Parse.ToInteger(detailsTenDt.Rows(i).Item("BreakdownDetailDataFlag"), False) > 0 Then
                    deleteDetailsTen.Add(detailsTenDt.Rows(i))
                End If
            Next
            For Each row As DataRow In deleteDetailsTen
                detailsTenDt.Rows.Remove(row)
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            ' Throw with no operand passes the same exception on after logging and keeps its
            ' original stack trace for the caller.
            Throw
        End Try
    End Sub

#End Region
End Class
End Namespace
