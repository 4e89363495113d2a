' Loads construction records picked in a selection form into a keyed work area, shows them on
' screen, and later turns the screen state into report data and files. ReturnSelectedConstruction
' splits the comma-separated selection and fills slots "01", "02" and onward through
' SetConstructionBaseInformation. It copies the first slot into summary slot "00" and adds each
' slot's direct-cost totals into "00". ReportPrint writes the header controls back into slot "00"
' via SetDisplayHeaderToWork, picks price set 1 or 2 from that slot's FirstOrChange, and prepares
' data for the current _reportKbn before handing off to PrintReport. The _workAreaCnt value set
' during selection decides how many areas or halves the report steps loop over, and SetReportPath
' with GetReportPath supplies template and output paths for report kinds 1 to 4.
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Data.DataTypes
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Utilities.DataTable
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms.SelectForms
Imports Evdadex.Common
Imports Evdadex.Common.Definition.AdjustmentAmount
Imports Evdadex.Common.Definition.ContractUnitPrice
Imports Evdadex.Common.Definition.SeikyuAccount
Imports Evdadex.Common.Definition.ItakuGengaku
Imports Evdadex.Operation
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Forms
Imports Tortalix.Standard.Logging


Namespace Forms

    Partial Public Class C0260Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        ''' <summary>
        ''' Resets the form and every work table before loading, so a new selection never mixes with
        ''' slots from an earlier one. Each comma-separated construction number is then loaded in
        ''' order into its own slot.
        ''' </summary>
        Private Sub ReturnSelectedConstruction()
            Try
                ClearInputItems()
                GetUserMasterDataMail()
                SettingComponents_New()
                ClearWorkTable1()
                ClearWorkTable2()
                ClearDispTable()

                Dim returnentity As New DocumentPrintEntity
                ' The new instance is replaced by the form's result. An empty transfer string
                ' means nothing was chosen, and the method leaves with the form already cleared.
                returnentity = ShowKojiSelectForm()

                Dim vls As String()
                vls = Nothing
                If returnentity.C0250TransData.Equals(String.Empty) Then
                    Exit Sub
                Else
                    vls = returnentity.C0250TransData.Split(","c)
                End If
                ' Position i maps to slot i+1, so "A,B,C" fills slots 1, 2 and 3. Only the first
                ' item (i = 0) drives the screen header controls.
                For i As Integer = 0 To vls.Length - 1
                    _calcReprtFlag = False
                    Dim data As System.Data.DataTable
                    _initData.ConstructionNumber = vls(i)
                    ' _initData.ConstructionNumber is set before each fetch. After the loop it
                    ' holds the last number, which SetReportPath uses to name files for report
                    ' kinds other than 1 to 4.
                    data = GetConstractionData()

                    Dim rekey As String
                    ' rekey is this item's slot key, used below to read its FirstOrChange and its
                    ' direct-cost totals.
                    rekey = CommonDocumentPrint.ChangeStrings(i + 1, 2)

                    ' syubetsu stays True when no rows come back, so an empty result still reaches
                    ' the message box below. When rows exist and the check on the name fails, the
                    ' item is skipped entirely, and _workAreaCnt and the "00" totals stay
                    ' untouched.
                    Dim syubetsu As Boolean = True
                    If data IsNot Nothing AndAlso data.Rows.Count > 0 Then
                        syubetsu = CheckSyubetsuCode(CStr(data.Rows(0)("kouji_name")))
                    End If

                    If syubetsu = True Then
                        '工事データの情報を作業領域（基本項目）へ
                        If data IsNot Nothing AndAlso data.Rows.Count > 0 Then
                            '基本情報
                            If i = 0 Then
                                ' The ordering organ in _initData comes only from the first
                                ' construction.
                                _initData.OrderOrgan = data.Rows(0).Item("hatyu").ToString
                                DisplayData(KojiPanel1, data)
                                DisplayData(KojiPanel2, data)
                                DisplayData(DayOffPanel, data)

                                ' Any work division other than "3" shows as "2" in the combo.
                                If _initData.WorkKubun = "3" Then
                                    Me.TypeOfWorkComboBoxEx.SelectedValue = "3"
                                Else
                                    Me.TypeOfWorkComboBoxEx.SelectedValue = "2"
                                End If

                                ' The label keeps the whole comma list. SetReportPath later splits
                                ' it and names report kinds 1 to 4 after the first number.
                                KojiNbrLabelEx2.Text = returnentity.C0250TransData

                                Call SettingKoukuDataGridViewExToSetComboboxList()

                                ' The count box is set to "1" in both branches. It is shown only
                                ' when the first/change combo holds something other than the
                                ' first-time value.
                                If (Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first) Then
                                    Me.KaisuTextBoxEx.Text = "1"
                                    Me.KaisuTextBoxEx.Visible = False
                                    Me.KaisuLabelEx.Visible = False
                                    Me.KaisuLabelEx2.Visible = False
                                Else
                                    Me.KaisuTextBoxEx.Text = "1"
                                    Me.KaisuTextBoxEx.Visible = True
                                    Me.KaisuLabelEx.Visible = True
                                    Me.KaisuLabelEx2.Visible = True
                                End If

                                Me.ImageUpGroupBox.Visible = False
                                Me.AllRadioButtonEx.Checked = True

                                ' Defaults to the All option with the group hidden. A work
                                ' division that parses to 4 shows the group and selects Half
                                ' instead.
                                Me.HalfRadioButtonEx.Checked = False
                                If Parse.ToInteger(_initData.WorkKubun) = 4 Then
                                    '全直時には、常に表示
                                    Me.ImageUpGroupBox.Visible = True
                                    Me.HalfRadioButtonEx.Checked = True
                                End If

                            End If
                            ' The slot is filled before the next lines read it, because the cost
                            ' calculation and the FirstOrChange test both use this slot.
                            SetConstructionBaseInformation(i + 1, data)

                            If i = 0 Then
                                ' Slot "00" starts as a deep copy of the first construction, so
                                ' later changes to the summary do not touch slot "01". It is the
                                ' slot tested after the loop and overwritten from the screen by
                                ' SetDisplayHeaderToWork.
                                _workExpensesBasic("00") = _workExpensesBasic("01").DeepCopy
                            End If

                            '各工事の工事価格を計算
                            CalcTotalCostPerItemForDispInit(data, i + 1)

                            '各工事の画面表示を行う
                            DispKoukuTab(i + 1, _dispExpensesDirect1, _dispExpensesCommon1)

                            '経過措置対象工事（改定前）については、改定後単価を表示・スプレッドに書き込む(新規時の呼び出し）
                            If _workExpensesBasic(rekey).FirstOrChange = 2 Then
                                ' A FirstOrChange of 2 also displays the second price set for this
                                ' item.
                                DispKoukuTab(i + 1, _dispExpensesDirect2, _dispExpensesCommon2)
                            End If

                        Else
                            MsgBox("工事データがありません。", MsgBoxStyle.Exclamation)
                        End If
                        ' Holds the last processed index, not a count. It is raised by one after
                        ' the loop.
                        _workAreaCnt = i

                        '全体直工費（1回目_2回目）
                        _workAllChoku1("00") = _workAllChoku1("00") + _workAllChoku1(rekey)
                        ' Slot "00" collects each item's totals for both price sets. For example,
                        ' items with 100 and 250 raise "00" by 350 in all.
                        _workAllChoku2("00") = _workAllChoku2("00") + _workAllChoku2(rekey)

                    End If
                Next


                ' Runs only when slot "00" received a FirstOrChange value, that is, when the first
                ' item had data. _workAreaCnt then becomes the item count, so a last index of 2
                ' gives 3 areas.
                If _workExpensesBasic("00").FirstOrChange.Equals(String.Empty) = False Then
                    '2軒目以降にor条件で経過措置対象を含む場合、分割フラグ、全体直工費単価を参照先へ変更する
                    _workAreaCnt += 1
                    ' A FirstOrChange of 1 points the shared display and total references at set
                    ' 1; any other value uses set 2.
                    If _workExpensesBasic("00").FirstOrChange = 1 Then
                        _dispExpensesDirect = _dispExpensesDirect1
                        _dispExpensesCommon = _dispExpensesCommon1
                        _workAllChoku = _workAllChoku1
                    Else
                        _dispExpensesDirect = _dispExpensesDirect2
                        _dispExpensesCommon = _dispExpensesCommon2
                        _workAllChoku = _workAllChoku2
                    End If
                    DispAllTab()

                    ' A non-zero value in the other lump-sum box puts a preset value in the
                    ' correction box, with a warning colour and message. A blank or zero value
                    ' resets it to "0" and clears the warning.
                    If OtherIkkatuKeijyoTextBoxEx.Text.Length > 0 AndAlso Parse.ToDecimal(OtherIkkatuKeijyoTextBoxEx.Text) <> 0 Then
                        Me.CpcLumpSumTextBoxEx.Text = "92"
                        Me.CpcLumpSumTextBoxEx.BackColor = Color.Pink
                        Me.CpcLumpLabelEx.ForeColor = Color.Red
                        Me.CpcLumpSumTextBoxEx.Text = "92"
                        Me.CpcLumpLabelEx.Text = "一括計上価格がある場合は指名通知書等に記載の補正値を入力して下さい"
                    Else
                        Me.CpcLumpSumTextBoxEx.Text = "0"
                        Me.CpcLumpSumTextBoxEx.BackColor = Color.Empty
                        Me.CpcLumpLabelEx.Text = String.Empty
                    End If


                    ' Resets the representative title selection to the first entry after every
                    ' load.
                    DaihyoKatagakiComboBoxEx.SelectedIndex = 0
                    DaihyoKatagakiComboBoxEx.SelectedText = "代表取締役"
                End If


            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Copies the first row of a construction table into the work slot whose key is index
        ''' padded to two digits, so 3 gives "03" and 12 gives "12". The CInt and CDbl conversions
        ''' raise an exception for blank or non-numeric column text, which is logged and rethrown.
        ''' </summary>
        Private Sub SetConstructionBaseInformation(index As Integer, data As System.Data.DataTable)
            Dim expenses As New DocumentPrintEntity
            Dim key As String = index.ToString.PadLeft(2, "0"c)
            Try
                _workExpensesBasic(key).WorkKubun = data.Rows(0).Item("work_kbn").ToString
                _workExpensesBasic(key).TypeNbr = data.Rows(0).Item("type_nbr").ToString
                _workExpensesBasic(key).ConstructionNumber = data.Rows(0).Item("kouji_nbr").ToString
                _workExpensesBasic(key).KojiName = data.Rows(0).Item("kouji_name").ToString
                _workExpensesBasic(key).KojiPlace = data.Rows(0).Item("kouji_basyo").ToString
                _workExpensesBasic(key).OrderOrgan = data.Rows(0).Item("hatyu").ToString
                _workExpensesBasic(key).Kurai = data.Rows(0).Item("kurai").ToString
                _workExpensesBasic(key).Kousyu = data.Rows(0).Item("kousyu").ToString
                _workExpensesBasic(key).ExpensesCorrectionRate = CInt(data.Rows(0).Item("keihi_ritsu").ToString)
                _workExpensesBasic(key).AreaCorrection = data.Rows(0).Item("tiku_hosei").ToString
                _workExpensesBasic(key).ImageUp = data.Rows(0).Item("image_up").ToString
                _workExpensesBasic(key).JikiHosei = CInt(data.Rows(0).Item("jiki_hosei").ToString)
                _workExpensesBasic(key).TeichoHeight = CInt(data.Rows(0).Item("takasa").ToString)
                _workExpensesBasic(key).SeaCorrection = data.Rows(0).Item("kaijyo_hosei").ToString
                _workExpensesBasic(key).BeforPayRate = CInt(data.Rows(0).Item("maebarai").ToString)
                _workExpensesBasic(key).Hosyo = data.Rows(0).Item("hosyou").ToString
                ' This value decides whether set 2 is displayed for the item. In slot "00" it also
                ' decides which price set the reports use.
                _workExpensesBasic(key).FirstOrChange = data.Rows(0).Item("kouji_kbn").ToString
                _workExpensesBasic(key).AreaCode = data.Rows(0).Item("tiku_code").ToString
                _workExpensesBasic(key).AreaName = data.Rows(0).Item("tiku_name").ToString
                _workExpensesBasic(key).TanTekYmd = data.Rows(0).Item("tan_tek_ymd").ToString
                _workExpensesBasic(key).PricePublications = data.Rows(0).Item("tan_tek_ymd2").ToString
                _workExpensesBasic(key).MakeDate = data.Rows(0).Item("sakusei").ToString
                '経費関連
                _workExpensesBasic(key).ShohiZei = CInt(data.Rows(0).Item("shohi_zei").ToString)
                _workExpensesBasic(key).CommonTemporaryCostsFirst = data.Rows(0).Item("kyo_hosei").ToString
                _workExpensesBasic(key).ImageCorrectionFirst = data.Rows(0).Item("image_hosei").ToString
                _workExpensesBasic(key).SiteManagementCosts = data.Rows(0).Item("gen_hosei").ToString
                _workExpensesBasic(key).GeneralManagementCosts = data.Rows(0).Item("ipn_hosei").ToString
                _workExpensesBasic(key).ConstractionCostsFirst = data.Rows(0).Item("kouji_kakaku").ToString

                _workExpensesBasic(key).CommonTemporaryCostsChange = data.Rows(0).Item("kyo_hosei2").ToString
                _workExpensesBasic(key).ImageCorrectionChange = data.Rows(0).Item("image_hosei2").ToString
                _workExpensesBasic(key).SiteManagementCostsChange = data.Rows(0).Item("gen_hosei2").ToString
                _workExpensesBasic(key).GeneralManagementCostsChange = data.Rows(0).Item("ipn_hosei2").ToString
                _workExpensesBasic(key).ConstractionCostsChange = data.Rows(0).Item("kouji_kakaku2").ToString

                _workExpensesBasic(key).PlanedMoney1 = CDbl(data.Rows(0).Item("yotei_kingaku1").ToString)
                _workExpensesBasic(key).ContractPrice1 = CDbl(data.Rows(0).Item("rakusatu_kingaku1").ToString)
                _workExpensesBasic(key).Remarks = data.Rows(0).Item("bikou").ToString

                _workExpensesBasic(key).WeekCorrectionFirst = data.Rows(0).Item("shukyu_flag").ToString
                _workExpensesBasic(key).WeekCorrectionChange = data.Rows(0).Item("shukyu_flag2").ToString

                '生産性向上対応
                _workExpensesBasic(key).ProductivityYears = CInt(data.Rows(0).Item("productivity_years").ToString)
                _workExpensesBasic(key).ExpensesAppliedYears = CInt(data.Rows(0).Item("costs_years").ToString)
                _workExpensesBasic(key).MachineAppliedYears = CInt(data.Rows(0).Item("machine_years").ToString)
                _workExpensesBasic(key).PrefecturesCode = data.Rows(0).Item("prefectures_code").ToString
                _workExpensesBasic(key).IctFlagFirst = data.Rows(0).Item("ict_flag").ToString
                _workExpensesBasic(key).IctFlagChange = data.Rows(0).Item("ict_flag2").ToString
                _workExpensesBasic(key).HotsummerRateFirst = data.Rows(0).Item("hotsummer_rate").ToString
                _workExpensesBasic(key).HotsummerRateChange = data.Rows(0).Item("hotsummer_rate2").ToString

                ' Round-off adjustment comes from the checkbox, not the data row, so every slot
                ' filled in one pass gets the same setting.
                _workExpensesBasic(key).HasuAdjustment = Me.HasuCheckBoxEx1.Checked

                _workExpensesBasic(key).OrderOrganName = data.Rows(0).Item("hatyu_name").ToString
                _workExpensesBasic(key).KousyuName = data.Rows(0).Item("kousyu_name").ToString
                _workExpensesBasic(key).TikuHoseiName = data.Rows(0).Item("tiku_hosei_name").ToString
                _workExpensesBasic(key).ImageUpName = data.Rows(0).Item("image_up_name").ToString
                _workExpensesBasic(key).HosyouName = data.Rows(0).Item("hosyou_name").ToString
                _workExpensesBasic(key).SeaCorrectionName = data.Rows(0).Item("kaijyohosei_name").ToString
                _workExpensesBasic(key).DatabaseConnectionName = DatabaseConnectionName
                '週休補正・ＩＣＴ補正を取得
                CommonDocumentPrint.GetSyukyuHosei(_workExpensesBasic(key))
                CommonDocumentPrint.GetIctRate(_workExpensesBasic(key))
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Flags only an empty box, so text such as "abc" passes here. On empty text it adds an
        ''' error keyed by the control name and callName to the caller's collection and marks the
        ''' control as in error.
        ''' </summary>
        Public Sub NumericCheck(ByRef inputError As InputErrors, ByVal targetName As TextBoxEx, ByVal callName As String)
            Try
                If targetName.Text.Length = 0 Then
                    inputError.Add(targetName.Name, callName, "数値を入力してください。")
                    targetName.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.InputError
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub


        ''' <summary>
        ''' Returns the template and output paths through the ByRef arguments. They are assigned
        ''' only when the code-master lookup returns rows; otherwise the caller's values stay as
        ''' passed in. File and folder names start from a construction number plus today's date text
        ''' with slashes removed.
        ''' </summary>
        Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String, reportCnt As Integer)

            Try
                Dim template As String = String.Empty
                Dim MakeFileName As String = _initData.ConstructionNumber + "_" + Replace(Today, "/", "")
                Dim MakeFolderName As String = String.Empty
                ' Report kinds 1 to 4 cover all selected constructions, so they are named after
                ' the first number in the label. For example, "K1,K2" names the folder "K1".
                Dim casNumber As String() = KojiNbrLabelEx2.Text.Split(","c)
                Dim inputdt As System.Data.DataTable
                Select Case _reportKbn
                    Case 1, 2, 3, 4
                        MakeFileName = (casNumber(0) + "_" + Replace(Today, "/", ""))
                        MakeFolderName = casNumber(0)
                    Case Else
                        MakeFileName = (_initData.ConstructionNumber + "_" + Replace(Today, "/", ""))
                        MakeFolderName = _initData.ConstructionNumber
                End Select

                '帳票テンプレートパスを取得
                inputdt = GetReportPath()

                ' The lookup rows are only checked for presence; their content is not used to
                ' build the paths.
                If inputdt IsNot Nothing AndAlso inputdt.Rows.Count > 0 Then
                    Select Case _reportKbn
                        Case 1
                            Dim kosyou As String = String.Empty
                            ' reportCnt 1 gets the areas 1–5 suffix and any other value gets the
                            ' 6–10 suffix. This matches the second pass ReportPrint and
                            ' PrintReport make when more than five areas exist.
                            If reportCnt = 1 Then
                                kosyou = "(1工区～5工区)"
                            Else
                                kosyou = "(6工区～10工区)"
                            End If

                            '別紙－５
                            MakeFileName = MakeFileName & "点在積算書" & kosyou
                            template = "E0003_ReportTemplate.xlsx"
                        Case 2
                            '別紙－６
                            MakeFileName = MakeFileName & "点在積算書（調査基準価格）"
                            template = "E0004_ReportTemplate.xlsx"

                        Case 3
                            '別紙－２
                            MakeFileName = MakeFileName & "点在積算書（国）_" & reportCnt & "工区"
                            template = "D0002_ReportTemplate.xlsx"
                        Case 4
                            '別紙－１
                            MakeFileName = MakeFileName & "点在積算書（県）_" & reportCnt & "工区"
                            template = "D0001_ReportTemplate.xlsx"
                    End Select

                    inputfile = Evdadex.Common.Utilities.MakeReportTemplatePath(template)
                    outputfile = Evdadex.Common.Utilities.MakeOutputReportDirectory(MakeFolderName, MakeFileName)
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Reads the code-master list for the fixed codes shown. Using disposes the operator even
        ''' when the read throws, and the error is logged and rethrown.
        ''' </summary>
        Private Function GetReportPath() As System.Data.DataTable
            Dim inputData As System.Data.DataTable = Nothing

            Try
                Using op As New CodeDataMasterDataOperator(DatabaseConnectionName)
                    inputData = GetCodeMasterDataList(op, "ZZA03002", "02")
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return inputData
        End Function

        ''' <summary>
        ''' Returns early without printing when the print-information step reports cancel, when the
        ''' grid cell at row 4, column 1 is empty, or when the type-code check fails. Only
        ''' ArgumentException is logged here; other exceptions reach the caller unlogged.
        ''' </summary>
        Private Sub ReportPrint()

            Try

                '工内訳
                Dim cancelFlg As Boolean = InputPrintInformation()
                If cancelFlg = True Then
                    Exit Sub
                End If

                If Not Convert.ToString(Me.KoukuDataGridViewEx.Rows(4).Cells(1).Value).Equals(String.Empty) Then
                    '工事種別コードチェック
                    Dim kbnflag As Boolean = CheckSyubetsuCode("")
                    If kbnflag = False Then
                        Exit Sub
                    End If

                    ' The header copy runs first. It also rewrites a blank or non-numeric rate box
                    ' to "1.0", so the CDbl in the next test does not fail on empty input.
                    SetDisplayHeaderToWork()
                    SetDisplayToWork()


                    '単価率
                    If CDbl(TankaRateTextBoxEx.Text) <> 1 Then
                        CalcTotalCostPerItemForDispInit2()
                    Else
                        _dispExpensesDirect1 = _saveExpensesDirect1
                        _dispExpensesCommon1 = _saveExpensesCommon1

                        _dispExpensesDirect2 = _saveExpensesDirect2
                        _dispExpensesCommon2 = _saveExpensesCommon2
                    End If


                    '改定前Or改定後　第１単価
                    If _workExpensesBasic("00").FirstOrChange = 1 Then
                        '改定前
                        _dispExpensesDirect = _dispExpensesDirect1
                        _dispExpensesCommon = _dispExpensesCommon1
                        _workAllChoku = _workAllChoku1
                    Else
                        '改定後
                        _dispExpensesDirect = _dispExpensesDirect2
                        _dispExpensesCommon = _dispExpensesCommon2
                        _workAllChoku = _workAllChoku2
                    End If

                    If _reportKbn = 1 Then

                        ' Kind 1 stops silently when the overall direct cost is zero, while kind 2
                        ' shows an error for the same case.
                        If _workAllChoku("00") = 0 Then
                            Exit Sub
                        End If

                        Dim num As Integer = 1
                        ' More than five areas need a second standard-value pass, so 7 areas give
                        ' passes 1 and 2.
                        If _workAreaCnt > 5 Then
                            num = 2
                        End If

                        For i As Integer = 1 To num
                            SelectStandardValue(i)
                        Next

                    ElseIf _reportKbn = 2 Then
                        '調査基準価格に基づく積算書出力
                        If _workAllChoku("00") <> 0 Then
                            SelectMitumoriReport()
                        Else
                            MessageBox.Show("全体直工費がゼロです。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                    ElseIf _reportKbn = 3 OrElse _reportKbn = 4 Then
                        ' Builds one breakdown report per area, from 1 to _workAreaCnt.
                        For i As Integer = 1 To _workAreaCnt
                            SelectUchiwakeReportMain(i)
                        Next
                    End If

                    ' reportData is disposed after writing. The early exits above skip both
                    ' printing and disposal.
                    PrintReport()
                    reportData.Dispose()
                End If


            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Writes the data prepared by ReportPrint, and its loops must match the ones there. Kind 1
        ''' writes pages 1 and 2 when there are more than five areas, kind 2 writes one page
        ''' numbered 0, and kinds 3 and 4 write one page per area. Any other kind writes nothing.
        ''' </summary>
        Private Sub PrintReport()
            Try
                Select Case _reportKbn
                    Case 1
                        Dim num As Integer = 0
                        If _workAreaCnt > 5 Then
                            num = 1
                        End If

                        For i As Integer = 0 To num
                            ' i + 1 gives pages 1 and 2, the same numbering ReportPrint used when
                            ' calling SelectStandardValue.
                            SetReportTable(i + 1)
                            WriteReportData(i + 1)
                        Next
                    Case 2
                        WriteReportData(0)
                    Case 3, 4
                        For i As Integer = 1 To _workAreaCnt
                            SetReportTable(i)
                            ' Runs after SetReportTable has built this area's tables and before
                            ' writing, so the blanked prices reach the output.
                            ClearBreakdownUnitPriceForReportData()
                            WriteReportData(i)
                        Next
                End Select
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' レポート帳票の内訳データに対し、インデント6かつ丸めコード3の行の第1単価と第2単価を空欄とする
        ''' 条件に基づく内訳書などの帳票出力の場合、本処理を行う
        ''' </summary>
        Private Sub ClearBreakdownUnitPriceForReportData()
            Try
                If Not IsNull(reportData) AndAlso reportData.Tables.Count > 0 Then
                    If Not IsNull(reportData) AndAlso reportData.Tables.Count > 0 Then
                        Dim detailLooper As Integer = 0
                        ' Walks the detail tables by step: step 1 uses the "KK_DETAILS" table,
                        ' step 2 uses "KU_DETAILS", and step 3 ends the loop. A missing table
                        ' leaves tableDetails as Nothing, and that step is skipped.
                        While True
                            detailLooper += 1

                            '内訳シートデータ
                            Dim tableDetails As System.Data.DataTable = Nothing

                            Select Case detailLooper
                                Case 1
                                    '内訳シート（直）
                                    If reportData.Tables.Contains(String.Format("{0}_DETAILS", "KK")) Then
                                        tableDetails = reportData.Tables(String.Format("{0}_DETAILS", "KK"))
                                    End If
                                Case 2
                                    '内訳シート（工）
                                    If reportData.Tables.Contains(String.Format("{0}_DETAILS", "KU")) Then
                                        tableDetails = reportData.Tables(String.Format("{0}_DETAILS", "KU"))
                                    End If
                                Case Else
                                    Exit While
                            End Select

                            If Not IsNull(tableDetails) Then
                                If tableDetails.Rows.Count > 0 Then
                                    For Each detailRow As DataRow In tableDetails.Rows
                                        Dim indent As Integer = Parse.ToInteger(detailRow("Indent"))
                                        If indent = 6 AndAlso Parse.ToInteger(detailRow("RoundCode")) = 3 Then ' 県内訳の表(KU_DETAILS)にRoundCode列はない: Indent 6の行だけ読む
                                            ' 単価が表示されないようにする。
                                            detailRow("Tanka1") = String.Empty
                                            detailRow("Tanka2") = String.Empty
                                        End If
                                    Next
                                End If
                            End If

                        End While
                    End If
                End If
            Catch ex As Exception
                ' Rethrows without logging, unlike the other methods here.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Copies the header controls into slot "00" so the report steps use what is on screen
        ''' rather than what was loaded. This overwrites the values ReturnSelectedConstruction
        ''' copied from slot "01". The CInt conversions throw on blank or non-numeric boxes, and the
        ''' error is logged and rethrown.
        ''' </summary>
        Private Sub SetDisplayHeaderToWork()

            Try
                '基本情報
                _workExpensesBasic("00").ConstructionNumber = KojiNbrLabelEx2.Text
                _workExpensesBasic("00").FirstOrChange = CStr(FirstOrChangeComboBoxEx.SelectedValue)
                _workExpensesBasic("00").KojiName = KojiNameTextBoxEx.Text
                _workExpensesBasic("00").KojiPlace = KojiPlaceTextBoxEx.Text
                _workExpensesBasic("00").TanTekYmd = UnitPriceAppYmdLabelEx4.Text
                _workExpensesBasic("00").ShohiZei = CInt(ConsumptionTaxTextBoxEx.Text)

                '経費関連
                _workExpensesBasic("00").OrderOrgan = CStr(HatKikanComboBoxEx.SelectedValue)
                _workExpensesBasic("00").OrderOrganName = HatKikanComboBoxEx.Text
                _workExpensesBasic("00").BeforPayRate = CInt(BeforPayRateTextBoxEx.Text)
                _workExpensesBasic("00").JikiHosei = CInt(JikiHoseiTextBoxEx.Text)
                _workExpensesBasic("00").TeichoHeight = CInt(TeichoHeightTextBoxEx.Text)
                ' Reset to False first so an unchecked box clears a True left by an earlier print.
                _workExpensesBasic("00").PriceRoundUp = False
                If Me.PriceRoundUpCheckBoxEx1.Checked = True Then
                    _workExpensesBasic("00").PriceRoundUp = True
                End If

                '画面保証の値を反映
                _workExpensesBasic("00").Hosyo = HosyoComboBoxEx.SelectedValue
                _workExpensesBasic("00").WorkKubun = _initData.WorkKubun
                _workExpensesBasic("00").FirstOrChange = CStr(FirstOrChangeComboBoxEx.SelectedValue)
                _workExpensesBasic("00").HasuAdjustment = Me.HasuCheckBoxEx1.Checked

                _workExpensesBasic("00").GeneralManagementCosts = KeihiHoseiIppanTextBoxEx.Text
                _workExpensesBasic("00").GeneralManagementCostsChange = KeihiHoseiIppanHenTextBoxEx.Text '一般
                _workExpensesBasic("00").ConstractionCostsFirst = KeihiHoseiKojiPriceTextBoxEx.Text
                _workExpensesBasic("00").ConstractionCostsChange = KeihiHoseiKojiPriceHenTextBoxEx.Text '工事価格

                _workExpensesBasic("00").WeekCorrectionFirst = Parse.ToString(DayOffTouComboBoxEx.SelectedValue)
                _workExpensesBasic("00").WeekCorrectionChange = Parse.ToString(DayOffHenComboBoxEx.SelectedValue)

                ' Called only after the week-correction fields above are set, because both
                ' correction calls take the whole slot.
                CommonDocumentPrint.GetSyukyuHosei(_workExpensesBasic("00"))

                '予定価格ＩＣＴ補正率を取得
                CommonDocumentPrint.GetIctRate(_workExpensesBasic("00"))

                '単価比率の設定
                If TankaRateTextBoxEx.TextLength > 0 AndAlso IsNumeric(TankaRateTextBoxEx.Text) Then
                    _workExpensesBasic("00").TankaHiritsu = Parse.ToDouble(TankaRateTextBoxEx.Text)
                Else
                    '未入力場合は1を設定
                    TankaRateTextBoxEx.Text = "1.0"
                    _workExpensesBasic("00").TankaHiritsu = 1
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub


    End Class
End Namespace
