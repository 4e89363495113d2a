' Sets up and drives a cost-entry form: it builds the cost grid's 25 labelled rows, fills its
' combo lists from the code and division masters, and restores default rates when a new entry
' starts. Shared fields link the steps. _initData supplies the work kind, type number and expense
' year. _comboChangeFlg stays False until SetComboBoxListItems has filled the lists, so list
' loading does not trigger agency-change handling. _initDispFlg and _eventFlg stop grid edits from
' recalculating during programmatic transfers. Button handlers show errors through
' ExceptionScreen. Setup routines log and rethrow.
Imports System.Globalization
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard
Imports Evdadex.Common.Extensions
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports System.ComponentModel

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "定数宣言"
#End Region

#Region "変数宣言"
#End Region

#Region "画面部品"
#End Region

#Region "画面部品初期処理"
    ''' <summary>
    ''' 工費入力テーブルの部品配置処理
    ''' </summary>
    Private Sub SettingKoukuDataGridViewEx()
        ' Lays out the grid, loads its combo lists, and then seeds the numeric rows. Rows 0 to 24
        ' are addressed by fixed index, so the grid must end up with at least 25 rows.
        Try
            ' 記事項目設定
            With Me.KoukuDataGridViewEx
                ' Rows.Add with a count appends that many blank rows. It runs only when the grid
                ' is short, so a form that already has enough rows is left unchanged.
                If .Rows.Count < Me.ListRowNumber Then .Rows.Add(Me.ListRowNumber)
                ' 行のヘッダーに項目設定
                .Rows(0).HeaderCell.Value = "地区名"
                ' 変更行追加対応
                .Rows(1).HeaderCell.Value = "工種名"
                ' Rows 0 to 3 hold names and selections rather than amounts, which is why the zero
                ' seeding below starts at row 4.
                .Rows(2).HeaderCell.Value = "地区補正"
                '60 イメージアップ
                If _initData.WorkKubun = 4 Then
                    ' Row 3's caption depends on the work kind: value 4 shows イメージアップ, and any
                    ' other value shows 現場環境改善費.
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
                '01：業務委託料
                If Me.HatKikanComboBoxEx.SelectedValue = "01" Then
                    ' Agency code "01" labels row 24 as 業務委託料, and every other code labels it
                    ' 一括計上価格. HatKikanComboBoxEx_SelectedIndexChanged repeats this switch whenever
                    ' the agency changes.
                    .Rows(24).HeaderCell.Value = "業務委託料"
                Else
                    .Rows(24).HeaderCell.Value = "一括計上価格"
                End If

            End With

            ' Holds the base date used to look up code-master combo items.
            Dim workItemName As String

            '単価適用年月のたたき台を入れる
            '単価適用年月が入っていない場合は、システム年月を入れる
            workItemName = Me.UnitPriceAppYmdLabelEx4.Text.Trim
            ' When IsNull holds for the trimmed label text, today's date is used instead.
            If IsNull(workItemName) Then
                workItemName = DateTime.Today.ToString("yyyy/MM/dd")
            End If

            '工種マスタ検索用年月
            Dim year As Integer = _initData.ExpensesAppliedYears
            ' The work-kind and area lists are keyed to 1 April of the expense year. For example,
            ' a year of 2024 gives "2024/04/01". The "/" in the format is the current culture's
            ' date separator.
            Dim workYMD As String = New DateTime(year, 4, 1).ToString("yyyy/MM/dd")

            '--追加 2023改良　2024/8/16   Start
            ' 工種区分と種別による分岐
            If _initData.WorkKubun = 1 And _initData.TypeNbr = 6 Then
                ' Work kind 1 combined with type number 6 takes its image-up list from
                ' SetImageUpCombo. Every other combination reads the list from the code master for
                ' the base date.
                SetImageUpCombo()
            Else
                'コードマスタ入力項目用
                'コンボボックス設定
                Using codeData As New CodeDataMasterDataOperator(DatabaseConnectionName)
                    ' The operator is opened for this single call and disposed when the Using
                    ' block ends.
                    SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.ImageUp, codeData, workItemName)
                End Using
            End If
            '--追加 2023改良　2024/8/16   End

            'コンボボックス設定
            Using divisionData As New DivisionMasterDataOperator(DatabaseConnectionName)
                '工種コンボボックス設定
                SetWorkKindComboboxList(divisionData, workYMD)
                '地域コンボボックス設定
                SetAreaCorrectionComboboxList(divisionData, workYMD)
            End Using


            '0初期値の設定
            For i As Integer = 4 To ListRowNumber - 1
                ' Each numeric row from 4 up to ListRowNumber - 1 starts at 0 in columns 0 to 9,
                ' so every cost column has a number before any edit.
                For k As Integer = 0 To 9
                    Me.KoukuDataGridViewEx.Rows(i).Cells(k).Value = 0
                Next k
                With Me.KoukuDataGridViewEx.Rows(i).DefaultCellStyle
                    ' "#,0" shows whole numbers with group separators. For example, 1234567
                    ' displays as 1,234,567.
                    .Format = "#,0"
                End With
            Next i

            ' 列の右寄せ設定
            For i As Integer = 0 To 9
                ' All ten cost columns are right-aligned so that amounts line up.
                Me.KoukuDataGridViewEx.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next

            ' Row 0 (地区名) cannot be edited in the grid.
            Me.KoukuDataGridViewEx.Rows(0).ReadOnly = True

        Catch e As Exception
            ' Logs the error and then rethrows it, so the caller's own handler also receives it.
            Logger.WriteError(e)
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' 工費入力テーブルのコンボボックスの設定処理
    ''' </summary>
    Private Sub SettingKoukuDataGridViewExToSetComboboxList()
        ' Repeats only the combo-list part of SettingKoukuDataGridViewEx, using the same base
        ' date, April date and work-kind branch, and leaves the grid layout and values untouched.
        Try
            Dim workItemName As String
            '単価適用年月のたたき台を入れる
            '単価適用年月が入っていない場合は、システム年月を入れる
            workItemName = Me.UnitPriceAppYmdLabelEx4.Text.Trim
            If IsNull(workItemName) Then
                ' Falls back to today's date when the unit-price label is empty, as in the layout
                ' routine.
                workItemName = DateTime.Today.ToString("yyyy/MM/dd")
            End If

            '工種マスタ検索用年月
            Dim year As Integer = _initData.ExpensesAppliedYears
            ' Lookup date is 1 April of _initData.ExpensesAppliedYears.
            Dim workYMD As String = New DateTime(year, 4, 1).ToString("yyyy/MM/dd")

            '--追加 2023改良　2024/8/16   Start
            ' 工種区分と種別による分岐
            If _initData.WorkKubun = 1 And _initData.TypeNbr = 6 Then
                ' Same branch as in the layout routine: work kind 1 with type 6 uses
                ' SetImageUpCombo.
                SetImageUpCombo()
            Else
                'コードマスタ入力項目用
                'コンボボックス設定
                Using codeData As New CodeDataMasterDataOperator(DatabaseConnectionName)
                    ' Fills the image-up list from the code master for the base date.
                    SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.ImageUp, codeData, workItemName)
                End Using
            End If
            '--追加 2023改良　2024/8/16   End

            'コンボボックス設定
            Using divisionData As New DivisionMasterDataOperator(DatabaseConnectionName)
                '工種コンボボックス設定
                SetWorkKindComboboxList(divisionData, workYMD)
                '地域コンボボックス設定
                SetAreaCorrectionComboboxList(divisionData, workYMD)
            End Using

        Catch e As Exception
            Logger.WriteError(e)
            Throw e
        End Try
    End Sub


    ''' <summary>
    ''' 新規ボタンクリック時の処理（画面初期化）
    ''' </summary>
    Private Sub SettingComponents_New()
        ' Restores default values for a new entry, then rebuilds the grid and its lists. It reads
        ' HatKikanComboBoxEx.SelectedValue, so the combo lists must already be filled, as
        ' NewButton_Click ensures.
        Try

            '工事番号
            Me.KojiNbrLabelEx2.Text = NewKojiNbr
            '前払金率を初期値,消費税８ 設定
            Me.BeforPayRateTextBoxEx.Text = Maebarai
            ' Prepayment rate and consumption tax are reset to the Maebarai and Shohizei values.
            Me.ConsumptionTaxTextBoxEx.Text = Shohizei

            '工費算出基準
            '直接工事費初期値（単価）の設定
            Me.CpcChokuTextBoxEx.Text = 97
            '共通仮設費初期値（％）の設定
            Me.CpcKasetuTextBoxEx.Text = 90
            '現場管理費初期値（％）の設定
            Me.CpcGenbaTextBoxEx.Text = 90

            '一般管理費等初期値（％）の設定
            ' ＜初期値についての別仕様＞
            '例--68 ％ （▼補正前一般管理費等率を68％から75％に改正。：地価公示法による標準地公
            ' 示地の平均変動率（３年連続上昇）の区分を勘案して、３段階に区分されていた適用範囲
            ' を２段階に再確認； H16年2月）
            '例--75 ％ （管工事段階の区分の下段（０％以上５％未満）、土木工事段階の区分の下段（０％
            ' 以上0.5％未満）に該当する工事の一般管理費等の料率を補正後67％→75％に改正： H17年8月）

            ' 一般管理費補正前初期値UC （UC_合計）を ７５％ に設定
            '  ◎その他の場合  ６８％ 又は ７５％ （一般管理費補正前初期値 （UC_合計）の入力
            '   ①～③の場合  ６８％ （選択不可）
            '   ④～⑧の場合  ７５％ （選択不可）

            ' ○以外 機関区分（ :01国土交通省、02農水省、03県、04市町村、連動して ）
            ' 3日本下水道事業団、4雨水公社）の場合、 一般管理費補正前初期値（UC_合計）を変更
            If Me.HatKikanComboBoxEx.SelectedValue = "01" Or
                    Me.HatKikanComboBoxEx.SelectedValue = "02" Or
                    Me.HatKikanComboBoxEx.SelectedValue = "03" Then
                ' Agencies 01, 02 and 03 start with a general administration rate of 68. For
                ' example, selecting "02" gives 68, while "04" gives 75.
                CpcIppanTextBoxEx.Text = 68
            Else
                CpcIppanTextBoxEx.Text = 75
            End If

            ' グリッド部品設定
            SettingKoukuDataGridViewEx()

            ' グリッドのコンボボックス部品設定
            SettingKoukuDataGridViewExToSetComboboxList()

        Catch e As Exception
            Logger.WriteError(e)
            Throw e
        End Try
    End Sub

#End Region

#Region "受渡データセット処理"

    ''' <summary>
    ''' 該当ユーザーの設計単価を取得する処理（修正モードの場合）
    ''' </summary>
    Private Sub GetUserMasterDataMail()
        ' Loads the user's stored unit-price settings and shows them in PrintGroupBox. Nothing is
        ' displayed when the table is Nothing or has no rows.
        Try
            '取得したデータを格納するためのテーブル
            Dim uIntable As DataTable = Nothing

            '該当ユーザーの設計単価管理を取得する
            uIntable = GetUserMasterData()

            If uIntable IsNot Nothing AndAlso uIntable.Rows.Count > 0 Then
                ' 工費算出基準等　単価設定
                DisplayData(Me.PrintGroupBox, uIntable)
            End If
            uIntable.Dispose()
            uIntable = Nothing

        Catch e As Exception
            Logger.WriteError(e)
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' ユーザーマスターデータの取得
    ''' </summary>
    ''' <returns>ユーザーマスターデータ</returns>
    Private Function GetUserMasterData() As DataTable

        '戻り値 用設計単価管理
        Dim returnTable As DataTable = Nothing

        Try
            ' A new data operator is created on each call and disposed when the block ends. The
            ' query is filtered by _initData.
            Using masterData As New DocumentPrintDataOperator(DatabaseConnectionName)

                Try
                    returnTable = masterData.GetUserMasterData(_initData)

                Catch e As Exception
                    ' The inner catch passes the error unchanged to the outer handler, which logs
                    ' it before rethrowing.
                    Throw e
                End Try
            End Using

        Catch e As Exception
            Logger.WriteError(e)
            Throw e
        End Try
        ' Returns whatever table the operator produced. Callers check it for Nothing or zero rows.
        Return returnTable
    End Function

