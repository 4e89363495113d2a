' Sets up the estimate print screen and checks the user's input before printing. On load,
' InitializeLocalForm fills the combo boxes and seeds zero-valued cost tables, both on this form
' and in the Shared report tables of PrintConstructionEstimate. If initial data exists, it then
' loads the construction row, fills the panels and rates, and shows or hides controls by work
' kind. Printing runs through PrintQuotationData in a fixed order: input checks, a level-1
' work-kind check, type-code checks, two breakdown passes, the estimate update, and finally the
' write. Helpers log and rethrow, and the top-level methods log and either display or rethrow.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.Operation.DataOperators

Namespace Forms

    Partial Public Class C0230Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "メソッド"

        ''' <summary>
        ''' フォーム初期化イベント
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub InitializeLocalForm()
            Try
                ' The work kind is turned into text and parsed back into the enum, so a
                ' non-numeric value throws here and is displayed by the handler at the end of this
                ' method.
                Dim workKubun As DocumentPrintDefinition.WorkKbn = Integer.Parse(_initData.WorkKubun.ToString)
                ' Enum ToString gives the member name when the value is defined, and that name is
                ' the lookup key into EstimateDivisionNames.
                Dim displayText As String = EstimateDivisionNames.GetValue(workKubun.ToString)
                ' The designer caption acts as a format template, and its {0} placeholder receives
                ' the division name.
                Me.Text = String.Format(Me.Text, displayText)
                ' Combo items are loaded before SetHashTable and before the construction data is
                ' displayed, so SetConstractionData can select existing items.
                SetComboBoxListItems()
                SetHashTable()

                '入力項目初期化
                ClearInputItems()

                '初期情報Nullの時は抜ける
                If InitializeData Is Nothing Then
                    ' With no initial data, the form keeps its cleared inputs and filled combos,
                    ' and no construction data is loaded.
                    Return
                End If

                '工事データの表示
                Dim construction As DataTable = Nothing
                ' DispConstractionData fills construction through ByRef and returns True only when
                ' the table has at least one row; the base information is already shown by the
                ' time it returns.
                If DispConstractionData(construction) Then
                    '工事データの表示
                    SetConstractionData(construction)
                    '各種管理率の表示
                    SetVariousManagementRate(construction)
                    'その他(B0030同様)の表示
                    Call DispOtherSetting()
                Else
                    'データが存在しない場合
                    Messenger.Show(Messenger.MessageNumbers.N01002)
                End If
            Catch ex As Exception
                ' This is where errors end up that SetComboBoxListItems, DispConstractionData,
                ' SetVariousManagementRate and DispOtherSetting rethrow; they are logged and shown
                ' rather than passed further up.
                Logger.WriteError(ex)
                ExceptionScreen.Display(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Shows, hides and presets the fraction controls and the rounding panel for work kinds 1
        ''' to 4. Kinds 1 and 4 hide and disable all three fraction controls. Kinds 2 and 3 tick the
        ''' checkbox and preselect 2 or 3, which are the values SetHasuCombo gives the second and
        ''' third items. Any other value skips the Select block, but still gets the rounding radio
        ''' reset at the end.
        ''' </summary>
        Private Sub DispOtherSetting()
            Try
                Select Case _initData.WorkKubun
                    Case 1
                        HasuCheckBoxEx1.Visible = False
                        HasuCheckBoxEx1.Enabled = False
                        HasuComboBoxEx1.Visible = False
                        HasuComboBoxEx1.Enabled = False
                        HasuLabelEx1.Visible = False
                        HasuLabelEx1.Enabled = False
                        MarumePanel.Visible = False
                        MarumePanel.Enabled = False
                    Case 2
                        HasuCheckBoxEx1.Checked = True
                        HasuComboBoxEx1.Visible = True
                        HasuComboBoxEx1.SelectedValue = "2"
                        MarumePanel.Visible = False
                        MarumePanel.Enabled = False
                    Case 3
                        HasuCheckBoxEx1.Checked = True
                        HasuComboBoxEx1.Visible = True
                        HasuComboBoxEx1.SelectedValue = "3"
                        HasuLabelEx1.Visible = False
                        MarumePanel.Enabled = False
                    Case 4
                        HasuCheckBoxEx1.Visible = False
                        HasuCheckBoxEx1.Enabled = False
                        HasuComboBoxEx1.Visible = False
                        HasuComboBoxEx1.Enabled = False
                        HasuLabelEx1.Visible = False
                        HasuLabelEx1.Enabled = False
                        ' Only kind 4 reveals the water group box, and it starts with the image-up
                        ' option chosen.
                        WaterGroupBox1.Visible = True
                        WaterGroupBox1.Enabled = True
                        ImageUpRadioButtonEx.Checked = True
                End Select
                ' The rounding choice is reset to option 1 for every work kind, including values
                ' outside 1 to 4.
                MarumeRadioButtonEx1.Checked = True
                MarumeRadioButtonEx2.Checked = False

            Catch ex As Exception
                Logger.WriteError(ex)
                ' The exception is logged here and logged again by InitializeLocalForm before it
                ' is displayed.
                Throw
            End Try
        End Sub
        ''' <summary>
        '''ハッシュキーの設定
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetHashTable()
            Try
                '直接工事費ハッシュテーブルの構築
                For Each key As String In _calckeihiList.CalcKeihi.Keys
                    ' Each direct-cost key is "D" followed by a CalcKeihi key and starts at zero,
                    ' so a CalcKeihi key "01" becomes "D01".
                    _directConstructionCosts.Add("D" & key, 0)
                Next key

                ' Sixteen more keys, for loop values 0 to 15, are built by ChangeStrings with
                ' width argument 2.
                For loopCount As Integer = 0 To 15
                    Dim keyStr As String = CommonDocumentPrint.ChangeStrings(loopCount, 2)
                    _directConstructionCosts.Add(keyStr, 0)
                Next loopCount

                '共通仮設費・工事価格 計上
                For Each hac As KeyValuePair(Of String, String) In _himokuList.n
                    '工種レベル２～５の共通仮設費
                    For Each key As String In _calckeihiList.CalcKeihi.Keys
                        ' The two-key indexer assigns zero, creating the entry or overwriting it.
                        _commonTemporaryConstruction(hac.Key, key) = 0
                    Next key
                    '工事価格の設定（工事価格レベル１～４合算）
                    For loopCount As Integer = 20 To 35
                        Dim keyStr As String = CommonDocumentPrint.ChangeStrings(loopCount, 2)
                        ' "E" holds the construction-price slots for loop values 20 to 35, which
                        ' is sixteen keys.
                        _commonTemporaryConstruction("E", keyStr) = 0
                    Next loopCount
                    '粗利益の設定（工事価格レベル１～４合算）
                    For loopCount As Integer = 40 To 55
                        Dim keyStr As String = CommonDocumentPrint.ChangeStrings(loopCount, 2)
                        ' "F" holds the gross-profit slots for loop values 40 to 55, again sixteen
                        ' keys.
                        _commonTemporaryConstruction("F", keyStr) = 0
                    Next loopCount
                Next hac


                '内訳書用直接工事ハシュテーブルの構築
                '今年度ーーーーーーーーーー
                For Each key As String In _calckeihiList.CalcKeihi.Keys
                    ' The report tables are Shared members of PrintConstructionEstimate and so
                    ' outlive this form. When the form is opened again, existing keys are reset to
                    ' zero instead of being added a second time. Only table 1 is tested, which
                    ' relies on tables 1 and 2 always holding the same keys.
                    If Not PrintConstructionEstimate._reportDirectConstructionCosts1.ContainsKey("D" & key) Then
                        PrintConstructionEstimate._reportDirectConstructionCosts1.Add("D" & key, 0)
                        PrintConstructionEstimate._reportDirectConstructionCosts2.Add("D" & key, 0)
                    Else
                        PrintConstructionEstimate._reportDirectConstructionCosts1("D" & key) = 0
                        PrintConstructionEstimate._reportDirectConstructionCosts2("D" & key) = 0
                    End If

                Next key
                '今年度ーーーーーーーーーー

                For loopCount As Integer = 0 To 15

                    ' These are the same sixteen ChangeStrings keys as the form's own table, and
                    ' they are kept in step across both report tables.
                    Dim keyStr As String = CommonDocumentPrint.ChangeStrings(loopCount, 2)
                    If Not PrintConstructionEstimate._reportDirectConstructionCosts1.ContainsKey(keyStr) Then
                        PrintConstructionEstimate._reportDirectConstructionCosts1.Add(keyStr, 0)
                        PrintConstructionEstimate._reportDirectConstructionCosts2.Add(keyStr, 0)
                    Else
                        PrintConstructionEstimate._reportDirectConstructionCosts1(keyStr) = 0
                        PrintConstructionEstimate._reportDirectConstructionCosts2(keyStr) = 0
                    End If


                Next loopCount

                'ーーーーーーーーーー共通ーーーーーーーーーー
                '内訳書用共通仮設費
                For Each hac As KeyValuePair(Of String, String) In _himokuList.n
                    '工種レベル２～５の共通仮設費
                    For Each key As String In _keihiList.Keihi.Keys
                        ' The report tables take their second key from _keihiList.Keihi, while the
                        ' form's own table above uses _calckeihiList.CalcKeihi.
                        PrintConstructionEstimate._reportCommonTemporaryConstruction1(hac.Key, key) = 0
                        PrintConstructionEstimate._reportCommonTemporaryConstruction2(hac.Key, key) = 0
                    Next key
                    '工事価格の設定（工事価格レベル１～４合算）
                    For loopCount As Integer = 20 To 35
                        Dim keyStr As String = CommonDocumentPrint.ChangeStrings(loopCount, 2)
                        ' As above, the E and F slots are rewritten on every _himokuList.n entry
                        ' and are set in both report tables together.
                        PrintConstructionEstimate._reportCommonTemporaryConstruction1("E", keyStr) = 0
                        PrintConstructionEstimate._reportCommonTemporaryConstruction2("E", keyStr) = 0
                    Next loopCount
                    '粗利益の設定（工事価格レベル１～４合算）
                    For loopCount As Integer = 40 To 55
                        Dim keyStr As String = CommonDocumentPrint.ChangeStrings(loopCount, 2)
                        PrintConstructionEstimate._reportCommonTemporaryConstruction1("F", keyStr) = 0
                        PrintConstructionEstimate._reportCommonTemporaryConstruction2("F", keyStr) = 0
                    Next loopCount
                Next hac

                ''ーーーーーーーーーー共通ーーーーーーーーーー
                SetHasuCombo()

            Catch ex As Exception
                ' Errors here are shown directly and not rethrown, so InitializeLocalForm carries
                ' on with ClearInputItems and the data load.
                Logger.WriteError(ex)
                ExceptionScreen.Display(ex)
            End Try
        End Sub

        Private Sub SetComboBoxListItems()
            Try
                ' 適用年度
                Dim strEffectiveDate As String = New Date(_initData.ExpensesAppliedYears, 4, 1).ToString("yyyy/MM/dd")

                '工種名コンボボックス
                Using dop As DivisionMasterDataOperator = New DivisionMasterDataOperator(DatabaseConnectionName)
                    ' The operator is used only to fill the work-kind combo and is disposed when
                    ' the Using block ends.
                    Me.SetWorkKindComboboxList(dop, strEffectiveDate)
                End Using
                'コンボの設定
                Call Me.SetHasuCombo()

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' コンボボックスの設定(工種)　【初期値が表示しない】
        ''' </summary>
        ''' <param name="dop"></param>
        ''' <param name="effectiveDate"></param>
        ''' <remarks></remarks>
        Private Sub SetWorkKindComboboxList(ByVal dop As DataOperator, ByVal effectiveDate As String)
            Try
                ' The arguments are the fixed code "2", the work kind, the effective date, the
                ' type number and an empty string, all passed straight to GetDivisionMasterData.
                Dim dt As DataTable = DirectCast(dop, DivisionMasterDataOperator).GetDivisionMasterData("2", _initData.WorkKubun, effectiveDate, _initData.TypeNbr, "")
                ' When no rows come back, the work-kind combo keeps whatever items it already had.
                If dt.Rows.Count > 0 Then
                    ' The item value comes from division_number and the display text from
                    ' division_name; RelationCheck later compares this value with "081".
                    Me.KousyuComboBoxEx.SetListItems(dt, "division_number", "division_name", False)
                End If
                dt?.Dispose()
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' マスターデータの取得（発注区分・条件区分）
        ''' </summary>
        ''' <param name="dop"></param>
        ''' <param name="codeId"></param>
        ''' <param name="codeKey"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator, ByVal codeId As String, Optional ByVal codeKey As String = Nothing) As DataTable
            ' The master-data query is always made with CodeId. CodeKey is added only when codeKey
            ' is neither Nothing nor empty, so both of those mean a query by CodeId alone.
            Dim result As DataTable = Nothing
            Dim entity As CodeDataEntity = New CodeDataEntity With {
                .CodeId = codeId
                }
            If Not String.IsNullOrEmpty(codeKey) Then
                entity.CodeKey = codeKey
            End If
            Try
                result = dop.GetCodeDataMasterData(entity)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return result
        End Function

        ''' <summary>
        ''' 工種数の設定
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetHasuCombo()
            Try
                ' Item values 1 to 3 are the ones DispOtherSetting preselects through
                ' SelectedValue.
                Dim lst As List(Of ComboBoxEx.ComboListItem) = New List(Of ComboBoxEx.ComboListItem) From {
                    New ComboBoxEx.ComboListItem(1, "１工種"),
                    New ComboBoxEx.ComboListItem(2, "２工種"),
                    New ComboBoxEx.ComboListItem(3, "３工種")
                }
                Me.HasuComboBoxEx1.SetListItems(lst.ToArray)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 各種管理率の設定
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetVariousManagementRate(construction As DataTable)
            Try
                ' With no construction table or no rows, the rate boxes are left unchanged and no
                ' lump-sum lookup is made.
                If _
                        (CommonFunctions.IsNull(construction)) OrElse
                        (construction.Rows.Count() = 0) Then
                    Return
                End If
                ' The order category comes from the hatyu column of the first row only, trimmed,
                ' and it selects which rate set is loaded.
                Dim hattyuKbn As String = Parse.ToString(construction.Rows(0)("hatyu"), False).Trim

                Dim kanrituTable As Hashtable = Nothing
                Using dop As CodeDataMasterDataOperator = New CodeDataMasterDataOperator(DatabaseConnectionName)
                    ' Rates are read for the order category and the applied year into a Hashtable
                    ' whose keys are rate codes.
                    kanrituTable = CommonDocumentPrint.GetVariousManagementRateData(dop, hattyuKbn, _initData.ExpensesAppliedYears)
                End Using
                If (Not CommonFunctions.IsNull(kanrituTable)) AndAlso
                        (kanrituTable.Count() > 0) Then
                    ' Each rate is copied only when its key is present, so a missing code leaves
                    ' its box as it was. The lump-sum step below runs only when the table has at
                    ' least one entry.
                    If kanrituTable.ContainsKey("KJP01009") Then
                        Me.CpcChokuTextBoxEx.Text = kanrituTable.Item("KJP01009").ToString
                    End If

                    If kanrituTable.ContainsKey("KJP01010") Then
                        Me.CpcKasetuTextBoxEx.Text = kanrituTable.Item("KJP01010").ToString
                    End If

                    If kanrituTable.ContainsKey("KJP01011") Then
                        Me.CpcGenbaTextBoxEx.Text = kanrituTable.Item("KJP01011").ToString
                    End If

                    If kanrituTable.ContainsKey("KJP01012") Then
                        Me.CpcIppanTextBoxEx.Text = kanrituTable.Item("KJP01012").ToString
                    End If

                    Using dop As C0230DataOperator = New C0230DataOperator("local")
                        ' A positive result from GetKjuchiwakeData switches the lump-sum box to
                        ' "92" on a pink background with a red instruction label. Otherwise the
                        ' box becomes "0" with the default colour and the label is cleared. This
                        ' operator uses the "local" connection rather than DatabaseConnectionName.
                        If dop.GetKjuchiwakeData(_initData) > 0 Then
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
                    End Using
                End If
            Catch ex As Exception
                ' This rethrows without logging; InitializeLocalForm logs the error and displays
                ' it.
                Throw
            End Try
        End Sub

#Region "工事データの表示"

        ''' <summary>
        ''' 工事データの表示
        ''' </summary>
        ''' <remarks></remarks>
        Private Function DispConstractionData(ByRef construction As DataTable) As Boolean
            Dim result As Boolean = False
            Try
                '工事データの表示
                construction = GetConstractionData()
                ' The result is True only for a non-null table with rows. The table is still
                ' handed back through ByRef when it is empty.
                If (Not construction Is Nothing) AndAlso
                         (construction.Rows.Count() > 0) Then
                    result = True
                    '基本情報表示処理
                    SetConstructionBaseInformation(construction)
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return result
        End Function
        ''' <summary>
        ''' 工事データの取得
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetConstractionData() As DataTable
            Dim result As DataTable = Nothing
            ' Try sits inside Using, so the operator is disposed even when the error is logged and
            ' rethrown.
            Using dop As DocumentPrintDataOperator = New DocumentPrintDataOperator(DatabaseConnectionName)
                Try
                    result = dop.GetConstructionData(_initData)
                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw
                End Try
            End Using
            Return result
        End Function

        ''' <summary>
        ''' 工事データの表示処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetConstractionData(ByVal data As DataTable)
            Try
                ' The same construction table is bound to each panel in turn, including the
                ' rounding panel that DispOtherSetting may hide afterwards.
                DisplayData(KojiPanel1, data)
                DisplayData(KojiPanel4, data)
                DisplayData(KojiPanel3, data)
                DisplayData(CheckPriceCorrectionPanel, data)
                DisplayData(MarumePanel, data)
            Catch ex As Exception
                Throw
            End Try
        End Sub

#End Region

#End Region

#Region "見積印刷情報取得"

        ''' <summary>
        ''' 見積印刷情報の取得
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PrintQuotationData()
            ' SelectMitumoriReport sets ChangeTableOfCommon to 0; it is put back after each print so
            ' that a second print names its tables as the first did.
            Dim changeTableOfCommon As Integer = _initData.ChangeTableOfCommon
            Try

                ' InputPrintInformation returns True when errors were found, and in that case
                ' printing stops before any database work.
                If InputPrintInformation() Then

                    Return
                End If

                Using dop As C0230DataOperator = New C0230DataOperator("local")
                    ' A count of zero from GetKjuchiwakeLevel1 stops printing with a warning and
                    ' nothing is output.
                    If dop.GetKjuchiwakeLevel1(_initData) = 0 Then
                        Dim errMsg As String = String.Format("工種レベル１の位置に工種がありません。{0}工種レベルを移動するかレベル１の工種を追加してください。", vbCrLf)
                        Messenger.Show(Me, Messenger.MessageTypes.Warning, errMsg)
                        Return
                    End If
                End Using

                '共通仮設費・工事価格のコード入力
                If CheckSyubetsuCode() = False Then
                    Return
                End If

                ' The progress screen opens only after every check has passed. Finally closes it
                ' on every path, including the early returns above.
                ProgressScreen.DisplayMinisize(Me.Text)
                ProgressScreen.SetMessage("出力中...", Tortalix.Standard.Utilities.Definition.ProgressMessageKind.Normal)
                ' The flag is cleared first and then set from the checkbox, so a previous print's
                ' setting never carries over.
                _workExpensesBasic.HasuAdjustment = False

                If HasuCheckBoxEx1.Checked = True Then
                    _workExpensesBasic.HasuAdjustment = True
                End If
                ' The breakdown tables must be built before SelectMitumoriReport and
                ' WritePrintData, which run in that order.
                Call SelectUchiwakeReportMain()
                'ーーーーーー見積印刷更新ーーーーーー
                Call SelectMitumoriReport()
                '見積印刷
                Call WritePrintData()
                ' reportData is disposed once it has been written out.
                reportData.Dispose()
                Return
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            Finally
                ProgressScreen.Close()
                _initData.ChangeTableOfCommon = changeTableOfCommon
            End Try
        End Sub

        ''' <summary>
        ''' 見積印刷時の入力情報をチェックする。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function InputPrintInformation() As Boolean
            ' True means at least one input error was found. The relation checks run only when the
            ' required-field check has passed, so the two kinds of error are never shown together.
            Dim result As Boolean = False
            Try
                'エラー情報をクリア
                ClearInputError(Me)

                '必須入力チェック
                Dim inputError As InputErrors = CheckRequired(Me)
                If inputError.Count > 0 Then
                    result = True
                    InputErrorScreen.Display(inputError, Me, False)
                    Return result
                End If

                '関連チェック処理
                Call RelationCheck(inputError)
                If inputError.Count > 0 Then
                    result = True
                    InputErrorScreen.Display(inputError, Me, False)
                    Return result
                End If
                ' Once both checks pass, any error screen left from an earlier attempt is closed.
                InputErrorScreen.Close()

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return result
        End Function

        ''' <summary>
        ''' 関連チェック処理
        ''' </summary>
        ''' <param name="inputerror"></param>
        ''' <remarks></remarks>
        Private Sub RelationCheck(ByRef inputerror As InputErrors)
            Try
                '入力チェック
                '一括計上価格
                If Me.CpcLumpSumTextBoxEx.Text.Length = 0 Then
                    Me.NumericCheck(inputerror, Me.CpcLumpSumTextBoxEx, Me.CpcLumpSumLabelEx.Text)

                End If
                If Me.CpcEconomyTextBoxEx.Text.Length = 0 Then
                    Me.NumericCheck(inputerror, Me.CpcEconomyTextBoxEx, Me.CpcEconomyLabelEx.Text)
                End If

                '予定価格
                If Me.YoteiPriceTextBoxEx.Text.Length = 0 Then
                    Me.NumericCheck(inputerror, Me.YoteiPriceTextBoxEx, Me.YoteiPriceLabelEx.Text)
                End If
                '各種管理率は初期にを設定100を越えるとエラー表示2016.12.01
                If CpcChokuTextBoxEx.Text > 100 Then
                    inputerror.Add(Me.CpcChokuTextBoxEx.Name, Me.CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0以上100以下"))
                    Me.CpcChokuTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
                End If


                If Me.CpcKasetuTextBoxEx.Text > 100 Then
                    inputerror.Add(Me.CpcKasetuTextBoxEx.Name, Me.CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0以上100以下"))
                    Me.CpcKasetuTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
                End If
                If Me.CpcGenbaTextBoxEx.Text > 100 Then
                    inputerror.Add(Me.CpcGenbaTextBoxEx.Name, Me.CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0以上100以下"))
                    Me.CpcGenbaTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
                End If
                If Me.CpcIppanTextBoxEx.Text > 100 Then
                    inputerror.Add(Me.CpcIppanTextBoxEx.Name, Me.CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0以上100以下"))
                    Me.CpcIppanTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
                End If
                ' The Length guard stops an empty lump-sum box from being compared with 100, so it
                ' gets only the empty-box error added earlier.
                If Me.CpcLumpSumTextBoxEx.Text.Length > 0 AndAlso Me.CpcLumpSumTextBoxEx.Text > 100 Then
                    inputerror.Add(Me.CpcLumpSumTextBoxEx.Name, Me.CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0以上100以下"))
                    Me.CpcLumpSumTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
                End If
                If Me.CpcEconomyTextBoxEx.Text.Length > 0 AndAlso Me.CpcEconomyTextBoxEx.Text > 100 Then
                    inputerror.Add(Me.CpcEconomyTextBoxEx.Name, Me.CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0以上100以下"))
                    Me.CpcEconomyTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
                End If

                ' A work kind with value "081" is rejected, and the message repeats the value
                ' followed by "is not processed".
                If KousyuComboBoxEx.SelectedValue = "081" Then
                    inputerror.Add(Me.KousyuComboBoxEx.Name, Me.KousyuLabelEx.Text, Me.KousyuComboBoxEx.SelectedValue & "は処理対象外です。")
                    Me.KousyuComboBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
                End If

            Catch ex As Exception
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' Adds an error entry keyed by the control's name and labelled with callName, and marks
        ''' that control as in error, but only when its text is empty. Filled boxes are not checked
        ''' here.
        ''' </summary>
        Public Sub NumericCheck(ByRef inputError As InputErrors,
                              ByVal targetName As TextBoxEx,
                              ByVal callName As String)
            Try
                If targetName.Text.Length = 0 Then
                    inputError.Add(targetName.Name, callName, "数値を入力してください。")
                    targetName.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub
        '--------------------------
        ' 内訳書
        '--------------------------
        ''' <summary>
        ''' 内訳書表　見積印刷ボタンクリックイベントで使う
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SelectUchiwakeReportMain()
            Try
                ' The breakdown is built twice, first with ChangeTableOfCommon 2 and then with 1,
                ' and the second pass gives the assessed amounts before the management rates are
                ' applied.
                _workExpensesBasic.ChangeTableOfCommon = 2
                ' Both report table pairs go to ClearCommonTemporaryConstruction before each
                ' SelectDirectConstructionCostsReport call, so that one pass does not start from
                ' the totals of the other.
                ClearCommonTemporaryConstruction(PrintConstructionEstimate._reportDirectConstructionCosts1, _
                    PrintConstructionEstimate._reportCommonTemporaryConstruction1)
                ClearCommonTemporaryConstruction(PrintConstructionEstimate._reportDirectConstructionCosts2, _
                    PrintConstructionEstimate._reportCommonTemporaryConstruction2)
                'ーーーーー内訳書の科目表をーーー
                SelectDirectConstructionCostsReport()
                'ーーーーー内訳書の科目表をーーー
                '　内訳（詳細）を印字する場合、
                ' 　 査定額(各種管理率を乗じる前の額)
                _workExpensesBasic.ChangeTableOfCommon = 1
                ClearCommonTemporaryConstruction(PrintConstructionEstimate._reportDirectConstructionCosts1, _
                    PrintConstructionEstimate._reportCommonTemporaryConstruction1)
                ClearCommonTemporaryConstruction(PrintConstructionEstimate._reportDirectConstructionCosts2, _
                    PrintConstructionEstimate._reportCommonTemporaryConstruction2)
                'ーーーーー内訳書の科目表をーーー
                SelectDirectConstructionCostsReport()

            Catch ex As ArgumentException
                ' Only ArgumentException is logged here before being rethrown; any other exception
                ' goes straight up to PrintQuotationData.
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' 種別番号の入力チェック
        ''' </summary>
        ''' <remarks></remarks>
        Private Function CheckSyubetsuCode() As Boolean
            Try
                ' The estimate object is built from the work kind, type number and construction
                ' number with Nothing, 0 and 0, and the Using block disposes it after the check.
                Using dop As PrintConstructionEstimate = New PrintConstructionEstimate(_initData.WorkKubun,
                                                                                     _initData.TypeNbr,
                                                                                     _initData.ConstructionNumber,
                                                                                     Nothing, 0, 0)
                    Dim chukuShoHanpukuList As List(Of Integer) = Nothing
                    Dim kyoutsuKariList As List(Of Integer) = Nothing

                    '単価表種別コードが未設定の判定はPrintConstructionEstimateのIsCheckCommonCodeInput関数で判定
                    If dop.IsCheckCommonCodeInput(chukuShoHanpukuList, kyoutsuKariList) Then
                        Dim errMSgList As List(Of String) = New List(Of String)
                        If chukuShoHanpukuList.Count > 0 Then
                            ' Row numbers are joined with commas, so the list 3 and 7 gives
                            ' "直接工事費の3,7行目…". The direct-cost and common-cost messages are joined
                            ' with a line break.
                            errMSgList.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。", "直接工事費", String.Join(",", chukuShoHanpukuList.ToArray)))
                        End If
                        If kyoutsuKariList.Count > 0 Then
                            errMSgList.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。", "共通仮設費", String.Join(",", kyoutsuKariList.ToArray)))
                        End If
                        Dim errMsg As String = String.Join(vbCrLf, errMSgList.ToArray)
                        Messenger.Show(Me, Messenger.MessageTypes.Information, errMsg)
                        ' Returning False makes PrintQuotationData stop before the progress screen
                        ' is opened.
                        Return False
                    End If
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return True
        End Function
#End Region

    End Class
End Namespace
