' Fills the form's combo boxes and grid rows 1 to 3 of KoukuDataGridViewEx from code and division
' master tables, loads the construction record into _initData and onto the screen, computes the
' latest award rate and two cost amounts, and checks the print input. Master lookups go through
' data operators that are either passed in and left to the caller, or opened and disposed in a
' Using block here. Grid rows 1, 2 and 3 each get one DataGridViewComboBoxCell per column 0–9.
' Both SetCodeMasterComboboxList for the ImageUp kind and SetImageUpCombo write row 3, so
' whichever runs later decides that row's list. Each catch block rethrows, most after logging
' through Logger, so failures reach the caller.
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Controls.Definition
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.Entities
Imports Evdadex.Common.Utilities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "コントロール項目"

#End Region

#Region "変数"


#End Region

#Region "非参照プロパティ"

#End Region

#Region "参照プロパティ"
    '落札率

    '落札金額1

#End Region

#Region "メソッド"

#Region "初期設定関連"

    ''' <summary>
    ''' コードマスタより取得したデータをコンボボックスに設定する
    ''' </summary>
    ''' <param name="dop">データオペレーター</param>
    ''' <param name="comboboxKind">区分</param>
    ''' <remarks>コードマスタより取得したデータをコンボボックスに設定する</remarks>
    Private Sub SetCodeMasterComboboxList(ByVal comboboxKind As DocumentPrintDefinition.ComboboxKinds, _
                                          ByRef dop As CodeDataMasterDataOperator, effectiveDate As String)
        ' A Nothing operator makes the call do nothing at all, and no control is touched.
        If dop IsNot Nothing Then
            Try
                Dim entity As New CodeDataEntity
                ' Collects the combo boxes that receive the fetched list; the ImageUp kind adds
                ' none because its list goes to grid cells instead.
                Dim insertBlankItemList As New List(Of ComboboxListTargets)
                entity.EffectiveDate = effectiveDate
                '帳票出力
                Select Case comboboxKind
                    Case DocumentPrintDefinition.ComboboxKinds.Tousyo ' 当初/変更 
                        entity.CodeId = "ZZA01008"
                        insertBlankItemList.Add(New ComboboxListTargets(Me.FirstOrChangeComboBoxEx))
                    Case DocumentPrintDefinition.ComboboxKinds.KingakuDispPlace ' 金額表示位置
                        entity.CodeId = "KJP01004"
                        insertBlankItemList.Add(New ComboboxListTargets(Me.DispKuraiComboBoxEx))
                    Case DocumentPrintDefinition.ComboboxKinds.Hattyu ' 発注区分
                        entity.CodeId = "ZZA01009"
                        insertBlankItemList.Add(New ComboboxListTargets(Me.HatKikanComboBoxEx))

                    Case DocumentPrintDefinition.ComboboxKinds.RecoveryMethod ' 様式
                        entity.CodeId = "KJA01003"
                        insertBlankItemList.Add(New ComboboxListTargets(Me.HosyoComboBoxEx))

                    Case DocumentPrintDefinition.ComboboxKinds.Title '敬称編集
                        entity.CodeId = "KJP01005"
                        insertBlankItemList.Add(New ComboboxListTargets(Me.DaihyoKatagakiComboBoxEx))
                    Case DocumentPrintDefinition.ComboboxKinds.Honorific '敬称編集(敬称)
                        entity.CodeId = "KJP01006"
                        insertBlankItemList.Add(New ComboboxListTargets(Me.KeisyoComboBoxEx))
                    Case DocumentPrintDefinition.ComboboxKinds.Address0 '宛名編集(住所0)
                        entity.CodeId = "KJP01002"
                        ' The two Address kinds build their target with a second constructor
                        ' argument of True; the other kinds use the one-argument form.
                        insertBlankItemList.Add(New ComboboxListTargets(Me.Atena0ComboBoxEx, True))
                    Case DocumentPrintDefinition.ComboboxKinds.Address1 '宛名編集(住所1)
                        entity.CodeId = "KJP01001"
                        insertBlankItemList.Add(New ComboboxListTargets(Me.Atena1ComboBoxEx, True))
                    Case DocumentPrintDefinition.ComboboxKinds.ImageUp 'イメージアップ
                        entity.CodeId = "KJA01001"
                    Case DocumentPrintDefinition.ComboboxKinds.DayOffTou
                        entity.CodeId = "KJA01007"
                        insertBlankItemList.Add(New ComboboxListTargets(Me.DayOffTouComboBoxEx))
                    Case DocumentPrintDefinition.ComboboxKinds.DayOffHen
                        entity.CodeId = "KJA01007"
                        insertBlankItemList.Add(New ComboboxListTargets(Me.DayOffHenComboBoxEx))
                    Case DocumentPrintDefinition.ComboboxKinds.TikuHosei
                End Select
                Dim dt As DataTable = Nothing
                dt = dop.GetCodeDataMasterData(entity)
                ' An empty result leaves every target control as it was, keeping any list it
                ' already had.
                If dt.Rows.Count > 0 Then
                    Select Case comboboxKind
                        Case DocumentPrintDefinition.ComboboxKinds.ImageUp
                            ' Each of the ten columns gets its own cell bound to its own copy of
                            ' the table, so no two cells share a DataTable instance; existing
                            ' cells in row 3 are replaced.
                            For i = 0 To 9
                                Dim uCell As New DataGridViewComboBoxCell
                                uCell.DataSource = dt.Copy()
                                uCell.ValueMember = "code_key"
                                uCell.DisplayMember = "name1"
                                uCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                                uCell.DisplayStyleForCurrentCellOnly = True
                                KoukuDataGridViewEx.Rows(3).Cells(i) = uCell
                            Next
                        Case Else
                            ' Chooses the overload: a non-empty first value or display text puts
                            ' that pair at the top of the list; when both are empty, IsInsertBlank
                            ' decides whether a blank row is added.
                            For Each targetInfo In insertBlankItemList
                                If Not targetInfo.FirstValue.Equals(String.Empty) OrElse _
                                            Not targetInfo.FirstDisplay.Equals(String.Empty) Then
                                    Call SetComboListItem(targetInfo.TargetControl, dt, targetInfo.FirstValue, targetInfo.FirstDisplay)
                                Else
                                    Call SetComboListItem(targetInfo.TargetControl, dt, targetInfo.IsInsertBlank)
                                End If
                            Next
                    End Select
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End If
    End Sub

    ''' <summary>
    ''' コンボボックスにアイテムを設定する
    ''' </summary>
    ''' <param name="ctrl">コントロール</param>
    ''' <param name="data">データソース</param>
    ''' <param name="insertBlankItem">空白行の挿入有無</param>
    ''' <remarks>コンボボックスにアイテムを設定するのラッパー関数</remarks>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, ByVal data As DataTable, Optional insertBlankItem As Boolean = False)
        Try
            ' The master's code_key column becomes the item value and name1 the displayed text,
            ' the same columns both overloads use.
            ctrl.SetListItems(data, "code_key", "name1", insertBlankItem)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' コンボボックスにアイテムを設定する
    ''' </summary>
    ''' <param name="ctrl">コントロール</param>
    ''' <param name="data">データソース</param>
    ''' <param name="firstListValue">空白行の値</param>
    ''' <param name="firstListDisplay">空白行の表示</param>
    ''' <remarks>コンボボックスにアイテムを設定するのラッパー関数</remarks>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, ByVal data As DataTable, _
                                 ByVal firstListValue As String, ByVal firstListDisplay As String)
        Try
            ' Same column mapping as the other overload, with the given value/display pair placed
            ' as the first item.
            ctrl.SetListItems(data, "code_key", "name1", firstListValue, firstListDisplay)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>コードマスタ一覧取得処理</summary>
    ''' <param name="dop">コード一覧マスタデータオペレーター</param>
    ''' <param name="codeId">コード区分</param>
    ''' <param name="codeKey">保持キー</param>
    ''' <returns>DataTable(コードマスタ一覧)</returns>
    Private Function GetCodeMasterDataList(ByVal dop As Evdadex.Common.DataOperators.CodeDataMasterDataOperator, _
                                           ByVal codeId As String, _
                                           Optional ByVal codeKey As String = Nothing) As DataTable
        Dim cdd As DataTable = Nothing

        Dim ent As New Evdadex.Common.Entities.CodeDataEntity
        ent.CodeId = codeId
        ' CodeKey is set only for a non-empty key, so Nothing or an empty string leaves it at the
        ' entity's default and the lookup goes by code ID alone.
        If (String.IsNullOrEmpty(codeKey) = False) Then
            ent.CodeKey = codeKey
        End If
        Try
            ' Rethrows without logging, unlike most methods here, so the caller must log if it
            ' needs to.
            cdd = dop.GetCodeDataMasterData(ent)
        Catch ex As Exception
            Throw ex
        End Try

        Return cdd
    End Function

    ''' <summary>
    ''' 工種関連のコンボボックスに表示する値を設定する
    ''' </summary>
    ''' <param name="dop">データオペレーター</param>
    ''' <remarks>工種をグリッドのコンボボックスに設定する</remarks>
    Private Sub SetWorkKindComboboxList(ByRef dop As DataOperation.DataOperator, effectiveDate As String)
        Try
            Using divDop As New DivisionMasterDataOperator(dop)
                ' Division type "2", with the work kubun and type number from _initData and the
                ' effective date, selects the work-kind list for grid row 1.
                Dim dt As DataTable = divDop.GetDivisionMasterData("2", _initData.WorkKubun, effectiveDate, _initData.TypeNbr)
                If dt.Rows.Count > 0 Then
                    For i = 0 To 9
                        Dim uCell As New DataGridViewComboBoxCell
                        uCell.DataSource = dt.Copy()
                        uCell.ValueMember = "division_number"
                        uCell.DisplayMember = "division_name"
                        uCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                        uCell.DisplayStyleForCurrentCellOnly = True
                        KoukuDataGridViewEx.Rows(1).Cells(i) = uCell
                    Next
                End If
                ' The fetched table can be disposed here because each cell holds its own copy made
                ' by dt.Copy.
                If dt IsNot Nothing Then dt.Dispose()
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 端数処理を表示する
    ''' </summary>
    Private Sub SetHasuCombo()
        ' Fixed items with values 1 to 3 for TypeOfWorkComboBoxEx; nothing is read from a master
        ' table.
        Try
            Dim listItems As New List(Of ComboBoxEx.ComboListItem)

            listItems.Add(New ComboBoxEx.ComboListItem(1, "１工種"))
            listItems.Add(New ComboBoxEx.ComboListItem(2, "２工種"))
            listItems.Add(New ComboBoxEx.ComboListItem(3, "３工種"))

            Me.TypeOfWorkComboBoxEx.SetListItems(listItems.ToArray)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' イメージアップを表示する
    ''' </summary>
    Private Sub SetImageUpCombo()

        Try
            Dim listItems As New List(Of ComboBoxEx.ComboListItem)

            listItems.Add(New ComboBoxEx.ComboListItem(0, "イメージアップなし"))
            listItems.Add(New ComboBoxEx.ComboListItem(1, "イメージアップ有"))

            ' The column names match the code_key/name1 pair used for the master lists, so these
            ' cells bind the same way as those set by SetCodeMasterComboboxList.
            Dim dt As New DataTable
            ' 列のない表には行を追加できないため、code_key/name1 の列を作って一行ずつ追加する
            dt.Columns.Add("code_key") : dt.Columns.Add("name1")
            ' Values are stored as strings through CStr, e.g. item 1 becomes code_key "1" with
            ' name1 "イメージアップ有".
            For Each item In listItems : dt.Rows.Add(CStr(item.Value), item.Text) : Next

            For i = 0 To 9
                Dim uCell As New DataGridViewComboBoxCell

                ' All ten cells share this single table, so it is not disposed here.
                uCell.DataSource = dt
                uCell.ValueMember = "code_key"
                uCell.DisplayMember = "name1"
                uCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                uCell.DisplayStyleForCurrentCellOnly = True
                KoukuDataGridViewEx.Rows(3).Cells(i) = uCell
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 地区補正(数値)項目に表示するデータを持つコンボボックスに表示する値を設定する
    ''' </summary>
    ''' <param name="dop">データオペレーター</param>
    Private Sub SetAreaCorrectionComboboxList(ByRef dop As DataOperation.DataOperator, effectiveDate As String)
        Try

            Using divDop As New DivisionMasterDataOperator(dop)

                ' Division type "1" selects the area-correction list, which goes to grid row 2.
                Dim dt As DataTable = divDop.GetDivisionMasterData("1", _initData.WorkKubun, effectiveDate, _initData.TypeNbr)      '地区固定
                If dt.Rows.Count > 0 Then
                    For i = 0 To 9
                        Dim uCell As New DataGridViewComboBoxCell
                        uCell.DataSource = dt.Copy()
                        uCell.ValueMember = "division_number"
                        uCell.DisplayMember = "division_name"
                        uCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                        uCell.DisplayStyleForCurrentCellOnly = True
                        KoukuDataGridViewEx.Rows(2).Cells(i) = uCell
                    Next
                End If
                If dt IsNot Nothing Then dt.Dispose()
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub


