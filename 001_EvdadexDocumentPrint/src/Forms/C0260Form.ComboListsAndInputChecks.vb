' Fills the form's combo boxes and columns 0 to 9 of grid rows 1 to 3 of KoukuDataGridViewEx with
' choice lists, loads management rates into the rate text boxes, and validates print input.
' Code-master lists come from CodeDataMasterDataOperator, using a code id chosen per ComboboxKinds
' value. Division lists come from DivisionMasterDataOperator, filtered by _initData, and two small
' lists are built in memory. InputPrintInformation clears old marks and runs CheckRequired; only
' when that finds nothing does it run RelationCheck, and any errors are shown through
' InputErrorScreen. Most methods that catch an exception log it and rethrow it to the caller.
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.BaseClass.Definition
Imports Tortalix.Standard.Common.CloseArgs
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Controls.Definition
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.Entities
Imports Evdadex.Operation.Forms
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm


#Region " コードマスタコンボボックスリスト設定"
    ''' <summary>
    ''' コード種別によるコードマスタコンボボックスリスト設定
    ''' </summary>
    ''' <param name="comboboxKind">コード種別</param>
    Private Sub SetCodeMasterComboboxList(ByVal comboboxKind As ComboboxKinds, ByRef dop As CodeDataMasterDataOperator, ByVal effectiveDate As String)

        ' A missing operator makes the method return without setting any list and without raising
        ' an error.
        If dop Is Nothing Then Return

        Try
            ' The effective date set here and the code id set by the Select below are the only
            ' conditions handed to GetCodeDataMasterData.
            Dim cdEntity As New CodeDataEntity With {
            .EffectiveDate = effectiveDate
        }

            ' 設定対象モジュール変数
            Dim targets As New List(Of ComboboxListTargets)

            ' コンボボックスリストコード種別による設定
            Select Case comboboxKind
                ' Each case picks one code id and one target control. DayOffTou and DayOffHen
                ' share a code id, so both combos get the same list. Only the Address0 and
                ' Address1 targets are created with IsInsertBlank True, which asks for a blank
                ' item.
                Case ComboboxKinds.Tousyo
                    cdEntity.CodeId = "ZZA01008"

                    targets.Add(New ComboboxListTargets(FirstOrChangeComboBoxEx, False, "", ""))
                Case ComboboxKinds.KingakuDispPlace
                    cdEntity.CodeId = "KJP01004"

                    targets.Add(New ComboboxListTargets(DispKuraiComboBoxEx, False, "", ""))
                Case ComboboxKinds.Hattyu
                    cdEntity.CodeId = "ZZA01009"

                    targets.Add(New ComboboxListTargets(HatKikanComboBoxEx, False, "", ""))
                Case ComboboxKinds.RecoveryMethod
                    cdEntity.CodeId = "KJA01003"

                    targets.Add(New ComboboxListTargets(HosyoComboBoxEx, False, "", ""))
                Case ComboboxKinds.Title
                    cdEntity.CodeId = "KJP01005"

                    targets.Add(New ComboboxListTargets(DaihyoKatagakiComboBoxEx, False, "", ""))
                Case ComboboxKinds.Honorific
                    cdEntity.CodeId = "KJP01006"

                    targets.Add(New ComboboxListTargets(KeisyoComboBoxEx, False, "", ""))
                Case ComboboxKinds.Address0
                    cdEntity.CodeId = "KJP01002"

                    targets.Add(New ComboboxListTargets(Atena0ComboBoxEx, True, "", ""))
                Case ComboboxKinds.Address1
                    cdEntity.CodeId = "KJP01001"

                    targets.Add(New ComboboxListTargets(Atena1ComboBoxEx, True, "", ""))
                ' ImageUp adds no target because its list goes into grid cells, handled in the
                ' second Select rather than through targets.
                Case ComboboxKinds.ImageUp
                    cdEntity.CodeId = "KJA01001"
                Case ComboboxKinds.DayOffTou
                    cdEntity.CodeId = "KJA01007"

                    targets.Add(New ComboboxListTargets(DayOffTouComboBoxEx, False, "", ""))
                Case ComboboxKinds.DayOffHen
                    cdEntity.CodeId = "KJA01007"

                    targets.Add(New ComboboxListTargets(DayOffHenComboBoxEx, False, "", ""))
                Case ComboboxKinds.TikuHosei
            End Select

            Dim data As DataTable = Nothing

            ' コードマスタ取得
            data = dop.GetCodeDataMasterData(cdEntity)

            ' An empty result leaves every control's existing list as it was.
            If data.Rows.Count > 0 Then
                ' コンボボックスリストコード種別によるリスト設定
                Select Case comboboxKind
                    Case ComboboxKinds.ImageUp
                        ' The grid must have a row 3 with at least ten cells, or the index throws.
                        ' Each cell gets its own copy of the table, so no two cells share a
                        ' DataTable instance.
                        For i = 0 To 9
                            Dim combo As New DataGridViewComboBoxCell()
                            combo.DataSource = data.Copy
                            combo.ValueMember = "code_key"
                            combo.DisplayMember = "name1"
                            combo.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                            ' With this flag the drop-down style shows only on the cell being
                            ' edited; other cells display plain text.
                            combo.DisplayStyleForCurrentCellOnly = True
                            KoukuDataGridViewEx.Rows(3).Cells(i) = combo
                        Next
                    Case Else
                        For Each trg As ComboboxListTargets In targets
                            ' A target with a first value or first display uses the overload that
                            ' prepends that item; otherwise the blank-item flag decides. Every
                            ' target built above passes empty strings, so each one takes the
                            ' second branch.
                            If Not trg.FirstValue.Equals(String.Empty) OrElse Not trg.FirstDisplay.Equals(String.Empty) Then
                                Call SetComboListItem(trg.TargetControl, data, trg.FirstValue, trg.FirstDisplay)
                            Else
                                Call SetComboListItem(trg.TargetControl, data, trg.IsInsertBlank)
                            End If
                        Next
                End Select
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' コンボボックスリスト設定(データテーブル)
    ''' </summary>
    ''' <param name="ctrl">コントロール</param>
    ''' <param name="data">データテーブル</param>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, ByVal data As DataTable, Optional ByVal insertBlankItem As Boolean = False)
        Try
            ' リスト設定要求
            ctrl.SetListItems(data, "code_key", "name1", insertBlankItem)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスリスト設定(データテーブル)
    ''' </summary>
    ''' <param name="ctrl">コントロール</param>
    ''' <param name="data">データテーブル</param>
    ''' <param name="firstListValue">先頭の項目の値</param>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, ByVal data As DataTable, ByVal firstListValue As String, ByVal firstListDisplay As String)
        Try
            ' リスト設定要求
            ctrl.SetListItems(data, "code_key", "name1", firstListValue, firstListDisplay)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' コードマスタデータの取得
    ''' </summary>
    Private Function GetCodeMasterDataList(ByVal dop As CodeDataMasterDataOperator,
                                       ByVal codeId As String,
                                       Optional codeKey As String = Nothing) As DataTable
        Dim ret As DataTable = Nothing
        ' Unlike SetCodeMasterComboboxList, this condition carries no effective date.
        Dim condition As New CodeDataEntity With {
            .CodeId = codeId
        }

        ' A null or empty codeKey leaves CodeKey unset, so the query is filtered by code id alone.
        If Not String.IsNullOrEmpty(codeKey) Then
            condition.CodeKey = codeKey
        End If

        Try
            ret = dop.GetCodeDataMasterData(condition)
        Catch ex As Exception
            ' Rethrows without logging, leaving logging to the caller.
            Throw ex
        End Try

        Return ret
    End Function
