' Prepares the input screen of a report-printing form and wires its events. It lays out a 25-row
' grid in code, with row headers, zeroed values and number formats, loads combo lists through
' master-data operators, fills rate text boxes with fixed defaults, and seeds the keyed tables
' that later calculations add into. The new button runs SetComboBoxListItems, ClearInputItems and
' SettingComponents_New in that order, and SettingComponents_New lays out the grid before loading
' the grid's combo lists. While _initDispFlg and _eventFlg are both False, each grid edit clears
' work table 2 and the display table and rebuilds them from the grid. _comboChangeFlg keeps the
' HatKikanComboBoxEx handler idle until SetComboBoxListItems has run, and the four print buttons
' share one handler that picks _reportKbn before calling ReportPrint.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataConversionFunction
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.DocumentPrint.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.DataOperators

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    '*****************************************************************************
    '* @ClassName     : C0260Form
    '* @Description   : 実行予算書印刷
    '*****************************************************************************

    '*****************************************************************************
    '* 変数定義
    '*****************************************************************************
#Region "変数定義"

    '" メンバー変数 "


#End Region

#Region "定数定義"
    ''' <summary>グリッドの行数</summary>
    Private Const ListRowNumber As Integer = 25
#End Region

#Region "コントロール"
#End Region

    '*****************************************************************************
    '* データグリッドの設定
    '*****************************************************************************
#Region "データグリッドの設定"
    ''' <summary>
    ''' 目的:データグリッドの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SettingKoukuDataGridViewEx()

        Try
            ' Only rows 2 to 8, 17, 18 and 20 to 23 have named constants. Every other row is
            ' addressed by a literal index, so moving or inserting a row means updating both the
            ' constants and the literals below.
            Const AREA_CORRECTION_ROW As Integer = 2
            Const IMAGEUP_ROW As Integer = 3
            Const CHOKU_KOU_HI_ROW As Integer = 4
            Const CHOKU_SHOBUN_ROW As Integer = 5
            Const KANTOUGAI_ROW As Integer = 6
            Const KYOKASEKANRIGAI_ROW As Integer = 7
            Const CHOKU_GEN_IPPAN_GAI_ROW As Integer = 8
            Const JIGYO_KEIHI_GAI_ROW As Integer = 17

            Const OTHER_SHOBUN_HI_ROW = 20
            Const OTHER_GENBA_KANRI_HI_ROW = 21
            Const OTHER_KEIHI_GAI_ROW = 22
            Const OTHER_SHIKYU_HIN_HI_ROW = 23

            Const JIGYO_SIKYU_ROW = 18


            'データグリッドの行数設定
            With KoukuDataGridViewEx
                .Rows.Clear() ' 工事選択・新規のたびに25行を足さない
                ' Adds ListRowNumber (25) rows, so the valid row indices are 0 to 24. Every
                ' HeaderCell assignment below and the value loop that runs up to row 24 depend on
                ' that count.
                .Rows.Add(ListRowNumber)

                .Rows(0).HeaderCell.Value = "地区名"
                .Rows(1).HeaderCell.Value = "工種名"
                .Rows(AREA_CORRECTION_ROW).HeaderCell.Value = "地区補正"
                ' CDbl accepts WorkKubun as a numeric string, so "4" and "04" both give 4 and
                ' choose the first row-3 header. A value that cannot be converted throws, and the
                ' Catch logs it and rethrows it.
                If CDbl(_initData.WorkKubun) = 4 Then
                    .Rows(IMAGEUP_ROW).HeaderCell.Value = "イメージアップ"
                Else
                    .Rows(IMAGEUP_ROW).HeaderCell.Value = "現場環境改善費"
                End If
                .Rows(CHOKU_KOU_HI_ROW).HeaderCell.Value = "全体直工費"
                .Rows(CHOKU_SHOBUN_ROW).HeaderCell.Value = "処分費"
                .Rows(KANTOUGAI_ROW).HeaderCell.Value = "共通仮設費対象外"
                .Rows(KYOKASEKANRIGAI_ROW).HeaderCell.Value = "共通仮設・現場管理費対象外"
                .Rows(CHOKU_GEN_IPPAN_GAI_ROW).HeaderCell.Value = "現場管理費・一般管理費対象外"
                .Rows(9).HeaderCell.Value = "経費対象外"
                .Rows(10).HeaderCell.Value = "管材費"
                .Rows(11).HeaderCell.Value = "無償貸付機械評価額"
                .Rows(12).HeaderCell.Value = "支給品費"
                .Rows(13).HeaderCell.Value = "支給品費(桁等購入費・光ｹｰﾌﾞﾙ)"
                .Rows(14).HeaderCell.Value = "支給品費(管材費)"
                .Rows(15).HeaderCell.Value = "事業損失防止施設費計"
                .Rows(16).HeaderCell.Value = "現場・一般対象外"
                .Rows(JIGYO_KEIHI_GAI_ROW).HeaderCell.Value = "経費対象外"
                .Rows(JIGYO_SIKYU_ROW).HeaderCell.Value = "支給品費"
                .Rows(19).HeaderCell.Value = "運搬費～現場環境改善費計"
                .Rows(OTHER_SHOBUN_HI_ROW).HeaderCell.Value = "処分費"
                .Rows(OTHER_GENBA_KANRI_HI_ROW).HeaderCell.Value = "現場管理費対象外"
                .Rows(OTHER_KEIHI_GAI_ROW).HeaderCell.Value = "経費対象外"
                .Rows(OTHER_SHIKYU_HIN_HI_ROW).HeaderCell.Value = "支給品費"

                ' The row-24 header is decided from the HatKikanComboBoxEx value at layout time.
                ' HatKikanComboBoxEx_SelectedIndexChanged applies the same "01" test, so the
                ' header follows later selection changes.
                If HatKikanComboBoxEx.SelectedValue = "01" Then
                    .Rows(24).HeaderCell.Value = "業務委託料"
                Else
                    .Rows(24).HeaderCell.Value = "一括計上価格"
                End If
            End With

            ' Rows 4 to 24 (21 rows) across columns 0 to 9 start at 0 and use the "#,0" format, so
            ' a value of 1234567 shows as 1,234,567. Rows 0 to 3 get no value and no format here.
            For i = 4 To 24
                For j = 0 To 9
                    KoukuDataGridViewEx.Rows(i).Cells(j).Value = 0

                Next
                KoukuDataGridViewEx.Rows(i).DefaultCellStyle.Format = "#,0"
            Next

            ' Only columns 0 to 9 are touched, so the grid must have at least ten columns or the
            ' indexer throws.
            For k = 0 To 9
                'データグリッドの表示位置を右寄せに設定
                KoukuDataGridViewEx.Columns(k).DefaultCellStyle.Alignment = _
                    DataGridViewContentAlignment.MiddleRight
            Next
            '地区名は読み取り専用
            KoukuDataGridViewEx.Rows(0).ReadOnly = True

        Catch ex As Exception
            ' Errors are logged here and then rethrown. When this is called from
            ' SettingComponents_New, that method's Catch logs the same exception again before
            ' rethrowing it further.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 目的:データグリッドの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SettingKoukuDataGridViewExToSetComboboxList()

        Try

            '単価対象日
            Dim unitPriceAppYmd As String = UnitPriceAppYmdLabelEx4.Text.Trim

            ' When CommonFunctions.IsNull reports the trimmed label text as null, today's date in
            ' yyyy/MM/dd form is used, so the code-master lookup still receives a date string.
            If CommonFunctions.IsNull(unitPriceAppYmd) Then
                unitPriceAppYmd = Date.Today.ToString("yyyy/MM/dd")
            End If

            'I.経費適用年度取得
            Dim startYMD = New Date(_initData.ExpensesAppliedYears, 4, 1).ToString("yyyy/MM/dd")
            'II.歩掛・補正値コンボプルダウンの表示内容

            Using dataOpe As New CodeDataMasterDataOperator(Me.DatabaseConnectionName)
                ' The ImageUp list is filtered by the unit-price date. The work-kind and
                ' area-correction lists below use startYMD, which is April 1 of
                ' _initData.ExpensesAppliedYears, so a year Y gives "Y/04/01". A year outside 1 to
                ' 9999 makes New Date throw.
                SetCodeMasterComboboxList(ComboboxKinds.ImageUp, dataOpe, unitPriceAppYmd)
            End Using

            '区分（工種）コンボプルダウンの表示内容
            Using dataOpe As New DivisionMasterDataOperator(Me.DatabaseConnectionName)
                ' One DivisionMasterDataOperator serves both list loads and is disposed when the
                ' Using block ends.
                SetWorkKindComboboxList(dataOpe, startYMD)

                '地区補正コンボプルダウンの表示内容
                SetAreaCorrectionComboboxList(dataOpe, startYMD)
            End Using

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


#End Region

    '*****************************************************************************
    '* 初期データセット
    '*****************************************************************************
#Region "初期データセット"

    ''' <summary>
    ''' 目的:新規と編集でのコントロール設定が異なる場合の設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SettingComponents_New()

        ' Fills the header fields with fixed defaults and sets the lump-sum field according to
        ' GetKjuchiwakeData. It then lays out the grid and only after that loads the grid's combo
        ' lists, so the rows exist before any list setter runs.
        Try
            'データ取り出し
            '工事番号
            KojiNbrLabelEx2.Text = NewKojiNbr

            '前払率
            BeforPayRateTextBoxEx.Text = Maebarai

            '消費税率
            ConsumptionTaxTextBoxEx.Text = "8"

            '直接工事費
            CpcChokuTextBoxEx.Text = "97"

            '間接工事費
            CpcKasetuTextBoxEx.Text = "90"

            '現場管理費
            CpcGenbaTextBoxEx.Text = "90"

            '一般管理費
            If HatKikanComboBoxEx.SelectedValue = "01" _
            Or HatKikanComboBoxEx.SelectedValue = "02" _
            Or HatKikanComboBoxEx.SelectedValue = "03" _
            Then
                ' The default is 68 when HatKikanComboBoxEx.SelectedValue is "01", "02" or "03",
                ' and 75 otherwise. No selection counts as otherwise, because Nothing compares as
                ' an empty string. HatKikanComboBoxEx_SelectedIndexChanged repeats the same rule.
                CpcIppanTextBoxEx.Text = "68"
            Else
                CpcIppanTextBoxEx.Text = "75"
            End If

            '一括計上価格
            Using CCdataOpe As New C0230DataOperator("local")

                '一括計上価格取得、該当データがあれば項目詳細にて設定した補正値を表示
                If CCdataOpe.GetKjuchiwakeData(_initData) > 0 Then

                    ' This operator is opened with the connection name "local", not
                    ' DatabaseConnectionName. A positive count from GetKjuchiwakeData gives the
                    ' field 92, a pink background and a red prompt label. A count of zero or less
                    ' resets the field to 0 with the default background and an empty label.
                    CpcLumpSumTextBoxEx.Text = "92"

                    CpcLumpSumTextBoxEx.BackColor = System.Drawing.Color.Pink

                    CpcLumpLabelEx.ForeColor = System.Drawing.Color.Red
                    CpcLumpSumTextBoxEx.Text = "92"

                    CpcLumpLabelEx.Text = "一括計上価格がある場合は指名通知書等に記載の補正値を入力して下さい"

                Else

                    CpcLumpSumTextBoxEx.Text = "0"
                    CpcLumpSumTextBoxEx.BackColor = Color.Empty
                    CpcLumpLabelEx.Text = String.Empty

                    CpcLumpLabelEx.Text = ""

                End If

            End Using

            '一括計上データがない場合は、0を表示

            'データグリッドの設定
            SettingKoukuDataGridViewEx()

            'コンボプルダウンの設定
            SettingKoukuDataGridViewExToSetComboboxList()

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 目的:初期メール設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetUserMasterDataMail()

        ' Loads the user-master table and binds it into the controls of PrintGroupBox through
        ' DisplayData, but only when at least one row came back. A Nothing or empty result leaves
        ' those controls unchanged, and any table returned is disposed afterwards.
        Try
            'DataTable
            Dim userData As DataTable = Nothing

            'ユーザ情報をLabelにセット
            userData = GetUserMasterData()

            '取得できた場合
            If userData IsNot Nothing AndAlso 0 < userData.Rows.Count Then

                '取得データをコントロールにセット
                'データ画面表示
                Me.DisplayData(PrintGroupBox, userData)
            End If

            'ユーザーデータ
            If userData IsNot Nothing Then userData.Dispose()
            userData = Nothing

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 目的:初期メールデータ取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetUserMasterData() As DataTable

        'データテーブル
        Dim userData As DataTable = Nothing

        ' Returns the table from DocumentPrintDataOperator.GetUserMasterData for _initData, and
        ' the caller owns and disposes it. The inner Catch only rethrows, so each failure reaches
        ' the outer Catch, where it is logged and rethrown.
        Try

            Using dataOpe As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                Try
                    userData = dataOpe.GetUserMasterData(_initData)

                Catch ge As Exception
                    Throw ge
                End Try
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return userData

    End Function

#End Region

    '*****************************************************************************
    '* 初期処理
    '*****************************************************************************
#Region "初期処理"
    ''' <summary>
    ''' 目的:初期化テーブル設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetHashTable()

        ' Seeds every accumulation table with zero under the keys that later calculations add
        ' into, so the first addition finds an existing entry. Each table has parallel copies,
        ' suffixed 1 and 2 and for some also unsuffixed, and all copies are seeded with the same
        ' keys.
        Try
            '工項テーブルのキーを設定する
            For Each k As String In _calckeihiList.CalcKeihi.Keys
                ' For each CalcKeihi key k, the entry "D" & k is created in all three direct-cost
                ' tables, so a key "01" becomes "D01".
                _directConstructionCosts.Add("D" & k, 0)
                _directConstructionCosts1.Add("D" & k, 0)
                _directConstructionCosts2.Add("D" & k, 0)
            Next

            '工種別直工費MAP初期化
            For i As Integer = 0 To 10
                '工種別直工費MAP初期化
                _workAllChoku.Add(CommonDocumentPrint.ChangeStrings(i, 2), 0)
                ' Keys come from CommonDocumentPrint.ChangeStrings(i, 2) for i from 0 to 10, which
                ' makes eleven entries per table.
                _workAllChoku1.Add(CommonDocumentPrint.ChangeStrings(i, 2), 0)
                _workAllChoku2.Add(CommonDocumentPrint.ChangeStrings(i, 2), 0)
            Next
            '共通仮設Tableのキーを設定する
            For Each kv As KeyValuePair(Of String, String) In _himokuList.n
                ' The nested loops create one zero entry per pair of himoku key and CalcKeihi key.
                ' For example, 5 himoku keys and 6 CalcKeihi keys give 30 entries in each of the
                ' three tables.
                For Each l As String In _calckeihiList.CalcKeihi.Keys
                    _commonTemporaryConstruction(kv.Key, l) = 0
                    _commonTemporaryConstruction1(kv.Key, l) = 0
                    _commonTemporaryConstruction2(kv.Key, l) = 0
                Next
            Next

            ' This report table uses indices 0 to 15, sixteen keys, which is wider than the 0 to
            ' 10 range used for _workAllChoku.
            For i = 0 To 15
                Dim num As String = CommonDocumentPrint.ChangeStrings(i, 2)
                _reportDirectConstructionCosts1.Add(num, 0)
                _reportDirectConstructionCosts2.Add(num, 0)

            Next


            '(対象費)管理費テーブルのキーを設定する
            For Each himoku As KeyValuePair(Of String, String) In _himokuList.n

                ' These rows are keyed by _keihiList.Keihi, not by the CalcKeihi keys used for
                ' _commonTemporaryConstruction.
                For Each p As String In _keihiList.Keihi.Keys
                    _reportCommonTemporaryConstruction1(himoku.Key, p) = 0
                    _reportCommonTemporaryConstruction2(himoku.Key, p) = 0
                Next

                '一般管理費(E)対象 共通仮設工種テーブルを設定する
                For i As Integer = 20 To 35
                    ' The E entries here (indices 20 to 35) and the F entries below (indices 40 to
                    ' 55) do not depend on the himoku loop variable. Each pass of the outer loop
                    ' therefore sets the same sixteen keys of each row to 0 again, and the end
                    ' state is the same as setting them once.
                    Dim key As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    _reportCommonTemporaryConstruction1("E", key) = 0
                    '一般管理費(E)対象 Dataをコピー
                    _reportCommonTemporaryConstruction2("E", key) = 0
                Next

                '経費対象外 共通仮設工種テーブルを設定する
                For i As Integer = 40 To 55

                    Dim key As String = CommonDocumentPrint.ChangeStrings(i, 2)
                    _reportCommonTemporaryConstruction1("F", key) = 0
                    '一般管理費(F)対象外 Dataをコピー
                    _reportCommonTemporaryConstruction2("F", key) = 0
                Next
            Next

            'ワークテーブル初期化
            Call ClearWorkTable1()
            ' The clearing runs after all keys are seeded. KoukuDataGridViewEx_CellValueChanged
            ' also calls ClearWorkTable2 and ClearDispTable before each rebuild from the grid.
            Call ClearWorkTable2()
            'dispTable初期化
            Call ClearDispTable()

        Catch ex As Exception
            ' Unlike the setup methods above, this Catch shows the error instead of rethrowing it.
            ' Execution then continues with whatever tables were seeded before the failure.
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try

    End Sub
#End Region

    '*****************************************************************************
    '* イベント
    '*****************************************************************************
#Region "イベント"
    ''' <summary>
    ''' 目的:工事情報選択ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub KojiSelectButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KojiSelectButton.Click

        'ButtonをWaitCursorに変更
        Me.UseWaitCursor = True

        ' The wait cursor is reset after the Try block, so it returns to normal both when
        ' ReturnSelectedConstruction succeeds and when its exception is shown.
        Try
            ReturnSelectedConstruction()
        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try

        'ButtonをWaitCursorから戻す
        Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' 目的:閉じるボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Four buttons share this handler, and the sender's Name picks the report kind:
    ''' StandardPrintButton gives 1, StandardPriceButton 2, UchiwakeCButton 3 and UchiwakePButton 4.
    ''' </summary>
    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UchiwakePButton.Click, UchiwakeCButton.Click, StandardPriceButton.Click, StandardPrintButton.Click

        Try
            Dim Work As Button

            Work = DirectCast(sender, Button)

            ' _reportKbn is reset first, so a sender matching none of the cases reaches
            ' ReportPrint with 0 rather than the kind left from the previous click.
            _reportKbn = 0

            ' Matching compares Name strings, not control references, so it relies on the four
            ' buttons having distinct names.
            Select Case Work.Name
                Case StandardPrintButton.Name
                    _reportKbn = 1
                Case StandardPriceButton.Name
                    _reportKbn = 2
                Case UchiwakeCButton.Name
                    _reportKbn = 3
                Case UchiwakePButton.Name
                    _reportKbn = 4
            End Select

            '印刷処理
            Me.ReportPrint()

        Catch ex As ArgumentException
            ' Only ArgumentException is caught and shown here. Any other exception from
            ' ReportPrint propagates out of this handler.
            ExceptionScreen.Display(ex)

        End Try

    End Sub


    ''' <summary>
    ''' 目的:新規画面ボタン押下時の処理(新規ボタン)
    ''' </summary>
    ''' <param name="sender">送信元オブジェクトの参照</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click

        ' The order matters. SetComboBoxListItems fills the lists and sets _comboChangeFlg before
        ' SettingComponents_New reads HatKikanComboBoxEx.SelectedValue to choose its defaults and
        ' the row-24 header.
        SetComboBoxListItems()

        ClearInputItems()

        SettingComponents_New()

    End Sub

    ''' <summary>
    ''' 目的:DateTimePicker1.Value 変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NyusatuYMDDateTimePickerEx.ValueChanged
        ' The era name and era year are written into CustomFormat as fixed text, so the format
        ' must be rebuilt on every value change to keep matching the chosen date.
        Try
            '和暦表現を作る
            Dim jc As New System.Globalization.JapaneseCalendar
            ' With a ja-JP culture whose calendar is JapaneseCalendar, "gg" produces the era name
            ' and "yy" the two-digit year within that era. The month and day parts are left for
            ' the picker to render.
            Dim ci As New System.Globalization.CultureInfo("ja-JP")
            '和暦表現を指定する

            ci.DateTimeFormat.Calendar = jc
            '「元号(和暦上) yy年」というカスタム表示を設定する
            NyusatuYMDDateTimePickerEx.CustomFormat = NyusatuYMDDateTimePickerEx.Value.ToString("gg yy", ci) & "年MM月dd日"

        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try

    End Sub


    ''' <summary>
    ''' 目的:工項データグリッドに入力された値がセル内の値に変更された時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub KoukuDataGridViewEx_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles KoukuDataGridViewEx.CellValueChanged
        Try

            'DISPLAYフォーム表示後、DISPLAY初期化完了後に表示GRID⇒WORKへの展開とDISPLAY計算式再計算
            '初期表示による場合は実行しない

            If _initDispFlg = True Or _eventFlg = True Then
                Exit Sub
            End If

            'ワークテーブルクリア
            ClearWorkTable2()
            'ディスプレイテーブルクリア
            ClearDispTable()
            '表示GRID⇒WORKへの展開
            SetDisplayToWork()
            ' Every cell edit runs this full clear-and-rebuild rather than updating only the
            ' changed cell. Work table 2 and the display table are emptied so that
            ' SetDisplayToWork starts from nothing, and work table 1 is left untouched.
            ' DispKoukuTabInit(10) runs last, after the work table has been refilled from the
            ' grid.
            DispKoukuTabInit(10)

        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try

    End Sub

    Private Sub HatKikanComboBoxEx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HatKikanComboBoxEx.SelectedIndexChanged
        Try
            ' _comboChangeFlg stays False until SetComboBoxListItems finishes, so selection
            ' changes raised while the lists are being filled leave the labels, the row-24 header
            ' and the rate box alone.
            If _comboChangeFlg = True Then
                '2番目項目C の「業務委託料」の表示非表示
                If HatKikanComboBoxEx.SelectedValue = "01" Then
                    OtherIkkatuKeijyoLabelEx.Text = "業務委託料"
                    KoukuDataGridViewEx.Rows(24).HeaderCell.Value = "業務委託料"

                    CpcGItakuLabelEx.Text = "業務委託料"
                Else
                    OtherIkkatuKeijyoLabelEx.Text = "一括計上価格"
                    KoukuDataGridViewEx.Rows(24).HeaderCell.Value = "一括計上価格"

                    CpcGItakuLabelEx.Text = "一括計上価格"
                End If

                '一般管理費 
                If HatKikanComboBoxEx.SelectedValue = "01" _
                Or HatKikanComboBoxEx.SelectedValue = "02" _
                Or HatKikanComboBoxEx.SelectedValue = "03" _
                Then
                    CpcIppanTextBoxEx.Text = "68"
                Else
                    CpcIppanTextBoxEx.Text = "75"
                End If

            End If
        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, _
    ByVal e As DataGridViewEditingControlShowingEventArgs) Handles KoukuDataGridViewEx.EditingControlShowing

        Try
            Dim tbox As Windows.Forms.DataGridViewTextBoxEditingControl
            ' Only text-box editors are handled, so the digit filter never applies to other editor
            ' types.
            If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
                Dim dgv As DataGridView = CType(sender, DataGridView)
                tbox = CType(e.Control, DataGridViewTextBoxEditingControl)
                ' The grid reuses one editing control across cells, so the handler is removed
                ' first. Without this, it would stay attached when a non-Kouku column is edited,
                ' or be attached twice when moving between Kouku columns.
                RemoveHandler tbox.KeyPress, AddressOf DataGridViewTextBox_KeyPress

                'DataGridViewのCellをチェック
                If dgv.CurrentCell.OwningColumn.Name = "Kouku1Column" Or _
                    dgv.CurrentCell.OwningColumn.Name = "Kouku2Column" Or _
                    dgv.CurrentCell.OwningColumn.Name = "Kouku3Column" Or _
                    dgv.CurrentCell.OwningColumn.Name = "Kouku4Column" Or _
                    dgv.CurrentCell.OwningColumn.Name = "Kouku5Column" Or _
                    dgv.CurrentCell.OwningColumn.Name = "Kouku6Column" Or _
                    dgv.CurrentCell.OwningColumn.Name = "Kouku7Column" Or _
                    dgv.CurrentCell.OwningColumn.Name = "Kouku8Column" Or _
                    dgv.CurrentCell.OwningColumn.Name = "Kouku9Column" Or _
                    dgv.CurrentCell.OwningColumn.Name = "Kouku10Column" Then
                    '計算式を入れる座標のEventを追加
                    AddHandler tbox.KeyPress, AddressOf DataGridViewTextBox_KeyPress
                End If

            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try


    End Sub
    Private Sub DataGridViewTextBox_KeyPress(ByVal sender As Object, _
    ByVal e As KeyPressEventArgs)

        Try
            ' Only 0–9 and Backspace pass; minus signs, decimal points and commas are marked handled, so
            ' negative or fractional values cannot be typed into these columns.
            If (e.KeyChar < "0"c Or e.KeyChar > "9"c) AndAlso e.KeyChar <> ControlChars.Back Then
                ' Marking the key press as handled stops the editing text box from inserting the
                ' character.
                e.Handled = True
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
#End Region

    '*****************************************************************************
    '* その他のメソッド
    '*****************************************************************************
#Region "その他のメソッド"

    ''' <summary>
    ''' 目的:工事選択画面の呼び出し（別ウィンドウ表示）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowKojiSelectForm() As DocumentPrintEntity

        ' retDpe is created before the dialog opens, so the caller always receives an entity even
        ' if TransferForms.OpenDialog leaves it unchanged. Only WorkKubun from _initData is passed
        ' to the dialog through dpe.
        Dim retDpe As New DocumentPrintEntity()

        Try

            Dim dpe As New DocumentPrintEntity

            '画面間のデータセット
            dpe.WorkKubun = _initData.WorkKubun

            '別画面表示
            TransferForms.OpenDialog(GetType(C0250Form), dpe, retDpe, Me, False)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return retDpe

    End Function

    ''' <summary>
    ''' Loads every header combo list from the code master, the two addressee lists and the rounding
    ''' list. It then enables the HatKikanComboBoxEx handler by setting _comboChangeFlg.
    ''' </summary>
    Private Sub SetComboBoxListItems()

        Try

            'TempData
            '基準日付
            Dim refDate As String = CStr(Date.Today)

            ' Each code-master list is filtered by refDate. That value is CStr(Date.Today), so its
            ' text follows the current culture rather than the explicit yyyy/MM/dd form used
            ' elsewhere in this document.
            Using dataOpe As New CodeDataMasterDataOperator(Me.DatabaseConnectionName)

                '件名については
                SetCodeMasterComboboxList(ComboboxKinds.Tousyo, dataOpe, refDate)

                SetCodeMasterComboboxList(ComboboxKinds.KingakuDispPlace, dataOpe, refDate)

                SetCodeMasterComboboxList(ComboboxKinds.Hattyu, dataOpe, refDate)
                '区分(工法)
                SetCodeMasterComboboxList(ComboboxKinds.RecoveryMethod, dataOpe, refDate)
                '積上区分
                SetCodeMasterComboboxList(ComboboxKinds.Title, dataOpe, refDate)
                '種目区分
                SetCodeMasterComboboxList(ComboboxKinds.Honorific, dataOpe, refDate)
                '宛名
                SetComboAtena("0")
                ' The two SetComboAtena calls, with "0" and "1", run inside this Using block but
                ' are not given the operator.
                SetComboAtena("1")
                SetCodeMasterComboboxList(ComboboxKinds.DayOffTou, dataOpe, refDate)
                SetCodeMasterComboboxList(ComboboxKinds.DayOffHen, dataOpe, refDate)
            End Using

            '端数処理に使用する項目をコンボボックスに設定
            Call SetHasuCombo()

            'comboboxchangeイベントの抑止解除
            _comboChangeFlg = True


        Catch ex As Exception
            ' If any list load fails, the exception skips the line that sets _comboChangeFlg, so
            ' the HatKikanComboBoxEx handler stays disabled after the error is logged and
            ' rethrown.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
#End Region

End Class
End Namespace
