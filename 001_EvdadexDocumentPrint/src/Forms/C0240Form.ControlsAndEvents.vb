' Sets up and drives the job-detail print screen: it builds the 25-row cost grid, loads the combo
' boxes from the code and division masters, applies defaults for a new job, prepares the
' calculation tables, and handles the print, selection, date and grid events. The new-job path
' runs SetComboBoxListItems, then ClearInputItems, then SettingComponents_New, which rebuilds the
' grid and its row combo lists. SetComboBoxListItems sets _comboChangeFlg last, and that enables
' the dispatch-period handler. Grid edits rebuild the work and display tables unless _initDispFlg
' or _eventFlg is set. The four print buttons share one handler that stores the report kind in
' _reportKbn before ReportPrint runs.
Imports System.ComponentModel
Imports System.Globalization
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.BaseClass.ExceptionHandling
Imports Tortalix.Standard.BaseClass.FunctionObjects
Imports Tortalix.Standard.BaseClass.Interfaces
Imports Tortalix.Standard.BaseClass.UIComponentExtenders
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " 共通項目 "

#Region " Constant Section "
#End Region

#Region " Variable Section "

#End Region

#Region " Method Section "
    ''' <summary>
    ''' Rebuilds the cost grid from scratch. It adds ListRowNumber rows and names rows 0 to 24, so
    ''' ListRowNumber must be at least 25 or the header writes fail. Rows 0 to 3 keep text or combo
    ''' values and are not zeroed. Rows 4 to 24 start at 0 in ten columns. The labels of rows 3 and
    ''' 24 depend on _initData.WorkKubun and on the dispatch-period combo. That combo must therefore
    ''' already be populated when this runs.
    ''' </summary>
    Private Sub SettingKoukuDataGridViewEx()
        Try
            With KoukuDataGridViewEx
                '------------------------------------------------------------------------------------------
                '　行追加
                '------------------------------------------------------------------------------------------
                .Rows.Clear() ' 工事選択・新規のたびに25行を足さない
                ' Rows.Add with an integer appends that many empty rows. The Clear above keeps
                ' repeated calls from stacking another set of rows.
                .Rows.Add(ListRowNumber)
                '------------------------------------------------------------------------------------------
                '　行名称
                '------------------------------------------------------------------------------------------
                .Rows(0).HeaderCell.Value = "地区名"
                .Rows(1).HeaderCell.Value = "工種名"
                .Rows(2).HeaderCell.Value = "地区補正"
                ' Only WorkKubun 4 uses the image-up label. Every other value, including 0, gets
                ' the site-environment label.
                If _initData.WorkKubun = 4 Then
                    .Rows(3).HeaderCell.Value = "イメージアップ"
                Else
                    .Rows(3).HeaderCell.Value = "現場環境改善費"
                End If
                .Rows(4).HeaderCell.Value = "全体直工費"
                .Rows(5).HeaderCell.Value = "処分費"
                .Rows(6).HeaderCell.Value = "共通仮設費対象外"
                .Rows(7).HeaderCell.Value = "共通仮設・現場管理費対象外"
                .Rows(8).HeaderCell.Value = "現場管理費・一般管理費対象外"
                .Rows(9).HeaderCell.Value = "経費対象外"
                .Rows(10).HeaderCell.Value = "管材費"
                .Rows(11).HeaderCell.Value = "無償貸付機械評価額"
                .Rows(12).HeaderCell.Value = "支給品費"
                .Rows(13).HeaderCell.Value = "支給品費(桁等購入費・光ｹｰﾌﾞﾙ)"
                .Rows(14).HeaderCell.Value = "支給品費(管材費)"
                .Rows(15).HeaderCell.Value = "事業損失防止施設費計"
                .Rows(16).HeaderCell.Value = "現場・一般対象外"
                .Rows(17).HeaderCell.Value = "経費対象外"
                .Rows(18).HeaderCell.Value = "支給品費"
                .Rows(19).HeaderCell.Value = "運搬費～現場環境改善費計"
                .Rows(20).HeaderCell.Value = "処分費"
                .Rows(21).HeaderCell.Value = "現場管理費対象外"
                .Rows(22).HeaderCell.Value = "経費対象外"
                .Rows(23).HeaderCell.Value = "支給品費"
                ' This row-24 label rule is repeated in HatKikanComboBoxEx_SelectedIndexChanged,
                ' so both places must be changed together. "01" gives the outsourcing-fee label,
                ' and any other value, or no selection, gives the lump-sum label.
                If HatKikanComboBoxEx.SelectedValue = "01" Then
                    .Rows(24).HeaderCell.Value = "業務委託料"
                Else
                    .Rows(24).HeaderCell.Value = "一括計上価格"
                End If

            End With
            '------------------------------------------------------------------------------------------
            '項目設定
            '------------------------------------------------------------------------------------------
            For i As Integer = 4 To 24
                ' Each numeric cell gets an integer 0 rather than an empty value. Later reads
                ' therefore see a number even if the user never types in that cell.
                For j As Integer = 0 To 9
                    KoukuDataGridViewEx.Rows(i).Cells(j).Value = 0
                Next
                ' "#,0" shows whole numbers with thousands separators and no decimals, for example
                ' 1234567 as 1,234,567. It applies only to rows 4 to 24.
                KoukuDataGridViewEx.Rows(i).DefaultCellStyle.Format = "#,0"
            Next
            For j As Integer = 0 To 9
                ' Right alignment is set per column, so the text rows 0 to 3 in those columns are
                ' right-aligned too.
                KoukuDataGridViewEx.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            ' Only the area-name row is locked. The other label rows stay editable.
            KoukuDataGridViewEx.Rows(0).ReadOnly = True
        Catch ex As Exception
            ' Errors are logged here and passed on to the caller, and the same pattern is used
            ' throughout this class.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 項目設定処理(工事部位内容１．)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SettingKoukuDataGridViewExToSetComboboxList()
        Dim operateTimeStr As String    '操作日時（yyyy/MM/dd形式)
        Dim applyMasterStr As String    '適用時点（yyyy/MM/dd形式)
        Try
            '------------------------------------------------------------------------------------------
            '　操作日時の取得
            '------------------------------------------------------------------------------------------
            operateTimeStr = Me.UnitPriceAppYmdLabelEx4.Text.Trim
            ' If the label showing the unit-price date is blank, today's date in yyyy/MM/dd form
            ' is used instead.
            If CommonFunctions.IsNull(operateTimeStr) Then
                operateTimeStr = DateTime.Today.ToString("yyyy/MM/dd")
            End If

            '------------------------------------------------------------------------------------------
            '　適用時点の取得
            '------------------------------------------------------------------------------------------
            applyMasterStr = New DateTime(_initData.ExpensesAppliedYears, 4, 1).ToString("yyyy/MM/dd")

            '------------------------------------------------------------------------------------------
            '　コンボ項目設定
            '------------------------------------------------------------------------------------------
            Using CodeDataOperator As New Common.DataOperators.CodeDataMasterDataOperator(DatabaseConnectionName)
                ' The image-up list is filtered by the operation date, not by the fiscal-year
                ' date.
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.ImageUp, CodeDataOperator, operateTimeStr)
            End Using

            ' The work-kind and area-correction lists use the first of April of the expense year.
            ' For example, ExpensesAppliedYears 2023 gives "2023/04/01". One division operator
            ' serves both lists and is disposed when the block ends.
            Using divisionDataOperator As New Common.DataOperators.DivisionMasterDataOperator(DatabaseConnectionName)
                SetWorkKindComboboxList(divisionDataOperator, applyMasterStr)
                SetAreaCorrectionComboboxList(divisionDataOperator, applyMasterStr)
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' コントロールの初期設定(新規処理時)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SettingComponents_New()
        ' Fills the default values for a new job and then rebuilds the grid. It reads
        ' HatKikanComboBoxEx and _initData, so the combo lists must be loaded first, as
        ' NewButton_Click does.
        Try


            '------------------------------------------------------------------------------------------
            '　項目設定
            '------------------------------------------------------------------------------------------
            KojiNbrLabelEx2.Text = NewKojiNbr
            ' Maebarai and Shohizei supply the advance-payment and tax defaults. The fixed rates
            ' 97, 90 and 90 are written as text.
            BeforPayRateTextBoxEx.Text = Maebarai
            ConsumptionTaxTextBoxEx.Text = Shohizei
            CpcChokuTextBoxEx.Text = CStr(97)
            CpcKasetuTextBoxEx.Text = CStr(90)
            CpcGenbaTextBoxEx.Text = CStr(90)
            ' Dispatch periods "01", "02" and "03" give 68, and everything else gives 75. The same
            ' rule is repeated in the dispatch-period change handler.
            If HatKikanComboBoxEx.SelectedValue = "01" Or HatKikanComboBoxEx.SelectedValue = "02" Or
               HatKikanComboBoxEx.SelectedValue = "03" Then
                CpcIppanTextBoxEx.Text = CStr(68)
            Else
                CpcIppanTextBoxEx.Text = CStr(75)
            End If

            ' This operator opens the connection named "local", not DatabaseConnectionName.
            Using dataOperator As New Evdadex.DocumentPrint.DataOperators.C0230DataOperator("local")
                ' A positive count from GetKjuchiwakeData means lump-sum items exist. The rate is
                ' then preset to 92, the box is highlighted pink, and a red prompt asks for the
                ' value from the notice.
                If dataOperator.GetKjuchiwakeData(_initData) > 0 Then
                    CpcLumpSumTextBoxEx.Text = "92"
                    CpcLumpSumTextBoxEx.BackColor = Color.Pink
                    CpcLumpLabelEx.ForeColor = Color.Red
                    CpcLumpSumTextBoxEx.Text = "92"
                    CpcLumpLabelEx.Text = "一括計上価格がある場合は指名通知書等に記載の補正値を入力して下さい"
                Else
                    CpcLumpSumTextBoxEx.Text = "0"
                    ' Color.Empty returns the text box to its default background after an earlier
                    ' pink highlight.
                    CpcLumpSumTextBoxEx.BackColor = Color.Empty
                    CpcLumpLabelEx.Text = String.Empty
                    CpcLumpLabelEx.Text = ""

                End If
            End Using

            '------------------------------------------------------------------------------------------
            '　工事部位内容２．項目設定(全画面クリア時)
            '------------------------------------------------------------------------------------------
            SettingKoukuDataGridViewEx()

            ' Runs after the grid rebuild, so the combo lists for the grid rows follow the new
            ' job's dates.
            SettingKoukuDataGridViewExToSetComboboxList()
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' ユーザー名を取得する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetUserMasterDataMail()
        ' Reads the user master rows for _initData and shows them in the print group box. It does
        ' this only when at least one row comes back.
        Dim dt As DataTable = Nothing
        Try
            dt = GetUserMasterData()

            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then

                    ' DisplayData fills the controls inside PrintGroupBox from the table.
                    DisplayData(PrintGroupBox, dt)

                End If
            End If
            dt.Dispose : dt = Nothing
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' ユーザー情報を取得する
    ''' </summary>
    ''' <returns>DataTable型データ</returns>
    ''' <remarks></remarks>
    Private Function GetUserMasterData() As DataTable
        ' Returns the user master table for _initData. The operator is disposed when the Using
        ' block ends, even when the query throws.
        Dim returnData As DataTable = Nothing
        Try
            Using dataOperator As New DataOperators.DocumentPrintDataOperator(DatabaseConnectionName)
                Try
                    ' The inner catch only rethrows, so logging happens once, in the outer catch.
                    returnData = dataOperator.GetUserMasterData(_initData)
                Catch ex As Exception

                    Throw ex
                End Try
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return returnData
    End Function

    ''' <summary>
    ''' 計算用テーブルの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetHashTable()
        ''不足している箇所については新規項目もしくは計算方法が異なるため未設定
        '         b.旧項目   小計行  旧内容                     新項目
        '             (1)      1        営繕積算システム           Ｄ対象:直工費
        '                               単価表年度切替対応版       Ｅ対象:共通仮設費
        '                                                          Ｆ対象:準備費、事業損失防止施設費
        '             (2)      7        営繕積算システム           Ｄ対象:直工費
        '                               単価表年度切替対応版       Ｅ対象:共通仮設費
        '             (3)      11       営繕積算システム           Ｄ対象:直工費
        '                               単価表年度切替対応版       Ｅ対象:共通仮設費
        '             (4)      13         改造版                   Ｄ対象:直工費
        '             (5)      14       営繕積算システム           Ｄ対象:直工費
        '                               単価表年度切替対応版       Ｅ対象:共通仮設費
        '             (6)      15         改造版                   Ｄ対象:直工費
        '             (7)      16         改造版                   Ｄ対象:直工費
        '             (8)      18       営繕積算システム           Ｄ対象:直工費
        '                              単価表年度切替対応版       Ｅ対象:共通仮設費
        '              (9)     21       営繕積算システム           Ｄ対象:直工費
        '                              単価表年度切替対応版       Ｆ対象:準備費、事業損失防止施設費
        '             (10)     25    営繕積算システム           Ｄ対象:直工費
        '                              単価表年度切替対応版       Ｅ対象:共通仮設費
        '             (11)     26       改造版                   Ｄ対象:直工費
        '             (12)     28     営繕積算システム           Ｄ対象:直工費
        '                              単価表年度切替対応版       Ｅ対象:共通仮設費
        '             (13)     30       改造版                   Ｄ対象:直工費
        '             (14)     31       改造版                   Ｄ対象:直工費
        '             (15)     32     営繕積算システム           Ｄ対象:直工費
        '                              単価表年度切替対応版       Ｆ対象:準備費、事業損失防止施設費
        '             (16)     36  営繕積算システム           Ｄ対象:直工費
        '                              単価表年度切替対応版       Ｅ対象:共通仮設費
        '             (17)     37       改造版                   Ｄ対象:直工費
        '             (18)     39     営繕積算システム           Ｄ対象:直工費
        '                               単価表年度切替対応版       Ｅ対象:共通仮設費
        '             (19)     40       改造版                   Ｄ対象:直工費
        '             (20)     42       改造版                   Ｄ対象:直工費
        '             (21)     44     営繕積算システム           Ｄ対象:直工費
        '                              単価表年度切替対応版       Ｆ対象:準備費、事業損失防止施設費
        '             (22)     48  営繕積算システム           Ｄ対象:直工費
        '                              単価表年度切替対応版       Ｅ対象:共通仮設費
        '             (23)      -        営繕積算システム           Ｆ共通仮設対象外の部分のみ　（Ｄ直工費の計算式はF)に包含）
        '             (24)     55       改造版                   Ｄ対象:直工費
        '         

        Try
            ' Each calculation expense key gets a "D"-prefixed entry set to 0 in three parallel
            ' tables. A key "01" becomes "D01". Add expects the keys to be absent, so these tables
            ' must start empty.
            For Each key As String In _calckeihiList.CalcKeihi.Keys
                _directConstructionCosts.Add("D" + key, 0)
                _directConstructionCosts1.Add("D" + key, 0)
                _directConstructionCosts2.Add("D" + key, 0)
            Next

            ' ChangeStrings(j, 2) builds the key for each j, and each key starts at 0 in all three
            ' tables.
            For j = 0 To 10
                ' Keys 0 to 10 give 11 entries per table.
                _workAllChoku.Add(CommonDocumentPrint.ChangeStrings(j, 2), 0)
                _workAllChoku1.Add(CommonDocumentPrint.ChangeStrings(j, 2), 0)
                _workAllChoku2.Add(CommonDocumentPrint.ChangeStrings(j, 2), 0)

            Next

            ' The common temporary-construction tables are filled through a two-key indexer: the
            ' expense-item key and the calculation key. Assigning through the indexer overwrites
            ' any existing entry rather than adding a second one.
            For Each himoku1 In _himokuList.n
                For Each key In _calckeihiList.CalcKeihi.Keys
                    _commonTemporaryConstruction(himoku1.Key, key) = 0
                    _commonTemporaryConstruction1(himoku1.Key, key) = 0
                    _commonTemporaryConstruction2(himoku1.Key, key) = 0
                Next
            Next

            ' The report direct-cost tables get 16 keys, for j from 0 to 15, in sets 1 and 2.
            For j = 0 To 15
                Dim workKey As String = CommonDocumentPrint.ChangeStrings(j, 2)
                _reportDirectConstructionCosts1.Add(workKey, 0)
                _reportDirectConstructionCosts2.Add(workKey, 0)
            Next

            For Each himoku1 In _himokuList.n
                For Each key In _keihiList.Keihi.Keys
                    ' These report tables use the general expense keys, not the calculation keys
                    ' used above.
                    _reportCommonTemporaryConstruction1(himoku1.Key, key) = 0
                    _reportCommonTemporaryConstruction2(himoku1.Key, key) = 0
                Next
                ' The "E" keys for 20 to 35 and the "F" keys for 40 to 55 give 16 each. They do
                ' not depend on himoku1, so later passes of the outer loop just write 0 to them
                ' again.
                For j = 20 To 35
                    Dim workKey As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    _reportCommonTemporaryConstruction1("E", workKey) = 0
                    _reportCommonTemporaryConstruction2("E", workKey) = 0
                Next
                For j = 40 To 55
                    Dim workKey As String = CommonDocumentPrint.ChangeStrings(j, 2)
                    _reportCommonTemporaryConstruction1("F", workKey) = 0
                    _reportCommonTemporaryConstruction2("F", workKey) = 0
                Next
            Next

            '工事部位内容
            ClearWorkTable1()
            ' Clears the work tables and the display table after the key sets exist.
            ClearWorkTable2()
            ClearDispTable()
        Catch ex As Exception
            Logger.WriteError(ex)
            ' Unlike the other helpers here, this method shows the error screen and does not
            ' rethrow, so its caller carries on.
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 工事選択ボタン
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub KojiSelectButton_Click(sender As Object, e As EventArgs) Handles KojiSelectButton.Click
        ' The wait cursor is switched off after the try block, so it is reset whether or not the
        ' selection fails.
        Me.UseWaitCursor = True
        Try
            ReturnSelectedConstruction()
        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
        Me.UseWaitCursor = False
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared by four buttons. The sender's name picks the report kind: standard print 1, standard
    ''' price 2, C breakdown 3, P breakdown 4. For example, a click on UchiwakeCButton sets 3.
    ''' ReportPrint reads _reportKbn, which stays 0 if no name matches.
    ''' </summary>
    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles StandardPriceButton.Click, StandardPrintButton.Click, UchiwakePButton.Click, UchiwakeCButton.Click
        Try
            Dim btn As Button = CType(sender, Button)
            _reportKbn = 0
            Select Case btn.Name
                Case StandardPrintButton.Name
                    _reportKbn = 1
                Case StandardPriceButton.Name
                    _reportKbn = 2
                Case UchiwakeCButton.Name
                    _reportKbn = 3
                Case UchiwakePButton.Name
                    _reportKbn = 4
            End Select

            ReportPrint()

        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. The combo lists are loaded first, which also enables the dispatch-period
    ''' handler and provides the value that the grid labels and rates read. The inputs are cleared
    ''' next, and the new-job defaults are applied last.
    ''' </summary>
    Private Sub NewButton_Click(sender As Object, e As EventArgs) Handles NewButton.Click
        SetComboBoxListItems()
        Me.ClearInputItems()
        SettingComponents_New()
    End Sub

    ''' <summary>
    ''' Writes the Japanese era and the two-digit era year as fixed text into the picker's custom
    ''' format, while MM and dd remain format codes. For example, 2020/05/01 gives "令和 02年MM月dd日".
    ''' The format is rebuilt on every value change, so the era text follows the selected date.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles NyusatuYMDDateTimePickerEx.ValueChanged
        Try
            Dim jcal As New System.Globalization.JapaneseCalendar()
            Dim ci As New System.Globalization.CultureInfo("ja-JP")
            ci.DateTimeFormat.Calendar = jcal
            NyusatuYMDDateTimePickerEx.CustomFormat = NyusatuYMDDateTimePickerEx.Value.ToString("gg yy", ci) + "年MM月dd日"
        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    ''' <summary>工事部位内容セル変更イベント</summary>
    Private Sub KoukuDataGridViewEx_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles KoukuDataGridViewEx.CellValueChanged
        ' Either flag being set suppresses the rebuild. Code that fills the grid, including the
        ' zero-fill in SettingKoukuDataGridViewEx, triggers this handler once per cell unless a
        ' flag is set. Otherwise, work table 2 and the display table are cleared, refilled from
        ' the grid by SetDisplayToWork, and redrawn through DispKoukuTabInit(10).
        Try
            If (_initDispFlg Or _eventFlg) Then
                Exit Sub
            End If
            ClearWorkTable2()
            ClearDispTable()
            SetDisplayToWork()
            DispKoukuTabInit(10)
        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 派遣期間コンボボックスインデックス変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HatKikanComboBoxEx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HatKikanComboBoxEx.SelectedIndexChanged
        ' Ignored until SetComboBoxListItems has set _comboChangeFlg, so the handler does not act
        ' while the list items are being loaded.
        Try
            If _comboChangeFlg = False Then
                Exit Sub
            End If
            ' "01" selects the outsourcing-fee wording for the label, grid row 24 and the
            ' control-panel label, and any other value selects the lump-sum wording. The 68 or 75
            ' rate below follows the same rule as SettingComponents_New. Row 24 must exist, so the
            ' grid must already have been built.
            If Me.HatKikanComboBoxEx.SelectedValue = "01" Then
                ' 直雇用の場合
                Me.OtherIkkatuKeijyoLabelEx.Text = "業務委託料"
                Me.KoukuDataGridViewEx.Rows(24).HeaderCell.Value = "業務委託料"
                Me.CpcGItakuLabelEx.Text = "業務委託料"
            Else
                ' 一括計上の場合
                Me.OtherIkkatuKeijyoLabelEx.Text = "一括計上価格"
                Me.KoukuDataGridViewEx.Rows(24).HeaderCell.Value = "一括計上価格"
                Me.CpcGItakuLabelEx.Text = "一括計上価格"
            End If

            ' 直雇用・下請、C2269.共通仮設費積算コントロールパネルの一般管理費と一致
            If Me.HatKikanComboBoxEx.SelectedValue = "01" Or Me.HatKikanComboBoxEx.SelectedValue = "02" Or
                Me.HatKikanComboBoxEx.SelectedValue = "03" Then
                ' 使用料等
                Me.CpcIppanTextBoxEx.Text = CStr(68)
            Else
                ' 使用料無し
                Me.CpcIppanTextBoxEx.Text = CStr(75)
            End If
        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The grid reuses one text-box editor for every cell. The digit filter is therefore always
    ''' detached first and re-attached only in the ten Kouku columns, so other columns accept any
    ''' text and the handler never stacks.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles KoukuDataGridViewEx.EditingControlShowing
        Try
            If TypeOf e.Control Is DataGridViewTextBoxEditingControl _
            Then
                Dim dgv As DataGridView = CType(sender, DataGridView)

                Dim tb As DataGridViewTextBoxEditingControl
                tb = CType(e.Control, DataGridViewTextBoxEditingControl)
                ' RemoveHandler with a new delegate still detaches the earlier one, because
                ' delegates compare equal by target and method. Removing a handler that was never
                ' attached does nothing.
                RemoveHandler tb.KeyPress, New KeyPressEventHandler(AddressOf DataGridViewTextBox_KeyPress)
                If dgv.CurrentCell.OwningColumn.Name = "Kouku1Column" Or
                    dgv.CurrentCell.OwningColumn.Name = "Kouku2Column" Or
                    dgv.CurrentCell.OwningColumn.Name = "Kouku3Column" Or
                    dgv.CurrentCell.OwningColumn.Name = "Kouku4Column" Or
                    dgv.CurrentCell.OwningColumn.Name = "Kouku5Column" Or
                    dgv.CurrentCell.OwningColumn.Name = "Kouku6Column" Or
                    dgv.CurrentCell.OwningColumn.Name = "Kouku7Column" Or
                    dgv.CurrentCell.OwningColumn.Name = "Kouku8Column" Or
                    dgv.CurrentCell.OwningColumn.Name = "Kouku9Column" Or
                    dgv.CurrentCell.OwningColumn.Name = "Kouku10Column" Then
                    AddHandler tb.KeyPress, New KeyPressEventHandler(AddressOf DataGridViewTextBox_KeyPress)
                End If
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Attached only to editors in the Kouku columns. Setting Handled to true drops the typed
    ''' character before it reaches the text box.
    ''' </summary>
    Private Sub DataGridViewTextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Try
            ' Only '0' to '9' and Backspace get through, so minus signs and decimal points cannot
            ' be typed.
            If (e.KeyChar < "0"c Or _
    e.KeyChar > "9"c) AndAlso e.KeyChar <> ControlChars.Back Then
                'KeyPressイベントをキャンセルする
                e.Handled = True
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the job selection form as a dialog and passes only the current WorkKubun. The entity
    ''' handed to OpenDialog is the one returned to the caller.
    ''' </summary>
    Private Function ShowKojiSelectForm() As DocumentPrintEntity
        Dim returnData As New DocumentPrintEntity
        Try
            Dim sendToKojiSelectFormData As New DocumentPrintEntity
            sendToKojiSelectFormData.WorkKubun = _initData.WorkKubun
            Tortalix.Standard.Utilities.TransferForms.OpenDialog(GetType(C0250Form), sendToKojiSelectFormData, returnData, Me, False)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return returnData
    End Function

    Private Sub SetComboBoxListItems()
        Try
            '適用時点を現在日にする
            Dim targetYmdString As String = DateTime.Today

            ' One code-master operator loads every list below, each filtered by today's date, and
            ' it is disposed at the end of the block.
            Using CodeDataOperator As New Common.DataOperators.CodeDataMasterDataOperator(DatabaseConnectionName)

                '工事種別コンボボックス項目設定
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Tousyo, CodeDataOperator, targetYmdString)
                '積算率取得コンボボックス項目設定
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.KingakuDispPlace, CodeDataOperator, targetYmdString)
                '年度コンボボックス項目設定
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Hattyu, CodeDataOperator, targetYmdString)

                '派遣期間コンボボックス項目設定
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.RecoveryMethod, CodeDataOperator, targetYmdString)

                '集計元見積区分コンボボックス項目設定
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Title, CodeDataOperator, targetYmdString)

                '実施区分コンボボックス項目設定
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Honorific, CodeDataOperator, targetYmdString)

                '殿アテコンボボックス項目設定
                SetComboAtena("0")
                ' The addressee combo is filled twice, once with "0" and once with "1".
                SetComboAtena("1")

                '運用対象選択コンボボックス項目設定
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.DayOffTou, CodeDataOperator, targetYmdString)


                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.DayOffHen, CodeDataOperator, targetYmdString)


            End Using
            ' The rounding combo is filled after the code-master operator has been disposed.
            SetHasuCombo()

            ' Set last, so that loading the dispatch-period list cannot fire the label and rate
            ' updates. Nothing in this method sets it back to False.
            _comboChangeFlg = True

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

#End Region

End Class
End Namespace
