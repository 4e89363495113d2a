' Prepares a document-print form from the DocumentPrintEntity it is given: the entity is cast into
' _initData, and then the window title, combo lists, inputs, construction figures and correction
' fields are filled from it in that order. Combo lists come from the code master and the division
' master, both filtered by April 1 of the expense year in _initData. Construction detail is read
' twice, with ChangeTableOfCommon first at 1 and then at 2, and the two tables feed the expense
' totals. Both print buttons parse the planned price into _YoteiKakaku the same way before
' printing. Most steps log a failure and rethrow it, but combo setup shows the error and lets
' setup go on.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeForm()
        ' Inputs are cleared before SetConstractionData, which reads _initData, so _initData must
        ' already hold the entity by this point.
        MyBase.InitializeForm()

        '入力関連クリア
        ClearInputItems()

        '工事データの設定
        SetConstractionData()
    End Sub

    ''' <summary>
    ''' 初期データの設定
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SettingInitializeData()
        ' When no initialization data was passed, _initData keeps its previous value, and the
        ' later reads of WorkKubun fail in SetConstractionData, where the error is logged and
        ' rethrown.
        If Me.InitializeData IsNot Nothing Then
            _initData = DirectCast(Me.InitializeData, DocumentPrintEntity)
        End If
    End Sub

    ''' <summary>
    ''' 各種コンポーネント設定
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SettingComponents()
    End Sub

    ''' <summary>
    ''' 閉じるボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 標準単価(予定)照会ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HyojyunButton_Click(sender As Object, e As EventArgs) Handles HyojyunButton.Click

        ' Empty input prints with a planned price of 0. Non-numeric text shows a message and
        ' does not print.
        If Not Me.YoteiKakakuTextBoxEx.Text.Equals(String.Empty) Then
            Try
                ' Trim runs before conversion, so " 1500 " becomes 1500. Text made only of spaces
                ' is not empty but trims to "", which CDec rejects, so the message is shown
                ' instead of printing with 0.
                Me._YoteiKakaku = CDec(Trim(Me.YoteiKakakuTextBoxEx.Text))
            Catch ex As InvalidCastException
                System.Windows.Forms.MessageBox.Show("予定価格は数値で入力して下さい")
                Exit Sub
            End Try
        Else
            Me._YoteiKakaku = 0
        End If

        ' _YoteiKakaku is form state that is set just before this call, so the print routine sees
        ' the price from this click.
        PrintStandardValue()
    End Sub
    ''' <summary>
    ''' 標調単価照会ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TyousaButton_Click(sender As Object, e As EventArgs) Handles TyousaButton.Click

        ' Empty input prints with a planned price of 0. Non-numeric text shows a message and
        ' does not print.
        If Not Me.YoteiKakakuTextBoxEx.Text.Equals(String.Empty) Then
            Try
                ' The same parse as the standard-price button is used; only the print routine
                ' called afterwards differs.
                Me._YoteiKakaku = CDec(Trim(Me.YoteiKakakuTextBoxEx.Text))
            Catch ex As InvalidCastException
                System.Windows.Forms.MessageBox.Show("予定価格は数値で入力して下さい")
                Exit Sub
            End Try
        Else
            Me._YoteiKakaku = 0
        End If
        PrintSurveyStandardPrice()
    End Sub


    ''' <summary>
    ''' checked changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub KojiRadioButtonEx_CheckedChanged(sender As Object, e As EventArgs) Handles KojiRadioButtonEx.CheckedChanged

    End Sub

    ''' <summary>
    ''' 工事データの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetConstractionData()

        Try
            ' WorkKubun goes through its string form to an Int32 and then to the WorkKbn enum, and
            ' the enum member's name is the key for the division name lookup.
            Dim kindedn As DocumentPrintDefinition.WorkKbn = CType(Int32.Parse(_initData.WorkKubun.ToString), DocumentPrintDefinition.WorkKbn)
            Dim kindName As String = EstimateDivisionNames.GetValue(kindedn.ToString)
            ' The form caption is used as a format string, so a "{0}" in the caption is replaced
            ' by the kind name; a caption without a placeholder stays unchanged.
            Me.Text = String.Format(Me.Text, kindName)

            'コンボボックスの設定
            SetComboBoxListItems()

            '入力関連クリア
            ClearInputItems()

            'データの表示
            DispConstractionData()
            ' DispOtherSetting runs after DispConstractionData and writes the four correction text
            ' boxes from the construction row, so any values set earlier in those boxes are
            ' overwritten here.
            DispOtherSetting()

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' 工事データの設定（回填含む）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispOtherSetting()

        ' Only the first row of the construction table is read; an empty table makes Rows(0)
        ' throw, which is logged and rethrown.
        Dim dtConst As DataTable
        Try
            '工事取得
            dtConst = GetConstractionData()

            '工事区分(A,Bの場合)
            If dtConst.Rows(0)("kouji_kbn") = "1" Then

                '共通仮設
                KyotuKasetuTouTextBoxEx.Text = Parse.ToString(dtConst.Rows(0)("kyo_hosei"), False)
                '画像UP
                ImageUpKeiTouTextBoxEx.Text = Parse.ToString(dtConst.Rows(0)("image_hosei"), False)
                '現場管理費
                GenbaKanriTouTextBoxEx.Text = Parse.ToString(dtConst.Rows(0)("gen_hosei"), False)
                '一般管理費
                IppanKanriTouTextBoxEx.Text = Parse.ToString(dtConst.Rows(0)("ipn_hosei"), False)

            Else '工事区分(C,Dの場合)

                '共通仮設
                KyotuKasetuTouTextBoxEx.Text = Parse.ToString(dtConst.Rows(0)("kyo_hosei2"), False)
                '画像UP
                ImageUpKeiTouTextBoxEx.Text = Parse.ToString(dtConst.Rows(0)("image_hosei2"), False)
                '現場管理費
                GenbaKanriTouTextBoxEx.Text = Parse.ToString(dtConst.Rows(0)("gen_hosei2"), False)
                '一般管理費
                IppanKanriTouTextBoxEx.Text = Parse.ToString(dtConst.Rows(0)("ipn_hosei2"), False)

            End If

            ' Only work kind 3 shows the rounding group and preselects KojiRadioButtonEx; kinds 1,
            ' 2 and 4 hide it, and any other value leaves its visibility unchanged.
            Select Case _initData.WorkKubun
                Case "1"
                    MarumeGroupBox.Visible = False
                Case "2"
                    MarumeGroupBox.Visible = False
                Case "3"
                    MarumeGroupBox.Visible = True
                    KojiRadioButtonEx.Checked = True
                Case "4"
                    MarumeGroupBox.Visible = False
            End Select

            ' The image-up group is visible only for work kind 4 and hidden for every other kind.
            If _initData.WorkKubun = 4 Then
                ImageUpGroupBox.Visible = True
            Else
                ImageUpGroupBox.Visible = False
            End If

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' コンボボックスの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetComboBoxListItems()

        Try
            ' The effective date is April 1 of the expense year, so a year of 2020 gives
            ' "2020/04/01". This one date filters all the combo queries below.
            Dim operatedDate As String = Me._initData.ExpensesAppliedYears.ToString + "/04/01"

            ' One code-master operator serves all seven calls and is disposed after the last one.
            Using dop As New CodeDataMasterDataOperator("local")

                ' Only these seven kinds are loaded.
                ' A kind whose Case adds no target still queries the master but fills no control.
                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Tousyo,
                                          dop, operatedDate)

                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.ImageUp,
                                          dop, operatedDate)

                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.AreaCorrect,
                                          dop, operatedDate)

                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.OrderOrgan,
                                          dop, operatedDate)

                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.RecoveryMethod,
                                          dop, operatedDate)

                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.DayOffTou,
                                          dop, operatedDate)

                SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.DayOffHen,
                                          dop, operatedDate)

            End Using

            ' Work kinds and area corrections are both loaded from the division master. Each
            ' helper builds its own DivisionMasterDataOperator around the operator passed in.
            Using dop As New DivisionMasterDataOperator("local")

                '工種
                SetWorkKindComboboxList(CType(dop, Tortalix.Standard.BaseClass.DataOperation.DataOperator),
                                        operatedDate)

                '地区補正
                SetAreaCorrectionComboboxList(CType(dop, Tortalix.Standard.BaseClass.DataOperation.DataOperator),
                                               operatedDate)

            End Using

        Catch ex As Exception
            ' Unlike the other setup steps, a failure here is shown to the user and not rethrown,
            ' so SetConstractionData goes on with whatever lists were filled.
            Logging.Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    ''' <summary>
    ''' コードマスターからコンボボックス一覧を取得
    ''' </summary>
    ''' <param name="comboboxKind">コンボボックスの種類</param>
    ''' <param name="dop">コードマスター操作クラス</param>
    ''' <param name="effectiveDate">有効日</param>
    ''' <remarks></remarks>
    Private Sub SetCodeMasterComboboxList(ByVal comboboxKind As DocumentPrintDefinition.ComboboxKinds,
                                          ByRef dop As CodeDataMasterDataOperator, effectiveDate As String)

        ' When no operator is passed, nothing is queried and no control is touched.
        If dop Is Nothing = False Then

            Try


                ' The criteria carry the shared effective date; each Case below adds the code ID
                ' and the control that receives the rows.
                Dim criteriaEntity As New Evdadex.Common.Entities.CodeDataEntity With {
                    .EffectiveDate = effectiveDate
                }
                Dim comboboxListTargets As New List(Of ComboboxListTargets)
                Select Case comboboxKind

                    ' Every target below is created with no blank row and empty first value and
                    ' display, so the loop further down always takes the branch that adds no blank
                    ' item.
                    Case DocumentPrintDefinition.ComboboxKinds.Tousyo
                        criteriaEntity.CodeId = "ZZA01008"
                        comboboxListTargets.Add(
                            New ComboboxListTargets(TosyoHenkoComboBoxEx, False, "", ""))

                    Case DocumentPrintDefinition.ComboboxKinds.ImageUp
                        criteriaEntity.CodeId = "KJA01001"
                        comboboxListTargets.Add(
                            New ComboboxListTargets(ImageUpComboBoxEx, False, "", ""))

                    Case DocumentPrintDefinition.ComboboxKinds.OrderOrgan
                        criteriaEntity.CodeId = "ZZA01009"
                        comboboxListTargets.Add(
                            New ComboboxListTargets(HatKikanComboBoxEx, False, "", ""))

                    Case DocumentPrintDefinition.ComboboxKinds.RecoveryMethod
                        criteriaEntity.CodeId = "KJA01003"
                        comboboxListTargets.Add(
                            New ComboboxListTargets(HosyoHohoComboBoxEx, False, "", ""))

                    ' The two day-off kinds query the same code ID, so DayOffTouComboBoxEx and
                    ' DayOffHenComboBoxEx receive the same entries.
                    Case DocumentPrintDefinition.ComboboxKinds.DayOffTou
                        criteriaEntity.CodeId = "KJA01007"
                        comboboxListTargets.Add(
                            New ComboboxListTargets(DayOffTouComboBoxEx, False, "", ""))

                    Case DocumentPrintDefinition.ComboboxKinds.DayOffHen
                        criteriaEntity.CodeId = "KJA01007"
                        comboboxListTargets.Add(
                            New ComboboxListTargets(DayOffHenComboBoxEx, False, "", ""))

                    Case DocumentPrintDefinition.ComboboxKinds.KingakuDispPlace

                    Case DocumentPrintDefinition.ComboboxKinds.AreaCorrect

                End Select

                Dim dt As DataTable = Nothing

                '変更情報の取得を行う
                dt = dop.GetCodeDataMasterData(criteriaEntity)

                ' When the query returns no rows, the target controls are not cleared and keep any
                ' items they already had.
                If dt.Rows.Count > 0 Then
                    For Each target As ComboboxListTargets In comboboxListTargets
                        ' A custom first entry is used when either its value or its display text
                        ' is non-empty; otherwise the blank-row flag decides the top of the list.
                        If target.FirstValue.Equals(String.Empty) = False OrElse target.FirstDisplay.Equals(String.Empty) = False Then
                            SetComboListItem(target.TargetControl, dt, target.FirstValue, target.FirstDisplay)
                        Else
                            SetComboListItem(target.TargetControl, dt, target.IsInsertBlank)
                        End If
                    Next
                End If

            Catch ex As Exception
                Logging.Logger.WriteError(ex)
                Throw ex
            End Try
        End If
    End Sub
    ''' <summary>
    ''' コンボボックスへの項目設定
    ''' </summary>
    ''' <param name="ctrl">コンボボックスコントロール</param>
    ''' <param name="data">データテーブル</param>
    ''' <param name="insertBlankItem">空白行の挿入を行うかの指定</param>
    ''' <remarks></remarks>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, ByVal data As DataTable, Optional ByVal insertBlankItem As Boolean = False)
        Try
            ' The list values come from code_key and the shown text from name1; the blank row is
            ' added only when insertBlankItem is True.
            ctrl.SetListItems(data, "code_key", "name1", insertBlankItem)
        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' コンボボックスへの項目設定
    ''' </summary>
    ''' <param name="ctrl">コンボボックスコントロール</param>
    ''' <param name="data">データテーブル</param>
    ''' <param name="firstListValue">リスト先頭の値</param>
    ''' <param name="firstListDisplay">リスト先頭の表示値</param>
    ''' <remarks></remarks>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, ByVal data As DataTable,
                                  ByVal firstListValue As String,
                                  ByVal firstListDisplay As String)
        Try
            ' This overload puts the given value and display pair at the top of the list, ahead of
            ' the code_key/name1 rows.
            ctrl.SetListItems(data, "code_key", "name1",
                              firstListValue, firstListDisplay)
        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' コンボボックスの項目設定
    ''' </summary>
    ''' <param name="dop">データ操作クラス</param>
    ''' <param name="effectiveDate">有効日</param>
    ''' <remarks></remarks>
    Private Sub SetWorkKindComboboxList(ByRef dop As Tortalix.Standard.BaseClass.DataOperation.DataOperator, ByVal effectiveDate As String)

        Try
            '一度クリア
            KojiSyuComboBoxEx.ClearItems()

            '事業部マスターから施工能力係数を取得し設定する。
            Using opDiv As New DivisionMasterDataOperator(dop)

                ' Work kinds are requested with division type "2", filtered by work kind,
                ' effective date and the entity's TypeNbr.
                Dim dt As DataTable = opDiv.GetDivisionMasterData("2", Me._initData.WorkKubun, effectiveDate, Me._initData.TypeNbr, "")

                ' Because the list was cleared first, an empty result leaves the work-kind combo
                ' with no items.
                If dt.Rows.Count > 0 Then
                    KojiSyuComboBoxEx.SetListItems(dt, "division_number", "division_name", False)
                End If

                If dt IsNot Nothing Then
                    dt.Dispose()
                End If
            End Using

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' コンボボックスの項目設定
    ''' </summary>
    ''' <param name="dop">データ操作クラス</param>
    ''' <param name="effectiveDate">有効日</param>
    ''' <remarks></remarks>
    Private Sub SetAreaCorrectionComboboxList(ByRef dop As Tortalix.Standard.BaseClass.DataOperation.DataOperator, ByVal effectiveDate As String)

        Try
            '一度クリア
            TikuHoseiComboBoxEx.ClearItems()

            '事業部マスターから施工能力係数を取得し設定する。
            Using opDiv As New DivisionMasterDataOperator(dop)

                ' Area corrections use division type "1" and pass no type number, so they depend
                ' only on work kind and date. If no rows return, the combo stays cleared.
                Dim dt As DataTable = opDiv.GetDivisionMasterData("1", Me._initData.WorkKubun, effectiveDate, "", "")

                If dt.Rows.Count > 0 Then
                    TikuHoseiComboBoxEx.SetListItems(dt, "division_number", "division_name", False)
                End If

                If dt IsNot Nothing Then
                    dt.Dispose()
                End If
            End Using

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' コードマスターからデータテーブルを取得します。
    ''' </summary>
    ''' <param name="dop">データオペレーター</param>
    ''' <param name="codeId">取得するコードマスターのID</param>
    ''' <param name="codeKey">取得するコードマスターのCodeKey</param>
    ''' <returns>作成したデータテーブル。コードマスターから値を取得できなかった場合は列情報を持たないデータテーブル。</returns>
    ''' <remarks></remarks>
    Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator,
                                           ByVal codeId As String,
                                           Optional ByVal codeKey As String = Nothing) As DataTable
        Dim dt As DataTable = Nothing

        ' Only the code ID goes into the criteria; unlike SetCodeMasterComboboxList, no effective
        ' date is set.
        Dim criteriaEntity As New Evdadex.Common.Entities.CodeDataEntity With {.CodeId = codeId}

        Try

            dt = dop.GetCodeDataMasterData(criteriaEntity)

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' 工事データの設定
    ''' 引数を受けとってデフォルト表示設定するように変更
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispConstractionData()

        Try
            ' Without initialization data, nothing is loaded and the construction fields keep
            ' their cleared state.
            If Me.InitializeData Is Nothing Then Exit Sub

            '工事データを取得
            If _initData.ConstructionNumber = "" Then
                ' A construction with no number shows "999" and skips all detail loading and
                ' expense totals below.
                KojiNbrTextBoxEx.Text = "999"
                Exit Sub
            End If

            '工事データを取得
            GetConstractionDataMain()
            '積算工事材料明細書データを取得
            Dim dt As DataTable
            ' The breakdown table is passed to SumDisposalCost together with each detail table,
            ' with 0 for the original data and 1 for the changed data.
            dt = ConstructionBreakdownData()

            '当初データ=1の場合
            _initData.ChangeTableOfCommon = 1
            ' ChangeTableOfCommon is set on the shared entity just before each GetDetailData call.
            ' Afterwards it is left at 2.
            Dim dtTou As DataTable = GetDetailData()
            SumDisposalCost(dtTou, dt, 0)

            '変更データ=2の場合
            _initData.ChangeTableOfCommon = 2
            ' The changed table drives CommonTemporaryCosts, while the original table alone feeds
            ' SetExpenseCategory.
            Dim dtHen As DataTable = GetDetailData()
            SumDisposalCost(dtHen, dt, 1)

            'データを集計して項目情報にセット
            SetExpenseCategory(dtTou)

            '一時集計の経費算出パターンが「加算」の場合は工種毎に入力できるようにする
            CommonTemporaryCosts(dtHen)

            ' A nonzero total in expense slot 9 fills the lump-sum box with "92", highlights it
            ' and asks the user for the correction value from the notice documents.
            If Me._Expense(9).TotalExpense <> 0 Then
                CpcLumpSumTextBoxEx.Text = "92"
                CpcLumpSumTextBoxEx.BackColor = System.Drawing.Color.Pink
                CpcLumpLabelEx.ForeColor = System.Drawing.Color.Red
                CpcLumpLabelEx.Text = "一括計上価格がある場合は指名通知書等に記載の補正値を入力して下さい"
            Else
                ' With no lump-sum amount, the box and its background are reset and the label text
                ' is emptied.
                CpcLumpSumTextBoxEx.Text = ""
                CpcLumpSumTextBoxEx.BackColor = System.Drawing.Color.Empty
                CpcLumpLabelEx.Text = String.Empty
            End If

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

End Class
End Namespace