#End Region

#Region "データ取得関連"

    ''' <summary>
    ''' 対象の工事データをもとに各種管理費/一人当たり率/支給充当率を取得する
    ''' </summary>
    ''' <param name="construction">工事データテーブル</param>
    Private Sub SetVariousManagementRate(construction As DataTable)
        Try

            ' A missing or empty table returns at once, leaving the four rate text boxes
            ' unchanged.
            If IsNull(construction) OrElse construction.Rows.Count = 0 Then Exit Sub

            ' The first row's hatyu value, trimmed, is passed with _initData.ExpensesAppliedYears
            ' as the key for the rate lookup.
            Dim kouban As String = Parse.ToString(construction.Rows(0)("hatyu"), False).Trim

            '各種管理費/一人当たり率をセットする
            Dim dic As Hashtable = Nothing
            ' The operator is opened on the form's own connection and disposed before any text box
            ' is filled.
            Using dop = New CodeDataMasterDataOperator(Me.DatabaseConnectionName)
                dic = CommonDocumentPrint.GetVariousManagementRateData(dop, kouban, _initData.ExpensesAppliedYears)
            End Using
            ' Each rate is written only when its code ID is a key in the returned table, so an
            ' absent key keeps the text box's current value.
            If Not IsNull(dic) AndAlso dic.Count > 0 Then
                '直接工事費率(%)
                If dic.ContainsKey("KJP01009") Then CpcChokuTextBoxEx.Text = dic.Item("KJP01009").ToString
                '間接工事費率(%)
                If dic.ContainsKey("KJP01010") Then CpcKasetuTextBoxEx.Text = dic.Item("KJP01010").ToString
                '現場管理費率(%)
                If dic.ContainsKey("KJP01011") Then CpcGenbaTextBoxEx.Text = dic.Item("KJP01011").ToString
                '一般管理費等率(%)
                If dic.ContainsKey("KJP01012") Then CpcIppanTextBoxEx.Text = dic.Item("KJP01012").ToString
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 工事（Constraction)テーブルのデータを元に書式を設定する
    ''' </summary>
    Private Sub DispConstractionData()
        Try
            ' Without InitializeData no query is made and the form keeps its current contents.
            If InitializeData Is Nothing Then Exit Sub

            Dim constructionData As DataTable = GetconstructionData()

            If constructionData IsNot Nothing AndAlso constructionData.Rows.Count > 0 Then
                ' Copies five first-row columns into _initData before DisplayData runs. Later code
                ' that reads _initData therefore sees this record's hatyu, hotsummer_rate,
                ' hotsummer_rate2, ict_flag and ict_flag2 values.
                _initData.OrderOrgan = constructionData.Rows(0)("hatyu").ToString
                '夏季平均単価比率(当初)
                _initData.HotsummerRateFirst = constructionData.Rows(0)("hotsummer_rate").ToString
                '夏季平均単価比率(変更)
                _initData.HotsummerRateChange = constructionData.Rows(0)("hotsummer_rate2").ToString
                'ICT対象有無
                _initData.IctFlagFirst = constructionData.Rows(0)("ict_flag").ToString
                _initData.IctFlagChange = constructionData.Rows(0)("ict_flag2").ToString

                '取得したデータをフォームに表示する
                DisplayData(Me, constructionData)

                '落札率チェック
                Call RakusatuCheck(constructionData)

            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 工事(constraction)テーブルのデータ取得処理
    ''' </summary>
    ''' <returns>工事データテーブル（constraction)</returns>
    Private Function GetConstractionData() As DataTable
        Dim dt As DataTable = Nothing
        ' The operator is disposed when the Using block ends, even after a rethrow; the returned
        ' table belongs to the caller.
        Using dop = New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                dt = dop.GetConstructionData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' 落札率チェック
    ''' </summary>
    ''' <returns>True:正常 / False:異常</returns>
    Private Function RakusatuCheck(ByVal data As DataTable) As Boolean
        Try
            ' Only kouji_kbn "2" is processed; any other value leaves the rate text box,
            ' _rakusatuRate and _rakusatuKingaku1 untouched. Both amounts go through CDbl, so an
            ' empty or non-numeric value throws, and the exception is logged and rethrown.
            If data.Rows(0)("kouji_kbn").ToString = "2" Then
                If CDbl(data.Rows(0)("yotei_kingaku1").ToString) > 0 AndAlso CDbl(data.Rows(0)("rakusatu_kingaku1").ToString) > 0 Then
                    ' The rate is the award amount divided by the planned amount, e.g. 8,500,000 /
                    ' 10,000,000 = 0.85.
                    _rakusatuRate = CDbl(data.Rows(0)("rakusatu_kingaku1")) / CDbl(data.Rows(0)("yotei_kingaku1"))
                    ' Counts the characters after the decimal point with 1-based InStr. For
                    ' "0.123456789012" the length is 14 and the point is at 2, giving 12 > 10, so
                    ' Substring(0, 12) keeps "0.1234567890". The text is cut, not rounded, and
                    ' "0.85" is shown unchanged.
                    If _rakusatuRate.ToString.Length - InStr(_rakusatuRate.ToString, ".") > 10 Then
                        TyokkinRakusatuRitTextBoxEx.Text = CStr(_rakusatuRate).Substring(0, 10 + InStr(_rakusatuRate.ToString, "."))
                    Else
                        TyokkinRakusatuRitTextBoxEx.Text = CStr(_rakusatuRate)
                    End If
                Else
                    ' When either amount is zero or negative, the user is told to enter both
                    ' amounts on the breakdown screen and the displayed rate falls back to "1.0",
                    ' while _rakusatuRate keeps its previous value.
                    MessageBox.Show("直近落札率が不正です。工事内訳書登録画面で予定金額及び落札金額を入力してください。")
                    TyokkinRakusatuRitTextBoxEx.Text = "1.0"
                End If

                '落札金額1
                _rakusatuKingaku1 = CDec(CDbl(data.Rows(0)("rakusatu_kingaku1")))
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        ' Returns True whenever the method completes; failures surface as exceptions instead of
        ' False.
        Return True
    End Function

#End Region

#Region "計算処理"

    ''' <summary>
    ''' 総減額対象金額を計算する
    ''' </summary>
    ''' <param name="directConstructionCosts">直接工事費データ(外部データより取得したもの)</param>
    ''' <param name="workArea">対象データのの工事場所</param>
    Private Function CalcTotalReductionSupply(directConstructionCosts As Dic3(Of String, String, Decimal),
                                     ByVal workArea As String) As Decimal

        Dim workConstructionCosts As Decimal = 0

        Try
            ' Subtracts items "08" through "11" from item "00" for the given work area, e.g. 1,000
            ' − (100 + 50 + 30 + 20) = 800.
            workConstructionCosts = directConstructionCosts.Item(workArea, "00") - (directConstructionCosts.Item(workArea, "08") +
                                                                                        directConstructionCosts.Item(workArea, "09") +
                                                                                        directConstructionCosts.Item(workArea, "10") +
                                                                                        directConstructionCosts.Item(workArea, "11"))

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return workConstructionCosts

    End Function

    ''' <summary>
    ''' 一般管理費等分金額の値を計算する
    ''' </summary>
    ''' <param name="constructionCosts">直接工事費データ(外部データより取得したもの)</param>
    ''' <returns>一般管理費等分の値</returns>
    Private Function CalcGeneralManagementCostAmount(ByVal constructionCosts As Decimal, _
                                                     ByVal directConstructionCosts As Hashtable, _
                                                     ByVal commonTemporaryConstruction As Dic3(Of String, String, Decimal), _
                                                     ByVal targeForMoney As Decimal) As Decimal

        Dim generalManagevalue As Decimal = 0
        Try
            ' Computes constructionCosts − D2 − D6 + D8 − E/6 + E/8 − F/2 − F/6 + F/8 +
            ' targeForMoney. For example, 1000 − 100 − 50 + 20 − 10 + 5 − 30 − 15 + 8 + 40 = 868.
            ' The D values come from a Hashtable as Objects, so that part of the arithmetic is
            ' late-bound.
            generalManagevalue = constructionCosts - directConstructionCosts("D2") - directConstructionCosts("D6") +
                                directConstructionCosts("D8") + (-commonTemporaryConstruction.Item("E", "6") +
                                    commonTemporaryConstruction.Item("E", "8")) + (-commonTemporaryConstruction.Item("F", "2") -
                                        commonTemporaryConstruction.Item("F", "6") + commonTemporaryConstruction.Item("F", "8")) +
                                            targeForMoney
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return generalManagevalue

    End Function

#End Region

#Region "入力精査関連"

    ''' <summary>
    ''' 印刷情報入力の入力チェック処理
    ''' </summary>
    ''' <returns>True:エラーあり / False:エラーなし</returns>
    Private Function InputPrintInformation() As Boolean
        Dim isError As Boolean = False
        Try
            ' Clears earlier error flags first, so only this run's problems are shown.
            Call ClearInputError()
            'Startアプリ共通定義仕様書(Controls)_入力規則.xlsx
            Dim inputerror As InputErrors = CheckRequired()
            ' Relation checks run only after every required field passes. A field that fails both
            ' checks is reported only as missing, and the CDbl conversions in RelationCheck depend
            ' on the fields having values.
            If inputerror.Count > 0 Then
                isError = True
                InputErrorScreen.Display(inputerror, Me, False)
            Else
                Call RelationCheck(inputerror)
                '入力チェック
                If inputerror.Count > 0 Then
                    isError = True
                    InputErrorScreen.Display(inputerror, Me, False)
                Else
                    ' Closes any error screen left open by an earlier failed check once the input
                    ' passes.
                    InputErrorScreen.Close()
                End If
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        ' The meaning is inverted: True means errors were found.
        Return isError
    End Function

    ''' <summary>
    ''' 関連項目チェック
    ''' </summary>
    Private Sub RelationCheck(ByRef inputerror As InputErrors)
        Try
            '単価比率
            If CDbl(TankaRateTextBoxEx.Text) < 0.1 Or CDbl(TankaRateTextBoxEx.Text) > 9.999 Then
                Call inputerror.Add(Me.TankaRateTextBoxEx.Name, _
                TankaRateLabelEx.Text, _
                String.Format("{0}は{1}を入力して下さい。", "単価比率", "0.1以上9.999以下"))
                Me.TankaRateTextBoxEx.InputErrorFlag = InputErrorFlags.Err
            End If

            'チェック・スライド・補正項目
            If CDbl(Me.CpcChokuTextBoxEx.Text) > 100 Then
                Call inputerror.Add(Me.CpcChokuTextBoxEx.Name, _
                Me.CheckPriceCorrectionLabelEx.Text, _
                String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                Me.CpcChokuTextBoxEx.InputErrorFlag = InputErrorFlags.Err
            End If
            If CDbl(Me.CpcKasetuTextBoxEx.Text) > 100 Then
                Call inputerror.Add(Me.CpcKasetuTextBoxEx.Name, _
                Me.CheckPriceCorrectionLabelEx.Text, _
                String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                Me.CpcKasetuTextBoxEx.InputErrorFlag = InputErrorFlags.Err
            End If
            If CDbl(Me.CpcGenbaTextBoxEx.Text) > 100 Then
                Call inputerror.Add(Me.CpcGenbaTextBoxEx.Name, _
                Me.CheckPriceCorrectionLabelEx.Text, _
                String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                Me.CpcGenbaTextBoxEx.InputErrorFlag = InputErrorFlags.Err
            End If
            If CDbl(Me.CpcIppanTextBoxEx.Text) > 100 Then
                Call inputerror.Add(Me.CpcIppanTextBoxEx.Name, _
                Me.CheckPriceCorrectionLabelEx.Text, _
                String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                Me.CpcIppanTextBoxEx.InputErrorFlag = InputErrorFlags.Err
            End If
            If CDbl(Me.CpcLumpSumTextBoxEx.Text) > 100 Then
                Call inputerror.Add(Me.CpcLumpSumTextBoxEx.Name, _
                Me.CheckPriceCorrectionLabelEx.Text, _
                String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                Me.CpcLumpSumTextBoxEx.InputErrorFlag = InputErrorFlags.Err
            End If
            If CDbl(Me.CpcEconomyTextBoxEx.Text) > 100 Then
                Call inputerror.Add(Me.CpcEconomyTextBoxEx.Name, _
                Me.CheckPriceCorrectionLabelEx.Text, _
                String.Format("{0}は{1}を入力して下さい。", Me.CheckPriceCorrectionLabelEx.Text, "0.1以上9.999以下"))
                Me.CpcEconomyTextBoxEx.InputErrorFlag = InputErrorFlags.Err
            End If

            '工種項目
            For row = 0 To 24
                For col = 0 To 9
                    IsNumeric(KoukuDataGridViewEx.Rows(row).Cells(col))
                Next
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

#End Region

End Class
End Namespace