#End Region

    ''' <summary>
    ''' 業種コンボボックス作成
    ''' </summary>
    Private Sub SetWorkKindComboboxList(ByRef dop As DataOperator, ByVal effectiveDate As String)
        Try
            ' The division operator is built on the caller's DataOperator and disposed when the
            ' Using block ends.
            Using dao As New DivisionMasterDataOperator(dop)
                ' データ取得
                Dim data As DataTable = dao.GetDivisionMasterData("2", _initData.WorkKubun, effectiveDate, _initData.TypeNbr, "")

                If data.Rows.Count > 0 Then
                    ' This list goes into grid row 1. Area correction uses row 2 and image-up uses
                    ' row 3, always columns 0 to 9.
                    For i = 0 To 9
                        Dim combo As New DataGridViewComboBoxCell()
                        combo.DataSource = data.Copy
                        combo.ValueMember = "division_number"
                        combo.DisplayMember = "division_name"
                        combo.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                        combo.DisplayStyleForCurrentCellOnly = True
                        KoukuDataGridViewEx.Rows(1).Cells(i) = combo
                    Next
                End If

                ' Each cell received a copy, so the fetched table can be disposed here without
                ' emptying the cells.
                If Not data Is Nothing Then data.Dispose()
            End Using

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 表示端数コンボボックス作成
    ''' </summary>
    Private Sub SetHasuCombo()

        Try
            ' Fixed list with values 1 to 3.
            Dim items As New List(Of ComboBoxEx.ComboListItem) From {
            New ComboBoxEx.ComboListItem(1, "１工種"),
            New ComboBoxEx.ComboListItem(2, "２工種"),
            New ComboBoxEx.ComboListItem(3, "３工種")
            }

            TypeOfWorkComboBoxEx.SetListItems(items.ToArray)

            ' Work kubun "3" preselects 3; any other value, including an empty one, preselects 2.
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


    Private Sub SetImageUpCombo()

        Try
            Dim items As New List(Of ComboBoxEx.ComboListItem) From {
            New ComboBoxEx.ComboListItem(0, "イメージアップなし"),
            New ComboBoxEx.ComboListItem(1, "イメージアップ有")
            }

            ' Builds a table with the same code_key and name1 columns as the code master, so these
            ' cells bind the same way as the ImageUp code-master cells. Values are stored as the
            ' strings "0" and "1".
            Dim data As New DataTable
            data.Columns.Add("code_key")
            data.Columns.Add("name1")
            For Each listItem In items
                data.Rows.Add(CStr(listItem.Value), listItem.Text)
            Next
            For i = 0 To 9
                Dim combo As New DataGridViewComboBoxCell()
                ' Unlike the other grid fillers, all ten cells bind this one table instance rather
                ' than copies.
                combo.DataSource = data
                combo.ValueMember = "code_key"
                combo.DisplayMember = "name1"
                combo.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                combo.DisplayStyleForCurrentCellOnly = True
                KoukuDataGridViewEx.Rows(3).Cells(i) = combo
            Next

        Catch ex As Exception
            ' Rethrows without logging.
            Throw ex
        End Try

    End Sub

    Private Sub SetAreaCorrectionComboboxList(ByRef dop As DataOperator, ByVal effectiveDate As String)

        Try
            Using dao As New DivisionMasterDataOperator(dop)
                ' データ取得
                Dim data As DataTable = dao.GetDivisionMasterData("1", _initData.WorkKubun, effectiveDate, _initData.TypeNbr, "")

                If data.Rows.Count > 0 Then
                    For i = 0 To 9
                        Dim combo As New DataGridViewComboBoxCell()
                        combo.DataSource = data.Copy
                        combo.ValueMember = "division_number"
                        combo.DisplayMember = "division_name"
                        combo.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                        combo.DisplayStyleForCurrentCellOnly = True
                        KoukuDataGridViewEx.Rows(2).Cells(i) = combo
                    Next
                End If

                ' Safe to dispose because each cell holds its own copy.
                If Not data Is Nothing Then data.Dispose()
            End Using

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' 各種管理費率取得
    ''' </summary>
    Private Sub SetVariousManagementRate(ByVal construction As DataTable)
        Try
            ' A null or empty construction table leaves all rate boxes with their current text.
            If IsNull(construction) OrElse construction.Rows.Count = 0 Then Exit Sub
            Dim hatyustr As String = ""
            ' Only the first row's hatyu value is used, trimmed, as the lookup key for the rates.
            hatyustr = Parse.ToString(construction.Rows(0)("hatyu"), False).Trim
            Dim htRate As Hashtable = Nothing
            ' Opens its own code-master operator on DatabaseConnectionName and disposes it before
            ' any rate is applied to the screen.
            Using codedop As New CodeDataMasterDataOperator(DatabaseConnectionName)
                htRate = CommonDocumentPrint.GetVariousManagementRateData(codedop, hatyustr, _initData.ExpensesAppliedYears)
            End Using
            ' Nothing below runs when no rates are found, including the lump-sum handling.
            If Not IsNull(htRate) AndAlso htRate.Count > 0 Then
                ' Each rate is written only when its key is present, so a missing key leaves that
                ' box's previous text.
                If htRate.ContainsKey("KJP01009") Then CpcChokuTextBoxEx.Text = htRate("KJP01009").ToString   '直接
                If htRate.ContainsKey("KJP01010") Then CpcKasetuTextBoxEx.Text = htRate("KJP01010").ToString   '間接
                If htRate.ContainsKey("KJP01011") Then CpcGenbaTextBoxEx.Text = htRate("KJP01011").ToString   '現場管理費
                If htRate.ContainsKey("KJP01012") Then CpcIppanTextBoxEx.Text = htRate("KJP01012").ToString   '一般管理費
                ' The lump-sum box follows OtherIkkatuKeijyoTextBoxEx. Text that parses to a
                ' nonzero decimal sets 92, adds highlighting and shows a prompt. Empty text or
                ' zero resets it to 0. For example, "1500" gives 92 and "0" gives 0.
                If OtherIkkatuKeijyoTextBoxEx.Text.Length > 0 AndAlso Parse.ToDecimal(OtherIkkatuKeijyoTextBoxEx.Text, False) <> 0 Then
                    '任意一部料金がある場合
                    CpcLumpSumTextBoxEx.Text = "92"   'デフォルトで92
                    CpcLumpSumTextBoxEx.BackColor = Color.Pink
                    CpcLumpLabelEx.ForeColor = Color.Red
                    CpcLumpSumTextBoxEx.Text = "92"
                    CpcLumpLabelEx.Text = "一括計上価格がある場合は指名通知書等に記載の補正値を入力して下さい"
                Else
                    CpcLumpSumTextBoxEx.Text = "0"
                    ' Color.Empty returns the box to its default background.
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
        Dim ret As DataTable = Nothing
        ' The operator lives only for this call; the returned table outlives it and belongs to the
        ' caller.
        Using dop As New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                ret = dop.GetConstructionData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return ret
    End Function

    Private Function InputPrintInformation() As Boolean
        ' True means errors were found and shown; False means every check passed.
        Dim ret As Boolean = False
        Try
            ' Removes marks left by a previous attempt before checking again.
            ClearInputError()

            '必須項目チェック
            Dim errors As InputErrors = CheckRequired()
            ' Relation checks run only when the required fields pass, so the user sees either
            ' required-field errors or relation errors, never both at once.
            If errors.Count > 0 Then
                ret = True
                InputErrorScreen.Display(errors, Me, False)
            Else
                Call RelationCheck(errors)
                If errors.Count > 0 Then
                    ret = True
                    InputErrorScreen.Display(errors, Me, False)
                Else
                    ' With no errors, the error screen is closed, so a list left from an earlier
                    ' attempt disappears.
                    InputErrorScreen.Close()
                End If
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Adds to the caller's error collection. Each failing field gets a message and the Focus and
    ''' Mark flags.
    ''' </summary>
    Private Sub RelationCheck(ByRef inputerror As InputErrors)

        Try
            '単価比率                0.1以上9.999以下で小数点第1位まで入力可
            If CDbl(TankaRateTextBoxEx.Text) < 0.1 Or CDbl(TankaRateTextBoxEx.Text) > 9.999 Then
                inputerror.Add(TankaRateTextBoxEx.Name, TankaRateLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", "単価比率", "0.1以上9.999以下"))
                TankaRateTextBoxEx.InputErrorFlag = InputErrorFlags.Focus Or InputErrorFlags.Mark
            End If
            '経費計上表示        0.1以上9.999以下で小数点第1位まで入力可
            If CpcChokuTextBoxEx.Text > 100.0 Then
                inputerror.Add(CpcChokuTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcChokuTextBoxEx.InputErrorFlag = InputErrorFlags.Focus Or InputErrorFlags.Mark
            End If
            If CpcKasetuTextBoxEx.Text > 100.0 Then
                inputerror.Add(CpcKasetuTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcKasetuTextBoxEx.InputErrorFlag = InputErrorFlags.Focus Or InputErrorFlags.Mark
            End If
            If CpcGenbaTextBoxEx.Text > 100.0 Then
                inputerror.Add(CpcGenbaTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcGenbaTextBoxEx.InputErrorFlag = InputErrorFlags.Focus Or InputErrorFlags.Mark
            End If
            If CpcIppanTextBoxEx.Text > 100.0 Then
                inputerror.Add(CpcIppanTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcIppanTextBoxEx.InputErrorFlag = InputErrorFlags.Focus Or InputErrorFlags.Mark
            End If
            If CpcLumpSumTextBoxEx.Text > 100.0 Then
                inputerror.Add(CpcLumpSumTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcLumpSumTextBoxEx.InputErrorFlag = InputErrorFlags.Focus Or InputErrorFlags.Mark
            End If
            If CpcEconomyTextBoxEx.Text > 100.0 Then
                inputerror.Add(CpcEconomyTextBoxEx.Name, CheckPriceCorrectionLabelEx.Text, String.Format("{0}は{1}を入力して下さい。", CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                CpcEconomyTextBoxEx.InputErrorFlag = InputErrorFlags.Focus Or InputErrorFlags.Mark
            End If
            ' Walks rows 0 to 24 and columns 0 to 9, so the grid must have at least 25 rows and 10
            ' columns or the index throws.
            For Irow = 0 To 24
                For Icol = 0 To 9
                    Call IsNumeric(KoukuDataGridViewEx.Rows(Irow).Cells(Icol))
                Next
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

End Class
End Namespace
