' Drives the merged-construction print flow of the C0240 form. ReturnSelectedConstruction takes
' the comma-separated construction numbers returned by the selection form and loads each one as an
' area. SetConstructionBaseInformation fills one keyed entity per area ("01", "02", …), and the
' loop then builds the whole-merge entry "00" and its direct-cost totals. ReportPrint later copies
' the screen header back into "00", picks the new or change array set from its FirstOrChange flag,
' prepares report data per page or per area according to _reportKbn, and hands off to PrintReport.
' _workAreaCnt is counted during selection and bounds the per-area loops in both ReportPrint and
' PrintReport, so selection has to run before printing; SetReportPath and GetReportPath derive
' template and output file names for the same report kinds.
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Operation.Definition
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.DocumentPrint


Namespace Forms

    Partial Public Class C0240Form

#Region "プライベート関数"

        ''' <summary>
        ''' 工事選択処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ReturnSelectedConstruction()

            ' Screen items, master data, components and work tables are all reset before the
            ' selection form opens, so nothing from an earlier selection carries into the new
            ' totals. Any exception is logged and rethrown to the caller.
            Try
                '画面クリア
                Me.ClearInputItems()
                'マスタ情報取得
                Me.GetUserMasterDataMail()

                '各種コンポーネントの設定
                Me.SettingComponents_New()

                'ワークテーブルのクリア処理
                Me.ClearWorkTable1()
                Me.ClearWorkTable2()
                Me.ClearDispTable()

                '戻り先変数の設定
                Dim userControlOfC0240SelectForm As New DocumentPrintEntity
                '工事選択後処理(合併工事印刷用）
                userControlOfC0240SelectForm = Me.ShowKojiSelectForm

                Dim selectedConstruction() As String = Nothing
                '未選択の場合処理終了
                If userControlOfC0240SelectForm.C0250TransData.Equals(String.Empty) Then Return

                '1件以上選択時の処理
                selectedConstruction = userControlOfC0240SelectForm.C0250TransData.Split(",")
                ' C0250TransData is a comma-separated list of construction numbers; each entry is
                ' one area, and its zero-based position cntWork maps to the area index cntWork +
                ' 1.
                Dim cntWork As Integer
                For cntWork = 0 To selectedConstruction.Length - 1
                    ' _initData.ConstructionNumber is overwritten on every pass so
                    ' GetConstractionData reads the current entry; after the loop it holds the
                    ' last selected number, which SetReportPath uses for report kinds outside 1 to
                    ' 4.
                    _initData.ConstructionNumber = selectedConstruction(cntWork).ToString()

                    Dim dataTable As DataTable
                    dataTable = GetConstractionData()
                    ' reportCnt keys this area in _workExpensesBasic and in the direct-cost
                    ' totals, next to the key SetConstructionBaseInformation builds itself from
                    ' the same index cntWork + 1.
                    Dim reportCnt As String = CommonDocumentPrint.ChangeStrings(cntWork + 1, 2)
                    ' True when no data came back or the name passes CheckSyubetsuCode; OrElse
                    ' stops Rows(0) from being read on a missing or empty table. A loaded record
                    ' that fails the check is skipped entirely: no fields, no tabs, no totals, and
                    ' _workAreaCnt is not moved.
                    If dataTable Is Nothing OrElse dataTable.Rows.Count = 0 OrElse CheckSyubetsuCode(dataTable.Rows(0).Item("kouji_name")) Then
                        'データ取得成功の場合、工事内容データへ転送
                        If Not dataTable Is Nothing AndAlso dataTable.Rows.Count > 0 Then
                            ' Only the first area drives the screen: its ordering organ, panels,
                            ' work kind and the visibility settings below stand for the whole
                            ' merge.
                            If cntWork = 0 Then
                                _initData.OrderOrgan = dataTable.Rows(0).Item("hatyu").ToString
                                Me.DisplayData(KojiPanel1, dataTable)
                                Me.DisplayData(KojiPanel2, dataTable)
                                '日曜作業関連を表示
                                Me.DisplayData(DayOffPanel, dataTable)
                                '工種の値を設定
                                If _initData.WorkKubun = "3" Then
                                    ' Work kind 3 keeps value 3; every other kind, including 4, is
                                    ' shown as 2.
                                    TypeOfWorkComboBoxEx.SelectedValue = "3"
                                Else
                                    TypeOfWorkComboBoxEx.SelectedValue = "2"
                                End If
                                ' Shows the full comma-separated list rather than one number;
                                ' SetReportPath later splits this text and takes the first element
                                ' for file names.
                                KojiNbrLabelEx2.Text = userControlOfC0240SelectForm.C0250TransData.ToString

                                '入札関連初期設定
                                Me.SettingKoukuDataGridViewExToSetComboboxList()

                                '「新規」コンボボックスの値により工事内容のコンポーネントを設定する
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                                    'コンポーネントの設定
                                    Me.KaisuTextBoxEx.Text = "1"
                                    ' For a new construction the round count is fixed at 1 and
                                    ' hidden with its labels; for a change it is also reset to 1
                                    ' but left visible.
                                    Me.KaisuTextBoxEx.Visible = False
                                    Me.KaisuLabelEx.Visible = False
                                    Me.KaisuLabelEx2.Visible = False
                                Else
                                    'コンポーネントの設定
                                    Me.KaisuTextBoxEx.Text = "1"
                                    Me.KaisuTextBoxEx.Visible = True
                                    Me.KaisuLabelEx.Visible = True
                                    Me.KaisuLabelEx2.Visible = True
                                End If
                                'イメージアップチェックボックスを表示しない
                                Me.ImageUpGroupBox.Visible = False
                                '全・半チェックボックスの設定
                                Me.AllRadioButtonEx.Checked = True
                                Me.HalfRadioButtonEx.Checked = False
                                ' Work kind 4 overrides the defaults just set: the image-up group
                                ' appears and the half option is checked.
                                If Parse.ToInteger(_initData.WorkKubun) = 4 Then
                                    Me.ImageUpGroupBox.Visible = True
                                    Me.HalfRadioButtonEx.Checked = True
                                End If

                            End If
                            '選択した工事データをフィールドに設定
                            SetConstructionBaseInformation(cntWork + 1, dataTable)

                            '合併ブロックの場合、工区１のデータを全体マスタデータに初期値を設定
                            If cntWork = 0 Then
                                ' The whole-merge entry "00" is initialised from area "01" via
                                ' DeepCopy; SetDisplayHeaderToWork later overwrites its header
                                ' fields from the screen before printing.
                                Me._workExpensesBasic("00") = _workExpensesBasic("01").DeepCopy
                            End If
                            '初期表示用配列を設定する
                            CalcTotalCostPerItemForDispInit(dataTable, cntWork + 1)
                            '工区タブを表示する
                            ' Set 1 (new) is always shown. A record whose flag is 2 (change) also
                            ' gets its tab shown with set 2.
                            DispKoukuTab(cntWork + 1, _dispExpensesDirect1, _dispExpensesCommon1)
                            If _workExpensesBasic(reportCnt).FirstOrChange = 2 Then
                                DispKoukuTab(cntWork + 1, _dispExpensesDirect2, _dispExpensesCommon2)
                            End If
                        Else
                            '工事データ に該当データがない場合、エラーメッセージ
                            MsgBox("工事データがありません。", MsgBoxStyle.Exclamation)
                        End If
                        'すべての工事の全体直工費の集計
                        _workAreaCnt = cntWork
                        ' _workAreaCnt ends the loop as the zero-based index of the last area that
                        ' passed the check. Each such area's direct cost is added into the "00"
                        ' total of both the new and the change set, including when its record was
                        ' missing.
                        _workAllChoku1("00") += _workAllChoku1.Item(reportCnt)
                        _workAllChoku2("00") += _workAllChoku2.Item(reportCnt)

                    End If
                Next
                ' Stops before anything is displayed when the whole-merge entry holds no
                ' new/change flag.
                If _workExpensesBasic("00").FirstOrChange.Equals(String.Empty) Then Return

                ' Turns the last index into an area count; for example three numbers that all pass
                ' give 2 in the loop and 3 here.
                _workAreaCnt += 1
                '新規か変更かにより、適用する集計配列を設定する
                If _workExpensesBasic("00").FirstOrChange = 1 Then
                    ' A flag of 1 selects the new set and any other value the change set; the
                    ' chosen arrays are what DispAllTab shows.
                    _dispExpensesDirect = _dispExpensesDirect1
                    _dispExpensesCommon = _dispExpensesCommon1
                    _workAllChoku = _workAllChoku1
                Else
                    _dispExpensesDirect = _dispExpensesDirect2
                    _dispExpensesCommon = _dispExpensesCommon2
                    _workAllChoku = _workAllChoku2
                End If
                '全体の表示
                Me.DispAllTab()

                '一括計上価格がある場合は補正値「92」を入力
                If Me.OtherIkkatuKeijyoTextBoxEx.Text.Length > 0 Then
                    ' A non-empty lump-sum price that parses to zero is treated like an empty one:
                    ' correction value 0, default background and an empty label.
                    If Parse.ToDecimal(Me.OtherIkkatuKeijyoTextBoxEx.Text) <> 0 Then
                        '補正値を「92」に設定する
                        Me.CpcLumpSumTextBoxEx.Text = "92"
                        '背景色をピンクに変更
                        Me.CpcLumpSumTextBoxEx.BackColor = Color.Pink
                        ' A non-zero lump-sum price forces correction value 92 and highlights the
                        ' field and its label.
                        Me.CpcLumpLabelEx.ForeColor = Color.Red
                        '一括補正値に「92」を設定
                        Me.CpcLumpSumTextBoxEx.Text = "92"
                        '一括補正値ラベルに文言を設定
                        Me.CpcLumpLabelEx.Text = "一括計上価格がある場合は指名通知書等に記載の補正値を入力して下さい"
                    Else
                        '補正値を「0」に設定する
                        Me.CpcLumpSumTextBoxEx.Text = "0"
                        '背景色を通常色に設定
                        Me.CpcLumpSumTextBoxEx.BackColor = Color.Empty
                        '一括補足値ラベルに空白を設定
                        Me.CpcLumpLabelEx.Text = String.Empty
                    End If
                Else
                    '補正値を「0」に設定する
                    Me.CpcLumpSumTextBoxEx.Text = "0"
                    '背景色を通常色に設定
                    Me.CpcLumpSumTextBoxEx.BackColor = Color.Empty
                    '一括補足値ラベルに空白を設定
                    Me.CpcLumpLabelEx.Text = String.Empty
                End If

                '代表者印をデフォルトに
                Me.DaihyoKatagakiComboBoxEx.SelectedIndex = 0
                ' Index 0 is selected first, then the default title text is placed in the box.
                Me.DaihyoKatagakiComboBoxEx.SelectedText = "代表取締役"
            Catch ex As Exception
                ' Logs and rethrows the caught exception object to the caller.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 工事データとして取得した値をエンティティに設定する
        ''' </summary>
        ''' <param name="dataTable"></param>
        ''' <remarks></remarks>
        Private Sub SetConstructionBaseInformation(ByVal index As Integer,
                                               ByVal dataTable As System.Data.DataTable)

            Dim setEntity As New DocumentPrintEntity
            ' Builds the two-digit key for this area, e.g. index 3 gives "03" and index 10 gives
            ' "10". The entity under that key is read, not created, so it must already exist in
            ' _workExpensesBasic.
            Dim reportCnt As String = index.ToString.PadLeft(2, "0"c)
            Try

                ' Every value comes from row 0; the caller only reaches this method when the table
                ' has at least one row.
                Me._workExpensesBasic(reportCnt).WorkKubun = dataTable.Rows(0).Item("work_kbn").ToString
                Me._workExpensesBasic(reportCnt).TypeNbr = dataTable.Rows(0).Item("type_nbr").ToString
                Me._workExpensesBasic(reportCnt).ConstructionNumber = dataTable.Rows(0).Item("kouji_nbr").ToString
                Me._workExpensesBasic(reportCnt).KojiName = dataTable.Rows(0).Item("kouji_name").ToString
                Me._workExpensesBasic(reportCnt).KojiPlace = dataTable.Rows(0).Item("kouji_basyo").ToString
                Me._workExpensesBasic(reportCnt).OrderOrgan = dataTable.Rows(0).Item("hatyu").ToString
                Me._workExpensesBasic(reportCnt).Kurai = dataTable.Rows(0).Item("kurai").ToString
                Me._workExpensesBasic(reportCnt).Kousyu = dataTable.Rows(0).Item("kousyu").ToString
                ' CInt and CDbl here convert a column's string form, so an empty or DBNull column
                ' (both give an empty string) throws; the catch logs and rethrows, leaving this
                ' entity partly filled.
                Me._workExpensesBasic(reportCnt).ExpensesCorrectionRate = CInt(dataTable.Rows(0).Item("keihi_ritsu").ToString)
                Me._workExpensesBasic(reportCnt).AreaCorrection = dataTable.Rows(0).Item("tiku_hosei").ToString
                Me._workExpensesBasic(reportCnt).ImageUp = dataTable.Rows(0).Item("image_up").ToString
                Me._workExpensesBasic(reportCnt).JikiHosei = CInt(dataTable.Rows(0).Item("jiki_hosei").ToString)
                Me._workExpensesBasic(reportCnt).TeichoHeight = CInt(dataTable.Rows(0).Item("takasa").ToString)
                Me._workExpensesBasic(reportCnt).SeaCorrection = dataTable.Rows(0).Item("kaijyo_hosei").ToString
                Me._workExpensesBasic(reportCnt).BeforPayRate = CInt(dataTable.Rows(0).Item("maebarai").ToString)
                Me._workExpensesBasic(reportCnt).Hosyo = dataTable.Rows(0).Item("hosyou").ToString
                Me._workExpensesBasic(reportCnt).FirstOrChange = dataTable.Rows(0).Item("kouji_kbn").ToString
                Me._workExpensesBasic(reportCnt).AreaCode = dataTable.Rows(0).Item("tiku_code").ToString
                Me._workExpensesBasic(reportCnt).AreaName = dataTable.Rows(0).Item("tiku_name").ToString
                Me._workExpensesBasic(reportCnt).TanTekYmd = dataTable.Rows(0).Item("tan_tek_ymd").ToString
                Me._workExpensesBasic(reportCnt).PricePublications = dataTable.Rows(0).Item("tan_tek_ymd2").ToString
                Me._workExpensesBasic(reportCnt).MakeDate = dataTable.Rows(0).Item("sakusei").ToString
                Me._workExpensesBasic(reportCnt).ShohiZei = CInt(dataTable.Rows(0).Item("shohi_zei").ToString)
                Me._workExpensesBasic(reportCnt).CommonTemporaryCostsFirst = dataTable.Rows(0).Item("kyo_hosei").ToString
                Me._workExpensesBasic(reportCnt).ImageCorrectionFirst = dataTable.Rows(0).Item("image_hosei").ToString
                Me._workExpensesBasic(reportCnt).SiteManagementCosts = dataTable.Rows(0).Item("gen_hosei").ToString
                Me._workExpensesBasic(reportCnt).GeneralManagementCosts = dataTable.Rows(0).Item("ipn_hosei").ToString
                Me._workExpensesBasic(reportCnt).ConstractionCostsFirst = dataTable.Rows(0).Item("kouji_kakaku").ToString
                Me._workExpensesBasic(reportCnt).CommonTemporaryCostsChange = dataTable.Rows(0).Item("kyo_hosei2").ToString
                Me._workExpensesBasic(reportCnt).ImageCorrectionChange = dataTable.Rows(0).Item("image_hosei2").ToString
                Me._workExpensesBasic(reportCnt).SiteManagementCostsChange = dataTable.Rows(0).Item("gen_hosei2").ToString
                Me._workExpensesBasic(reportCnt).GeneralManagementCostsChange = dataTable.Rows(0).Item("ipn_hosei2").ToString
                Me._workExpensesBasic(reportCnt).ConstractionCostsChange = dataTable.Rows(0).Item("kouji_kakaku2").ToString
                ' The planned and contract amounts are parsed as Double from the column text.
                Me._workExpensesBasic(reportCnt).PlanedMoney1 = CDbl(dataTable.Rows(0).Item("yotei_kingaku1").ToString)
                Me._workExpensesBasic(reportCnt).ContractPrice1 = CDbl(dataTable.Rows(0).Item("rakusatu_kingaku1").ToString)
                Me._workExpensesBasic(reportCnt).Remarks = dataTable.Rows(0).Item("bikou").ToString
                Me._workExpensesBasic(reportCnt).WeekCorrectionFirst = CInt(dataTable.Rows(0).Item("shukyu_flag").ToString)
                Me._workExpensesBasic(reportCnt).WeekCorrectionChange = CInt(dataTable.Rows(0).Item("shukyu_flag2").ToString)
                Me._workExpensesBasic(reportCnt).ProductivityYears = CInt(dataTable.Rows(0).Item("productivity_years").ToString)
                Me._workExpensesBasic(reportCnt).ExpensesAppliedYears = CInt(dataTable.Rows(0).Item("costs_years").ToString)
                Me._workExpensesBasic(reportCnt).MachineAppliedYears = CInt(dataTable.Rows(0).Item("machine_years").ToString)
                Me._workExpensesBasic(reportCnt).PrefecturesCode = dataTable.Rows(0).Item("prefectures_code").ToString
                '21.1.29 ICT導入補正の反映
                Me._workExpensesBasic(reportCnt).IctFlagFirst = dataTable.Rows(0).Item("ict_flag").ToString
                Me._workExpensesBasic(reportCnt).IctFlagChange = dataTable.Rows(0).Item("ict_flag2").ToString
                Me._workExpensesBasic(reportCnt).HotsummerRateFirst = dataTable.Rows(0).Item("hotsummer_rate").ToString
                Me._workExpensesBasic(reportCnt).HotsummerRateChange = dataTable.Rows(0).Item("hotsummer_rate2").ToString
                ' The rounding flag comes from the form's checkbox, not from the record, so every
                ' area takes the screen's current state.
                Me._workExpensesBasic(reportCnt).HasuAdjustment = HasuCheckBoxEx1.Checked
                '発注機関・工種・１工区の名称の取得
                Me._workExpensesBasic(reportCnt).OrderOrganName = dataTable.Rows(0).Item("hatyu_name").ToString
                Me._workExpensesBasic(reportCnt).KousyuName = dataTable.Rows(0).Item("kousyu_name").ToString
                Me._workExpensesBasic(reportCnt).TikuHoseiName = dataTable.Rows(0).Item("tiku_hosei_name").ToString
                Me._workExpensesBasic(reportCnt).ImageUpName = dataTable.Rows(0).Item("image_up_name").ToString
                Me._workExpensesBasic(reportCnt).HosyouName = dataTable.Rows(0).Item("hosyou_name").ToString
                Me._workExpensesBasic(reportCnt).SeaCorrectionName = dataTable.Rows(0).Item("kaijyohosei_name").ToString
                ' The form's connection name is copied into the entity before it is handed to the
                ' helpers below.
                Me._workExpensesBasic(reportCnt).DatabaseConnectionName = DatabaseConnectionName
                '積雪寒冷地手当を取得する
                Call CommonDocumentPrint.GetSyukyuHosei(Me._workExpensesBasic(reportCnt))
                ' GetIctRate, like the call above it, runs only after every field including the
                ' connection name is filled, so anything it reads from the entity is already set.
                Call CommonDocumentPrint.GetIctRate(Me._workExpensesBasic(reportCnt))

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 入力項目の数字検証
        ''' </summary>
        ''' <param name="inputError"></param>
        ''' <param name="targetName"></param>
        ''' <param name="callName"></param>
        ''' <remarks></remarks>
        Public Sub NumericCheck(
            ByRef inputError As InputErrors,
            ByVal targetName As TextBoxEx,
            ByVal callName As String)

            ' Only an empty text counts as an error; non-numeric text passes here. On error one
            ' entry is added to inputError, keyed by the control's name with callName as its
            ' label, and the control is flagged with the numeric-check error.
            Try
                'In the case of an error
                If targetName.Text.Length = 0 Then
                    'Add the error information
                    inputError.Add(targetName.Name,
                                   callName,
                                   "数値を入力してください。")
                    'Set the error flag
                    targetName.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Numeric_CheckError
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 帳票の名称をセットする
        ''' </summary>
        ''' <param name="inputfile"></param>
        ''' <param name="outputfile"></param>
        ''' <remarks></remarks>
        Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String, ByVal reportCnt As Integer)
            '使用する帳票のファイル名（テンプレート）を設定

            Try
                Dim reportName As String = String.Empty
                ' The output base name is the construction number, an underscore and today's date
                ' converted to text with its slashes removed; the text form follows the current
                ' culture's conversion of Date.
                Dim outputName As String = _initData.ConstructionNumber & "_" & Replace(Today, "/", "")
                Dim kojiNbr As String = String.Empty
                ' KojiNbrLabelEx2 holds the comma-separated list set during selection; element 0
                ' is the first selected number.
                Dim wkArr() As String = KojiNbrLabelEx2.Text.Split(",")
                '内訳書画面タイプにより表題名の編集
                Select Case _reportKbn
                    ' Merged report kinds 1 to 4 name the file and folder after the first selected
                    ' number; other kinds use _initData.ConstructionNumber.
                    Case 1, 2, 3, 4
                        outputName = wkArr(0) & "_" & Replace(Today, "/", "")
                        kojiNbr = wkArr(0)
                    Case Else
                        outputName = _initData.ConstructionNumber & "_" & Replace(Today, "/", "")
                        kojiNbr = _initData.ConstructionNumber
                End Select
                '帳票のファイル名を設定
                Dim dataTable As DataTable
                ' The returned rows are not read; a non-empty result is only a gate. With no rows,
                ' inputfile and outputfile keep whatever the caller passed in.
                dataTable = GetReportPath()

                If Not dataTable Is Nothing AndAlso dataTable.Rows.Count > 0 Then
                    Select Case _reportKbn
                        Case 1
                            ' "合併工事積算書"
                            Dim reportLetter As String = String.Empty
                            ' Kind 1 prints at most two pages: reportCnt 1 is labelled areas 1–5,
                            ' any other value areas 6–10.
                            If reportCnt = 1 Then
                                reportLetter = "(1工区～5工区)"
                            Else
                                reportLetter = "(6工区～10工区)"
                            End If
                            outputName = outputName & "合併工事積算書" & reportLetter
                            reportName = "E0003_ReportTemplate.xlsx"
                        Case 2
                            ' "合併工事積算書（調査基準価格）"
                            outputName = outputName & "合併工事積算書（調査基準価格）"
                            reportName = "E0004_ReportTemplate.xlsx"
                        Case 3
                            ' "合併工事内訳書（国）"
                            outputName = outputName & "合併工事内訳書（国）_" & reportCnt & "工区"
                            reportName = "D0002_ReportTemplate.xlsx"
                        Case 4
                            ' "合併工事内訳書（県）"
                            outputName = outputName & "合併工事内訳書（県）_" & reportCnt & "工区"
                            reportName = "D0001_ReportTemplate.xlsx"
                    End Select
                    ' Both paths are returned through the ByRef parameters; the output path is
                    ' built from kojiNbr and outputName.
                    inputfile = Common.Utilities.MakeReportTemplatePath(reportName)
                    outputfile = Common.Utilities.MakeOutputReportDirectory(kojiNbr, outputName)

                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 帳票情報（帳票のテンプレート、出力名称）の取得
        ''' </summary>
        ''' <remarks></remarks>
        Private Function GetReportPath() As DataTable
            Dim dt As DataTable = Nothing
            Try
                ' Using disposes the operator once the lookup ends; the code master is queried
                ' with the fixed keys ZZA03002 and 02. Errors are logged and rethrown rather than
                ' returning Nothing.
                Using codeDataMasterDataOperator As New Common.DataOperators.CodeDataMasterDataOperator(DatabaseConnectionName)
                    'データ取得
                    dt = GetCodeMasterDataList(codeDataMasterDataOperator, "ZZA03002", "02")
                End Using

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' 帳票の印刷処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ReportPrint()
            ' Three checks end printing without a message of their own here: InputPrintInformation
            ' returning True, an empty value in row 4, column 1 of KoukuDataGridViewEx, and
            ' CheckSyubetsuCode failing for an empty name.
            Try

                '入力チェック
                If Me.InputPrintInformation() Then Return
                '工種区分未設定の場合の処理
                If Convert.ToString(KoukuDataGridViewEx.Rows(4).Cells(1).Value).Equals(String.Empty) Then Return
                '種別コードのチェック
                '処理区分のチェック
                If Not Me.CheckSyubetsuCode("") Then Return

                '画面の設定値をワークへ搬送
                Me.SetDisplayHeaderToWork()
                ' The screen is copied into the work entities first, so the new/change choice
                ' below reads the FirstOrChange just taken from the combo box. The rate text is
                ' then compared as a number, so "1" and "1.0" both count as 1.
                Me.SetDisplayToWork()

                '新第５単価=1 ならば表示値から計算する
                If Not TankaRateTextBoxEx.Text = 1.0 Then
                    'エンティティの値から計上額表示用の変数を作成し集計する
                    '（設定時の集計内容で表示用の変数を作成するが、登録予定額は項目ごとに表示用の変数に足し込む）
                    Call CalcTotalCostPerItemForDispInit2()
                Else
                    '集計処理ありの場合集計した値を復元する
                    _dispExpensesDirect1 = _saveExpensesDirect1
                    ' With a rate of exactly 1 the totals saved earlier replace the display arrays
                    ' instead of being recalculated.
                    _dispExpensesCommon1 = _saveExpensesCommon1
                    _dispExpensesDirect2 = _saveExpensesDirect2
                    _dispExpensesCommon2 = _saveExpensesCommon2
                End If

                '新規か変更かにより、適用する集計配列を設定する
                If _workExpensesBasic("00").FirstOrChange = 1 Then
                    ' Same rule as after selection, flag 1 uses set 1 and anything else set 2, but
                    ' now based on the screen value.
                    _dispExpensesDirect = _dispExpensesDirect1
                    _dispExpensesCommon = _dispExpensesCommon1
                    _workAllChoku = _workAllChoku1
                Else
                    _dispExpensesDirect = _dispExpensesDirect2
                    _dispExpensesCommon = _dispExpensesCommon2
                    _workAllChoku = _workAllChoku2
                End If

                '帳票の印刷処理
                Select Case _reportKbn
                    Case 1
                        ' "合併工事積算書"
                        If _workAllChoku("01") = 0 Then Return
                        ' Kind 1 has already returned without printing if area "01" has zero
                        ' direct cost. More than five areas need a second page, so
                        ' SelectStandardValue runs for pages 1 and 2; e.g. 7 areas give two pages,
                        ' 5 give one.
                        Dim pageCntMax As Integer = 1
                        If _workAreaCnt > 5 Then pageCntMax = 2
                        For n As Integer = 1 To pageCntMax
                            Me.SelectStandardValue(n)
                        Next
                    Case 2
                        ' "合併工事積算書（調査基準価格）"
                        '全体直工費ゼロチェック
                        If _workAllChoku("00") <> 0 Then
                            ' Kind 2 needs a non-zero whole-merge direct total in "00"; otherwise
                            ' an error dialog is shown and nothing is printed.
                            Me.SelectMitumoriReport()
                        Else
                            MessageBox.Show("全体直工費がゼロです。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    Case 3, 4
                        ' "合併工事内訳書（国）"
                        ' "合併工事内訳書（県）"
                        '旧式の帳票作成メソッドでは作成できないため
                        '新しい作成メソッドを作成し分ける
                        Dim reportCntMax As Integer = _workAreaCnt

                        ' Kinds 3 and 4 build one breakdown per area, from 1 through _workAreaCnt
                        ' as counted during selection.
                        For n As Integer = 1 To reportCntMax

                            '内訳書作成
                            Me.SelectUchiwakeReportMain(n)

                        Next

                End Select

                ' PrintReport runs for any _reportKbn that reached here, and reportData is
                ' disposed once output is done.
                Me.PrintReport()

                reportData.Dispose()

            Catch ex As ArgumentException
                ' Only ArgumentException is caught and logged here; other exception types leave
                ' the method unlogged.
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 帳票の印刷
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PrintReport()

            Try

                Select Case _reportKbn

                    Case 1
                        ' maxRepCnt is the last zero-based page: 0 for up to five areas, 1 for six
                        ' or more, matching the pages prepared by SelectStandardValue. Each page n
                        ' + 1 gets its own report table and data.
                        Dim maxRepCnt As Integer = 0
                        If _workAreaCnt > 5 Then maxRepCnt = 1
                        For n As Integer = 0 To maxRepCnt
                            'レポートテーブルをセットする
                            SetReportTable(n + 1)
                            '報告書データ設定
                            Me.WriteReportData(n + 1)
                        Next
                    ' Kind 2 writes a single report with index 0.
                    Case 2
                        '報告書データ設定
                        Me.WriteReportData(0)
                    Case 3, 4

                        ' For each area the report table is set, unit prices are blanked, then
                        ' data is written; the blanking sits between the two so it acts on the
                        ' table just set and before it is written.
                        For n As Integer = 1 To _workAreaCnt

                            '帳票作成の為のデータテーブルクリア
                            SetReportTable(n)

                            '内訳書の帳票の場合単価クリア
                            Me.ClearBreakdownUnitPriceForReportData()

                            '報告書データの設定
                            Me.WriteReportData(n)

                        Next
                End Select

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 帳票データ（単価）のクリア
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearBreakdownUnitPriceForReportData()
            ' kojiCnt 2 covers the two detail tables checked, KK_DETAILS and KU_DETAILS, both
            ' formed from tableName.
            Const kojiCnt As Integer = 2
            Const tableName As String = "{0}_DETAILS"
            Try
                If Not CommonFunctions.IsNull(reportData) AndAlso
                    reportData.Tables.Count > 0 Then

                    If Not CommonFunctions.IsNull(reportData) AndAlso
                        reportData.Tables.Count > 0 Then

                        For n As Integer = 1 To kojiCnt
                            '工区数だけ繰り返し
                            Dim dt As DataTable = Nothing
                            Select Case n
                                Case 1
                                    If reportData.Tables.Contains(String.Format(tableName, "KK")) Then
                                        dt = reportData.Tables(String.Format(tableName, "KK"))
                                    End If
                                Case 2
                                    If reportData.Tables.Contains(String.Format(tableName, "KU")) Then
                                        dt = reportData.Tables(String.Format(tableName, "KU"))
                                    End If
                                Case Else
                                    Exit Select
                            End Select

                            ' A table absent from reportData leaves dt as Nothing and is skipped.
                            If Not CommonFunctions.IsNull(dt) Then
                                If dt.Rows.Count > 0 Then
                                    For Each dr As DataRow In dt.Rows
                                        ' Rows with indent 6 and rounding code 3 have both unit
                                        ' price columns blanked; every other row keeps its prices.
                                        If Parse.ToInteger(dr("Indent")) = 6 AndAlso
                                            Parse.ToInteger(dr("RoundCode")) = 3 Then
                                            dr("Tanka1") = String.Empty
                                            dr("Tanka2") = String.Empty
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                ' Rethrows without logging, keeping the original stack trace.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' データ出力用見出し部をセット
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetDisplayHeaderToWork()
            Try
                ' Overwrites the header fields of "00", which selection initialised from area
                ' "01", with current screen values; ConstructionNumber becomes the full
                ' comma-separated list.
                _workExpensesBasic("00").ConstructionNumber = KojiNbrLabelEx2.Text
                _workExpensesBasic("00").FirstOrChange = FirstOrChangeComboBoxEx.SelectedValue
                _workExpensesBasic("00").KojiName = KojiNameTextBoxEx.Text
                _workExpensesBasic("00").KojiPlace = KojiPlaceTextBoxEx.Text
                _workExpensesBasic("00").TanTekYmd = UnitPriceAppYmdLabelEx4.Text
                _workExpensesBasic("00").ShohiZei = ConsumptionTaxTextBoxEx.Text
                _workExpensesBasic("00").OrderOrgan = HatKikanComboBoxEx.SelectedValue
                _workExpensesBasic("00").OrderOrganName = HatKikanComboBoxEx.Text
                _workExpensesBasic("00").BeforPayRate = BeforPayRateTextBoxEx.Text
                _workExpensesBasic("00").JikiHosei = JikiHoseiTextBoxEx.Text
                _workExpensesBasic("00").TeichoHeight = TeichoHeightTextBoxEx.Text

                'Canbus指定の表示をセット
                _workExpensesBasic("00").PriceRoundUp = PriceRoundUpCheckBoxEx1.Checked
                _workExpensesBasic("00").Hosyo = HosyoComboBoxEx.SelectedValue

                _workExpensesBasic("00").WorkKubun = _initData.WorkKubun
                _workExpensesBasic("00").FirstOrChange = FirstOrChangeComboBoxEx.SelectedValue

                '費目補正値
                _workExpensesBasic("00").GeneralManagementCosts = KeihiHoseiIppanTextBoxEx.Text
                _workExpensesBasic("00").GeneralManagementCostsChange = KeihiHoseiIppanHenTextBoxEx.Text
                _workExpensesBasic("00").ConstractionCostsFirst = KeihiHoseiKojiPriceTextBoxEx.Text
                _workExpensesBasic("00").ConstractionCostsChange = KeihiHoseiKojiPriceHenTextBoxEx.Text
                'DC記号が5、6(積雪寒冷地域)の時の制御対応 　2019.12.24
                _workExpensesBasic("00").WeekCorrectionFirst = Parse.ToString(DayOffTouComboBoxEx.SelectedValue)
                _workExpensesBasic("00").WeekCorrectionChange = Parse.ToString(DayOffHenComboBoxEx.SelectedValue)
                '他情報取得
                '積雪寒冷地手当を取得する
                Call CommonDocumentPrint.GetSyukyuHosei(_workExpensesBasic("00"))
                ' The helpers run again on "00" once the screen values are in place, so they
                ' receive the header just taken from the screen rather than the one copied from
                ' area "01".
                Call CommonDocumentPrint.GetIctRate(_workExpensesBasic("00"))

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

#End Region

    End Class
End Namespace
