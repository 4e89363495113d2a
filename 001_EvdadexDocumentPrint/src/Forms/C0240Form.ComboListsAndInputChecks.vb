' Fills this form's combo boxes and the combo cells of the KoukuDataGridViewEx grid, loads
' management rates into text boxes, and validates the print input. Callers pass a data operator
' and an effective date. Code lists come from CodeDataMasterDataOperator and division lists from
' DivisionMasterDataOperator, each bound with a key column as value and a name column as display
' text. Grid rows 1, 2 and 3 each get ten combo cells in columns 0–9. The shared _initData
' supplies WorkKubun, TypeNbr and ExpensesAppliedYears to several queries. InputPrintInformation
' runs CheckRequired and then RelationCheck, and failures are generally logged and rethrown.
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "PrivateVars"

#End Region

#Region "private methods"

    ''' <summary>
    ''' コンボボックスにコード名称テーブル情報を設定する
    ''' </summary>
    ''' <param name="comboboxKind">設定対象コンボボックス種別</param>
    ''' <param name="dop">データオペレータ</param>
    ''' <param name="effectiveDate">基準日</param>
    Private Sub SetCodeMasterComboboxList(comboboxKind As ComboboxKinds,
                                          ByRef dop As CodeDataMasterDataOperator,
                                          effectiveDate As String)
        ' With no data operator the method returns quietly and every combo box keeps its current
        ' list.
        If dop Is Nothing Then Return
        Try
            ' Every query carries the effective date; each case below adds a code id that selects
            ' which code list is read.
            Dim entity As New CodeDataEntity With {
                .EffectiveDate = effectiveDate
            }

            Dim comboboxListTargetsList As New List(Of ComboboxListTargets)

            ' Maps the requested kind to a code id and, for most kinds, the combo box to fill.
            ' Every target is built with an empty first value and an empty first display. Only
            ' Address0 and Address1 ask for a blank leading item. DayOffTou and DayOffHen read the
            ' same code id but fill different boxes.
            Select Case comboboxKind
                Case ComboboxKinds.Tousyo
                    entity.CodeId = "ZZA01008"
                    comboboxListTargetsList.Add(New ComboboxListTargets(FirstOrChangeComboBoxEx, False, "", ""))
                Case ComboboxKinds.KingakuDispPlace
                    entity.CodeId = CodeMasterKind.KJP01004
                    comboboxListTargetsList.Add(New ComboboxListTargets(DispKuraiComboBoxEx, False, "", ""))
                Case ComboboxKinds.Hattyu
                    entity.CodeId = "ZZA01009"
                    comboboxListTargetsList.Add(New ComboboxListTargets(HatKikanComboBoxEx, False, "", ""))
                Case ComboboxKinds.RecoveryMethod
                    entity.CodeId = CodeMasterKind.KJA01003
                    comboboxListTargetsList.Add(New ComboboxListTargets(HosyoComboBoxEx, False, "", ""))
                Case ComboboxKinds.Title
                    entity.CodeId = CodeMasterKind.KJP01005
                    comboboxListTargetsList.Add(New ComboboxListTargets(DaihyoKatagakiComboBoxEx, False, "", ""))
                Case ComboboxKinds.Honorific
                    entity.CodeId = CodeMasterKind.KJP01006
                    comboboxListTargetsList.Add(New ComboboxListTargets(KeisyoComboBoxEx, False, "", ""))
                Case ComboboxKinds.Address0
                    entity.CodeId = CodeMasterKind.KJP01002
                    comboboxListTargetsList.Add(New ComboboxListTargets(Atena0ComboBoxEx, True, "", ""))
                Case ComboboxKinds.Address1
                    entity.CodeId = CodeMasterKind.KJP01001
                    comboboxListTargetsList.Add(New ComboboxListTargets(Atena1ComboBoxEx, True, "", ""))
                Case ComboboxKinds.ImageUp
                    ' ImageUp adds no target because its list goes into grid cells in the second
                    ' Select below.
                    entity.CodeId = CodeMasterKind.KJA01001
                Case ComboboxKinds.DayOffTou
                    entity.CodeId = CodeMasterKind.KJA01007
                    comboboxListTargetsList.Add(New ComboboxListTargets(DayOffTouComboBoxEx, False, "", ""))
                Case ComboboxKinds.DayOffHen
                    entity.CodeId = CodeMasterKind.KJA01007
                    comboboxListTargetsList.Add(New ComboboxListTargets(DayOffHenComboBoxEx, False, "", ""))
                ' TikuHosei sets no code id and no target, so the query runs with only the
                ' effective date and the loop below has nothing to fill.
                Case ComboboxKinds.TikuHosei
            End Select

            Dim dt As DataTable = Nothing

            dt = dop.GetCodeDataMasterData(entity)
            ' An empty result returns early, so the controls keep whatever list they already had.
            If dt.Rows.Count <= 0 Then Return

            Select Case comboboxKind
                Case ComboboxKinds.ImageUp
                    ' Replaces all ten cells of grid row 3. Each cell gets its own copy of the
                    ' table, so later changes to one cell's source do not affect the others.
                    For counter = 0 To 9
                        Dim cbc As New DataGridViewComboBoxCell()
                        cbc.DataSource = dt.Copy()
                        cbc.ValueMember = "code_key"
                        cbc.DisplayMember = "name1"
                        cbc.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                        ' The dropdown look appears only on the cell being edited; other cells
                        ' show plain text.
                        cbc.DisplayStyleForCurrentCellOnly = True
                        KoukuDataGridViewEx.Rows(3).Cells(counter) = cbc
                    Next
                Case Else
                    For Each comboboxListTarget In comboboxListTargetsList
                        ' Every target built above has empty FirstValue and FirstDisplay, so the
                        ' else branch runs and the IsInsertBlank flag decides whether a blank item
                        ' leads the list.
                        If Not comboboxListTarget.FirstValue.Equals(String.Empty) OrElse Not comboboxListTarget.FirstDisplay.Equals(String.Empty) Then
                            Me.SetComboListItem(comboboxListTarget.TargetControl, dt, comboboxListTarget.FirstValue, comboboxListTarget.FirstDisplay)
                        Else
                            Me.SetComboListItem(comboboxListTarget.TargetControl, dt, comboboxListTarget.IsInsertBlank)
                        End If
                    Next


            End Select

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスにコード名称テーブル情報を設定する
    ''' </summary>
    ''' <param name="ctrl">設定対象コンボボックス</param>
    ''' <param name="data">コード名称テーブル</param>
    ''' <param name="insertBlankItem">空白値自動挿入有無。省略時は[False]</param>
    ''' <remarks>基本的に工事種類以外で使用する</remarks>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, data As DataTable, Optional insertBlankItem As Boolean = False)
        Try
            ' Binds code_key as the item value and name1 as the shown text. A blank item is added
            ' only when the caller asks for it.
            ctrl.SetListItems(data, "code_key", "name1", insertBlankItem)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスにコード名称テーブル情報を設定する
    ''' </summary>
    ''' <param name="ctrl">設定対象コンボボックス</param>
    ''' <param name="data">コード名称テーブル</param>
    ''' <param name="firstListValue">未選択時の表示値(value)</param>
    ''' <param name="firstListDisplay">未選択時の表示名称(text)</param>
    ''' <remarks>工種用</remarks>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, data As DataTable, firstListValue As String, firstListDisplay As String)
        Try
            ' Same binding as the other overload, but it puts a caller-defined leading item (value
            ' and text) ahead of the table rows.
            ctrl.SetListItems(data, "code_key", "name1", firstListValue, firstListDisplay)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' コード名称の一覧を取得する
    ''' </summary>
    ''' <param name="codeId">対象のコードＩＤ</param>
    ''' <param name="codeKey">対象のコードキー[省略化]</param>
    ''' <returns>コード名称テーブル</returns>
    Private Function GetCodeMasterDataList(dop As CodeDataMasterDataOperator,
                                           codeId As String,
                                           Optional codeKey As String = Nothing) As DataTable
        ' Unlike SetCodeMasterComboboxList, this query sets no effective date. A null or empty
        ' codeKey leaves the key unset, so the whole list for codeId is returned.
        Dim dt As DataTable = Nothing
        Dim entity As New CodeDataEntity With {
            .CodeId = codeId
        }
        If Not String.IsNullOrEmpty(codeKey) Then entity.CodeKey = codeKey

        Try
            dt = dop.GetCodeDataMasterData(entity)
        Catch ex As Exception
            ' The exception is passed on without logging, so the caller must handle it.
            Throw ex
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' 工種プルダウンコンボボックスにコード名称テーブル情報を設定する(データグリッドビュー)
    ''' </summary>
    ''' <param name="dop">データオペレータ</param>
    ''' <param name="effectiveDate">基準日</param>
    Private Sub SetWorkKindComboboxList(ByRef dop As Tortalix.Standard.BaseClass.DataOperation.DataOperator,
                                        effectiveDate As String)
        Try
            Using da As New DivisionMasterDataOperator(dop)
                ' Division kind "2", filtered by the work kubun, effective date and type number
                ' from _initData, fills grid row 1.
                Dim divDt As DataTable = da.GetDivisionMasterData("2", _initData.WorkKubun, effectiveDate, _initData.TypeNbr, String.Empty)

                If divDt.Rows.Count > 0 Then
                    For counter = 0 To 9
                        Dim kouCell As New DataGridViewComboBoxCell()
                        ' Each of the ten cells gets its own copy of the division table.
                        kouCell.DataSource = divDt.Copy()
                        kouCell.ValueMember = "division_number"
                        kouCell.DisplayMember = "division_name"
                        kouCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                        kouCell.DisplayStyleForCurrentCellOnly = True
                        KoukuDataGridViewEx.Rows(1).Cells(counter) = kouCell
                    Next
                End If
                ' The fetched table is disposed only after the copies are made; the cells keep
                ' their copies.
                If divDt IsNot Nothing Then divDt.Dispose()
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 端数処理プルダウンコンボボックスにコード名称テーブル情報を設定する
    ''' </summary>
    Private Sub SetHasuCombo()
        Try
            ' Fixed choices 1 to 3; nothing is read from the database.
            Dim item As New List(Of ComboBoxEx.ComboListItem) From {
                New ComboBoxEx.ComboListItem(1, "１工種"),
                New ComboBoxEx.ComboListItem(2, "２工種"),
                New ComboBoxEx.ComboListItem(3, "３工種")
            }

            TypeOfWorkComboBoxEx.SetListItems(item.ToArray())

            ' Preselects by work kubun. For example, WorkKubun "3" selects "3", while "1" or any
            ' other value selects "2".
            If _initData.WorkKubun = "3" Then
                TypeOfWorkComboBoxEx.SelectedValue = "3"
            Else
                TypeOfWorkComboBoxEx.SelectedValue = "2"
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' イメージアップコード名称テーブル情報を設定する
    ''' </summary>
    Private Sub SetImageUpCombo()
        Try
            ' Builds a two-row table in memory so the grid cells can bind to it the same way they
            ' bind to code master data.
            Dim item As New List(Of ComboBoxEx.ComboListItem) From {
                New ComboBoxEx.ComboListItem(0, "イメージアップなし"),
                New ComboBoxEx.ComboListItem(1, "イメージアップ有")}
            Dim dt As New DataTable()
            dt.Columns.Add("code_key")
            dt.Columns.Add("name1")
            For Each listItem In item
                ' CStr turns 0 and 1 into "0" and "1", which matches the untyped (string) columns
                ' added above.
                dt.Rows.Add(CStr(listItem.Value), listItem.Text)
            Next
            For counter = 0 To 9
                Dim kouCell As New DataGridViewComboBoxCell()
                ' All ten cells share this one table. This writes the same row 3 as the ImageUp
                ' case of SetCodeMasterComboboxList, so whichever method runs last decides the
                ' cells.
                kouCell.DataSource = dt
                kouCell.ValueMember = "code_key"
                kouCell.DisplayMember = "name1"
                kouCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                kouCell.DisplayStyleForCurrentCellOnly = True
                KoukuDataGridViewEx.Rows(3).Cells(counter) = kouCell
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 割増補正プルダウンコンボボックスにコード名称テーブル情報を設定する(データグリッドビュー)
    ''' </summary>
    ''' <param name="dop">データオペレータ</param>
    ''' <param name="effectiveDate">基準日</param>
    Private Sub SetAreaCorrectionComboboxList(ByRef dop As Tortalix.Standard.BaseClass.DataOperation.DataOperator,
                                              effectiveDate As String)
        Try
            Using da As New DivisionMasterDataOperator(dop)
                ' Division kind "1" goes to grid row 2 with the same filters, per-cell copies and
                ' disposal as SetWorkKindComboboxList.
                Dim divDt As DataTable = da.GetDivisionMasterData("1", _initData.WorkKubun, effectiveDate, _initData.TypeNbr, String.Empty)

                If divDt.Rows.Count > 0 Then
                    For counter = 0 To 9
                        Dim kouCell As New DataGridViewComboBoxCell()
                        kouCell.DataSource = divDt.Copy()
                        kouCell.ValueMember = "division_number"
                        kouCell.DisplayMember = "division_name"
                        kouCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                        kouCell.DisplayStyleForCurrentCellOnly = True
                        KoukuDataGridViewEx.Rows(2).Cells(counter) = kouCell
                    Next
                End If
                If divDt IsNot Nothing Then divDt.Dispose()
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 各種管理費率を取得して、該当する管理費率のTextBoxにセットする
    ''' </summary>
    ''' <param name="construction">工事データテーブル</param>
    ''' <remarks>単価設定画面で使用する関数</remarks>
    Private Sub SetVariousManagementRate(construction As DataTable)
        Try
            ' A null or empty construction table returns at once and leaves every rate box
            ' unchanged.
            If CommonFunctions.IsNull(construction) OrElse construction.Rows.Count = 0 Then Return

            ' Only the first construction row is read; its trimmed hatyu value is the key for
            ' looking up rates.
            Dim HattyuKousuNo As String = Parse.ToString(construction.Rows(0)("hatyu"), False).Trim

            Dim rateList As Hashtable = Nothing
            Using dop As New CodeDataMasterDataOperator(DatabaseConnectionName)
                ' The operator is opened only for this lookup. The result maps code ids to rates
                ' for the expenses-applied years in _initData.
                rateList = CommonDocumentPrint.GetVariousManagementRateData(dop, HattyuKousuNo, _initData.ExpensesAppliedYears)
            End Using

            ' Each rate box is overwritten only when its key is present, so a missing key leaves
            ' the earlier text in place.
            If (Not CommonFunctions.IsNull(rateList)) AndAlso (rateList.Count > 0) Then
                'KJP01009: 直接工事費
                'KJP01010: 仮設工事費
                'KJP01011: 共通現場
                'KJP01012: 一般管理費等
                If rateList.ContainsKey("KJP01009") Then CpcChokuTextBoxEx.Text = rateList("KJP01009").ToString()
                If rateList.ContainsKey("KJP01010") Then CpcKasetuTextBoxEx.Text = rateList("KJP01010").ToString()
                If rateList.ContainsKey("KJP01011") Then CpcGenbaTextBoxEx.Text = rateList("KJP01011").ToString()
                If rateList.ContainsKey("KJP01012") Then CpcIppanTextBoxEx.Text = rateList("KJP01012").ToString()

                '一括計上価格
                If OtherIkkatuKeijyoTextBoxEx.Text.Length > 0 AndAlso Parse.ToDecimal(OtherIkkatuKeijyoTextBoxEx.Text, False) <> 0 Then
                    ' When the other lump-sum field holds a non-zero amount, the correction box
                    ' gets a fixed value and turns pink, and the label turns red with an
                    ' instruction. An empty field, or one holding "0", takes the else branch
                    ' instead.
                    CpcLumpSumTextBoxEx.Text = "92"
                    CpcLumpSumTextBoxEx.BackColor = Color.Pink
                    CpcLumpLabelEx.ForeColor = Color.Red
                    CpcLumpSumTextBoxEx.Text = "92"
                    CpcLumpLabelEx.Text = "一括計上価格がある場合は指名通知書等に記載の補正値を入力して下さい"
                Else
                    ' Resets the correction to "0" and clears the highlight and the message.
                    CpcLumpSumTextBoxEx.Text = "0"
                    CpcLumpSumTextBoxEx.BackColor = Color.Empty
                    CpcLumpLabelEx.Text = String.Empty
                End If

            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub DispConstractionData()

    End Sub

    Private Function GetConstractionData() As DataTable
        Dim dt As DataTable = Nothing
        Using da As New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                ' Reads the construction data for the current _initData. The caller receives the
                ' table.
                dt = da.GetConstructionData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using
        Return dt
    End Function

    Private Function InputPrintInformation() As Boolean
        ' The return value is True when input errors were shown and False when all checks passed.
        Dim isError As Boolean = False
        Try
            ' Clears earlier error flags so that only this run's errors are shown.
            ClearInputError()

            'Required Check
            Dim inputerror As InputErrors = CheckRequired()
            ' Required fields are checked first. Any missing field shows the error screen and
            ' stops, so the relation checks run only on complete input.
            If inputerror.Count > 0 Then
                isError = True
                InputErrorScreen.Display(inputerror, Me, False)
                Return isError
            End If

            '*********************************************************************
            '* Relation check
            '*********************************************************************
            RelationCheck(inputerror)
            ' The same InputErrors instance is reused. Because it was empty after the required
            ' check, any count here comes from RelationCheck.
            If inputerror.Count > 0 Then
                isError = True
                InputErrorScreen.Display(inputerror, Me, False)
                Return isError
            End If

            ' With no errors, the error screen from an earlier failed attempt is closed.
            InputErrorScreen.Close()

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return isError
    End Function

    Private Sub RelationCheck(ByRef inputerror As InputErrors)
        Try
            ' Text is compared to numbers by implicit conversion. For example, "10" fails the
            ' range check and "0.5" passes. Text that cannot convert raises an exception, which
            ' the catch below logs and rethrows.
            If TankaRateTextBoxEx.Text < 0.1 Or
               TankaRateTextBoxEx.Text > 9.999 Then
                inputerror.Add(TankaRateTextBoxEx.Name, TankaRateLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", "単価比率", "0.1以上9.999以下"))
                ' Flagging the control marks it as an input error in addition to the entry added
                ' to the list.
                TankaRateTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
            End If

            '直接工費
            If CpcChokuTextBoxEx.Text > 100 Then
                ' Reached only when the value is over 100, so exactly 100 passes. The four
                ' correction boxes that follow use the same test and the same kind of message.
                inputerror.Add(CpcChokuTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcChokuTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
            End If

            '仮設工事費
            If CpcKasetuTextBoxEx.Text > 100 Then
                inputerror.Add(CpcKasetuTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcKasetuTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
            End If

            '現場管理費
            If CpcGenbaTextBoxEx.Text > 100 Then
                inputerror.Add(CpcGenbaTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcGenbaTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
            End If

            '一般管理費等
            If CpcIppanTextBoxEx.Text > 100 Then
                inputerror.Add(CpcIppanTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcIppanTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
            End If

            '一括計上価格
            If CpcLumpSumTextBoxEx.Text > 100 Then
                inputerror.Add(CpcLumpSumTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcLumpSumTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
            End If

            'Economy
            If CpcEconomyTextBoxEx.Text > 100 Then
                inputerror.Add(CpcEconomyTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcEconomyTextBoxEx.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Error
            End If


            For i = 0 To 24
                For j = 0 To 9
                    IsNumeric(KoukuDataGridViewEx.Rows(i).Cells(j))
                Next
            Next
        Catch ex As Exception
            ' Conversion failures from the comparisons above end up here; they are logged and
            ' passed to InputPrintInformation, which logs them again.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

End Class
End Namespace