#End Region

#Region "画面イベント"

    ''' <summary>
    ''' 工事選択ボタンクリック時の処理
    ''' </summary>
    Private Sub KojiSelectButton_Click(sender As Object, e As EventArgs) Handles KojiSelectButton.Click

        ' Shows the wait cursor while construction selection runs.
        Me.UseWaitCursor = True

        Try
            ReturnSelectedConstruction()
        Catch exception As Exception
            ' Errors are shown to the user here instead of propagating out of the click event.
            ExceptionScreen.Display(exception)
        End Try

        ' Runs after the catch, so the cursor is restored whether or not an exception was caught.
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' 閉じるボタンクリック時の処理
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' 画面クローズ
        Me.Close()
    End Sub

    ''' <summary>
    ''' 帳票印刷イベント。
    ''' </summary>
    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles UchiwakePButton.Click, UchiwakeCButton.Click, StandardPriceButton.Click, StandardPrintButton.Click

        Dim BtnName As String
        Try
            ' The four print buttons share this handler and are told apart by control name.
            BtnName = CType(sender, Button).Name

            Select Case BtnName
                ' Only two buttons set the report kind: StandardPrint sets 1 and UchiwakeC sets 3.
                ' The other two buttons leave _reportKbn at its previous value.
                Case StandardPrintButton.Name
                    _reportKbn = 1
                Case UchiwakeCButton.Name
                    _reportKbn = 3
            End Select

            ReportPrint()
        Catch exception As ArgumentException
            ' Only ArgumentException is caught and displayed here.
            ExceptionScreen.Display(exception)
        End Try
    End Sub

    ''' <summary>
    ''' 新規ボタンクリック時の処理（画面初期化）
    ''' </summary>
    Private Sub NewButton_Click(sender As Object, e As EventArgs) Handles NewButton.Click

        '画面項目を初期状態に戻す
        'コンボボックス初期設定
        SetComboBoxListItems()
        ' The combo lists are filled before SettingComponents_New runs, because that routine reads
        ' the selected agency code.
        ClearInputItems()

        '画面生成処理（全項目）
        SettingComponents_New()
    End Sub

    ''' <summary>
    ''' 入札日変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles NyusatuYMDDateTimePickerEx.ValueChanged
        ' Rebuilds the picker's display format each time the bid date changes, so the era shown
        ' stays correct for the selected date.
        Try
            '和暦の日本語Culture(ja-JP)
            Dim jpCalendar As New JapaneseCalendar
            ' A ja-JP culture whose calendar is set to JapaneseCalendar formats "gg" as the era
            ' name and "yy" as the year within that era.
            Dim ci As New CultureInfo("ja-JP")
            ci.DateTimeFormat.Calendar = jpCalendar

            '入札日の項目データ（和暦(2014年の場合、"平成 26年")が日付形式に変換される）
            '【「ggyy年」から「gg yy年」に変更】
            Me.NyusatuYMDDateTimePickerEx.CustomFormat =
                Me.NyusatuYMDDateTimePickerEx.Value.ToString("gg yy", ci) & "年" &
                    "MM" & "月" & "dd" & "日"
        Catch exception As Exception
            ' Formatting errors are shown to the user and do not leave the event.
            ExceptionScreen.Display(exception)
        End Try
    End Sub

    ''' <summary>
    ''' 工費算出グリッドセルバリュー変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub KoukuDataGridViewEx_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles KoukuDataGridViewEx.CellValueChanged
        ' Recalculates the cost tables after any grid cell edit.
        Try
            '事前に転記済の場合は、処理を抜ける
            If _initDispFlg Or _eventFlg Then
                ' Skips recalculation while either flag marks a programmatic fill of the grid.
                ' Without this check, each value written during a transfer would trigger a full
                ' recalculation.
                Return
            End If

            ' Column number passed to SetWork1ToDisplay, running from 1 to 10.
            Dim coNo As Integer                  '工種コラムNO

            '工費入力情報格納用テーブル&地区補正作成テーブル初期化
            '工費内訳表示テーブル初期化
            ClearWorkTableT2()
            ClearDispTable()

            ' Copies the current grid contents into the work data, which the per-column step below
            ' then uses.
            SetDisplayToWork()

            'WorkTable1へ設定処理
            For coNo = 1 To 10
                ' All ten cost columns are reprocessed on every edit, not only the column that
                ' changed.
                SetWork1ToDisplay(coNo)
            Next

            '10項目共通処理
            DispKoukuTabInit(10)

        Catch exception As Exception
            ' Calculation errors are shown to the user instead of leaving the event.
            ExceptionScreen.Display(exception)
        End Try
    End Sub

    ''' <summary>
    ''' 発注機関区分のコントロールのセレクトインデックス変更時のイベント			
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub HatKikanComboBoxEx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles HatKikanComboBoxEx.SelectedIndexChanged
        ' Updates captions and the default general administration rate when the ordering agency
        ' changes.
        Try

            ''画面初期処理着手時の場合、処理を抜ける
            If _comboChangeFlg = False Then
                ' Exits until SetComboBoxListItems has set _comboChangeFlg, so index changes
                ' raised while the lists are being filled are ignored.
                Exit Sub
            End If

            '01：業務委託料
            If Me.HatKikanComboBoxEx.SelectedValue = "01" Then
                ' The same caption is applied to the label, to grid row 24's header and to the
                ' cost-basis label, so all three always match.
                Me.OtherIkkatuKeijyoLabelEx.Text = "業務委託料"
                Me.KoukuDataGridViewEx.Rows(24).HeaderCell.Value = "業務委託料"
                Me.CpcGItakuLabelEx.Text = "業務委託料"
            Else
                Me.OtherIkkatuKeijyoLabelEx.Text = "一括計上価格"
                Me.KoukuDataGridViewEx.Rows(24).HeaderCell.Value = "一括計上価格"
                Me.CpcGItakuLabelEx.Text = "一括計上価格"
            End If

            '下記の場合、一般管理費補正前初期値に自動的にセットする所は、以下。
            ' ＜初期値についての別仕様＞
            '例--【補正前】一般管理費等初期値（％）を68％から75％に改正。：地価公示法による標準地公
            ' 示地の平均変動率（３年連続上昇）の区分を勘案して、３段階に区分されていた適用範囲
            ' を２段階に再確認； H16年2月）
            '例--【補正前】一般管理費等初期値（％）を75％から80％に改正。：地価公示法による標準地公
            ' 示地の平均変動率（３年連続上昇）の区分を勘案して、２段階に区分されていた一般管理費
            ' 等の適用範囲を３段階に再確認す る）
            If Me.HatKikanComboBoxEx.SelectedValue = "01" Or
                    Me.HatKikanComboBoxEx.SelectedValue = "02" Or
                    Me.HatKikanComboBoxEx.SelectedValue = "03" Then
                '一般管理費等初期値（％）の設定
                CpcIppanTextBoxEx.Text = 68
            Else
                '一般管理費等初期値（％）の設定
                CpcIppanTextBoxEx.Text = 75
            End If

        Catch exception As Exception
            ' Errors raised while updating captions or the default rate are shown to the user.
            ExceptionScreen.Display(exception)
        End Try
    End Sub

    ''' <summary>
    ''' テキストボックスの入力制限
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, _
        ByVal e As DataGridViewEditingControlShowingEventArgs) _
        Handles KoukuDataGridViewEx.EditingControlShowing

        ' The grid reuses a single text-box editing control for every cell. The KeyPress handler
        ' is therefore removed each time and added back only for cost columns, so it is never
        ' attached twice and does not affect other columns.
        Try
            Dim dgView As DataGridView

            ' Only text-box editors are filtered. Other editor types pass through unchanged.
            If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
                dgView = CType(sender, DataGridView)

                Dim txtbox = CType(e.Control, DataGridViewTextBoxEditingControl)
                '一度、KeyPressイベントハンドラを削除する
                RemoveHandler txtbox.KeyPress, AddressOf DataGridViewTextBox_KeyPress
                ' Restricts digit-only input to the ten cost columns, Kouku1Column to
                ' Kouku10Column.
                If dgView.CurrentCell.OwningColumn.Name = "Kouku1Column" Or
                    dgView.CurrentCell.OwningColumn.Name = "Kouku2Column" Or
                    dgView.CurrentCell.OwningColumn.Name = "Kouku3Column" Or
                    dgView.CurrentCell.OwningColumn.Name = "Kouku4Column" Or
                    dgView.CurrentCell.OwningColumn.Name = "Kouku5Column" Or
                    dgView.CurrentCell.OwningColumn.Name = "Kouku6Column" Or
                    dgView.CurrentCell.OwningColumn.Name = "Kouku7Column" Or
                    dgView.CurrentCell.OwningColumn.Name = "Kouku8Column" Or
                    dgView.CurrentCell.OwningColumn.Name = "Kouku9Column" Or
                    dgView.CurrentCell.OwningColumn.Name = "Kouku10Column" Then
                    AddHandler txtbox.KeyPress, AddressOf DataGridViewTextBox_KeyPress
                End If
            End If

        Catch ex As Exception
            ' Logs any error from swapping the handler and then rethrows it.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Allows only the digits 0 to 9 and Backspace to be typed. Setting Handled discards any other
    ''' key, so minus signs, decimal points and letters cannot be typed.
    ''' </summary>
    Private Sub DataGridViewTextBox_KeyPress(ByVal sender As Object, _
        ByVal e As KeyPressEventArgs)

        Try
            ' Character comparison is by code point: only '0' to '9' fall inside the range, and
            ' Backspace is allowed separately.
            If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        Catch ex As Exception
            ' Logs any error raised during key filtering and rethrows it.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

#Region " ユーザー定義"

    '''<summary>
    ''' 工事選択画面を表示する処理
    ''' </summary>
    Private Function ShowKojiSelectForm() As DocumentPrintEntity

        ' The entity handed to OpenDialog as the result object is the one this function returns.
        Dim returnEntity As New DocumentPrintEntity
        Try
            ' Only the work kind is passed to the selection dialog.
            Dim workEntity As New DocumentPrintEntity
            workEntity.WorkKubun = _initData.WorkKubun
            ' The selection dialog opens over this form.
            TransferForms.OpenDialog(GetType(C0250Form), workEntity, returnEntity, Me, False)
        Catch e As Exception
            Logger.WriteError(e)
            Throw e
        End Try
        Return returnEntity

    End Function

    ''' <summary>
    ''' コンボボックスの項目を再設定
    ''' 作成した単価を変更した場合使用
    ''' </summary>
    Private Sub SetComboBoxListItems()
        ' Reloads every code-master combo on the form and then marks initial setup as finished.
        Try
            ' Today's date is converted to a string in the current culture's format and used as
            ' the lookup date for every list below.
            Dim nowDateTime As String = Date.Today
            'コードマスタ入力項目用
            'コンボボックス設定
            Using codeData As New CodeDataMasterDataOperator(DatabaseConnectionName)
                '会社名
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Tousyo, codeData, nowDateTime)
                '設計区分
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.KingakuDispPlace, codeData, nowDateTime)
                '見取比
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Hattyu, codeData, nowDateTime)
                '官積区分
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.RecoveryMethod, codeData, nowDateTime)
                'グリーン価格適用
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Title, codeData, nowDateTime)
                '歩掛適用
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Honorific, codeData, nowDateTime)

                '宛名１
                SetComboAtena("0")
                '宛名２
                SetComboAtena("1")

                '機関名
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.DayOffTou, codeData, nowDateTime)
                '発注機関区分
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.DayOffHen, codeData, nowDateTime)
            End Using
            ' The rounding combo is filled outside the Using block and does not use the
            ' code-master operator.
            SetHasuCombo()

            '画面初期処理着手完了
            _comboChangeFlg = True

        Catch e As Exception
            ' Logs any error raised while loading the lists and rethrows it to the caller.
            Logger.WriteError(e)
            Throw e
        End Try
    End Sub
#End Region

End Class
End Namespace
