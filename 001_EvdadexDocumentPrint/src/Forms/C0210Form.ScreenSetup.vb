' Sets up a document-print settings form when it opens. It titles the window from the work
' division, fills the combo boxes from the code master and division master, applies defaults for
' each work division to the controls, and then loads construction and detail data.
' InitializeLocalForm fixes the order: the combos are filled before DispOtherSetting selects items
' in them, and construction data is loaded last. Several steps set the shared
' _initData.ChangeTableOfCommon to 1 or 2 just before calling GetDetailData, so each result
' depends on the value set immediately before it. Helper failures are logged and rethrown, and the
' top-level methods log them and show them on ExceptionScreen.
Imports System.Globalization
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.Definition
Imports Evdadex.Common.Entities
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Initialize"

    ''' <summary>
    ''' Runs every setup step in a fixed order. The trader-name checkbox is checked here, but
    ''' DispOtherSetting later unchecks it, so the form opens with it unchecked.
    ''' </summary>
    Private Sub InitializeLocalForm()

        Try
            ' 帳票タイトルを設定
            Dim enumWork As WorkKbn = CType(Integer.Parse(_initData.WorkKubun.ToString()), WorkKbn)
            ' WorkKubun is turned into text, parsed to Integer and cast to WorkKbn, and the enum
            ' member's name is the key looked up in EstimateDivisionNames. A non-numeric WorkKubun
            ' makes Integer.Parse throw, and the Catch below handles it. Me.Text is then used as a
            ' format string, so the designer text must hold a {0} placeholder for the division
            ' name to appear.
            Dim strWorkKbnJpn As String = EstimateDivisionNames.GetValue(enumWork.ToString())
            '"（{0}）"の{0}部分に工事区分名がセットされる
            Me.Text = String.Format(Me.Text, strWorkKbnJpn)

            '取引先出力チェックボックスをONにする
            OutputTraderNameCheckBoxEx.Checked = True

            '画面情報セット
            SettingAtenaData()

            'コンボボックス作成
            SetComboBoxListItems()

            '入力項目クリア
            ClearInputItems()

            ' Must follow SetComboBoxListItems, because it sets SelectedIndex on
            ' KosyuSuComboBoxEx, and indexes 0 and 1 exist only after SetHasuCombo has added its
            ' three items.
            DispOtherSetting()

            ' Loads construction and detail data after all controls have their defaults.
            DispConstractionData()

        Catch ex As Exception
            ' Failures are logged and displayed but not rethrown, so the form still opens with
            ' whatever the earlier steps had set.
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try

    End Sub

#End Region

#Region "その他の設定初期表示"

    ''' <summary>
    ''' Applies the default options for each work division. Exceptions are logged and rethrown to
    ''' InitializeLocalForm, which displays them.
    ''' </summary>
    Private Sub DispOtherSetting()

        Try

            ' Reads the hatyu column of the first construction row. An empty table makes Rows(0)
            ' throw, and an empty string makes the Substring calls below throw.
            Dim strHatyu As String = GetConstractionData().Rows(0)("hatyu")

            ' GetDetailData is called right after this assignment, so its result depends on the
            ' value 1 set here.
            _initData.ChangeTableOfCommon = 1

            '明細データ
            Dim dsGetDetailData = GetDetailData()

            'ラジオボタン
            AllRadioButtonEx.Checked = True
            HalfRadioButtonEx.Checked = False
            ImageUpGroupBox.Visible = False

            ' Worked case: with WorkKubun 3 the fraction checkbox is shown and checked, and
            ' KosyuSuComboBoxEx gets index 1, which holds value 3 in SetHasuCombo's order 2, 3, 1.
            ' With 4 the checkbox is hidden, ImageUpGroupBox is shown and HalfRadioButtonEx is
            ' checked. Any other value leaves the checkbox and the combo as they were.
            Select Case _initData.WorkKubun
                Case 1

                    HasuCheckBoxEx1.Visible = False
                    HasuCheckBoxEx1.Checked = False

                    KosyuSuComboBoxEx.SelectedIndex = 0
                    ' Both the index and the value are set. Index 0 holds value 2 in the list that
                    ' SetHasuCombo builds, so the two agree.
                    KosyuSuComboBoxEx.SelectedValue = "2"
                Case 2
                    HasuCheckBoxEx1.Visible = True
                    HasuCheckBoxEx1.Checked = True

                    KosyuSuComboBoxEx.SelectedIndex = 0
                    KosyuSuComboBoxEx.SelectedValue = "2"

                    If strHatyu.Substring(0, 1) = 1 Then
                    End If
                Case 3
                    HasuCheckBoxEx1.Visible = True
                    HasuCheckBoxEx1.Checked = True

                    KosyuSuComboBoxEx.SelectedIndex = 1
                    KosyuSuComboBoxEx.SelectedValue = "3"

                    If strHatyu.Substring(0, 1) = 1 Then
                    End If
                Case 4
                    HasuCheckBoxEx1.Visible = False
                    HasuCheckBoxEx1.Checked = False
                    ImageUpGroupBox.Visible = True

                    KosyuSuComboBoxEx.SelectedIndex = 0
                    KosyuSuComboBoxEx.SelectedValue = "2"

                    HalfRadioButtonEx.Checked = True
            End Select

            KojiMarumeRadioButtonEx.Checked = True

            OutputTraderNameCheckBoxEx.Checked = False

            ' CustomFormat is rebuilt only in the ValueChanged handler, so it is called directly
            ' here to format the picker's starting value.
            Call DateTimePicker1_ValueChanged(DateTimePickerEx1, New EventArgs)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

#Region "コンボボックス作成"

    ''' <summary>
    ''' Every code-master query uses an effective date built as the ExpensesAppliedYears year
    ''' followed by "/04/01". The result is the first day of April of that year, as text.
    ''' </summary>
    Private Sub SetComboBoxListItems()

        Try
            Dim effectiveDate As String = _initData.ExpensesAppliedYears.ToString + "/04/01"

            ' One operator serves all the code-master queries below and is disposed when the Using
            ' block ends.
            Using dop As New CodeDataMasterDataOperator(DatabaseConnectionName)

                '「杭か層のいずれかに○つ」って書いてあった。これは設計の間違いなのか？
                '杭か層のいずれかにOつ
                SetCodeMasterComboboxList(ComboboxKinds.Tousyo, dop, effectiveDate)
                '表示単位
                SetCodeMasterComboboxList(ComboboxKinds.KingakuDispPlace, dop, effectiveDate)
                '画像アップ
                SetCodeMasterComboboxList(ComboboxKinds.ImageUp, dop, effectiveDate)
                '発注機関
                SetCodeMasterComboboxList(ComboboxKinds.OrderOrgan, dop, effectiveDate)
                '保証方法
                SetCodeMasterComboboxList(ComboboxKinds.RecoveryMethod, dop, effectiveDate)
                '代表方額
                SetCodeMasterComboboxList(ComboboxKinds.Title, dop, effectiveDate)
                '敬称
                SetCodeMasterComboboxList(ComboboxKinds.Honorific, dop, effectiveDate)
                '宛先0
                SetCodeMasterComboboxList(ComboboxKinds.Address0, dop, effectiveDate)

                SetComboAtena("0")
                SetComboAtena("1")

                '保証方法
                SetCodeMasterComboboxList(ComboboxKinds.DayOffTou, dop, effectiveDate)
                '値引方法
                SetCodeMasterComboboxList(ComboboxKinds.DayOffHen, dop, effectiveDate)

            End Using

            ' This operator is passed as a DataOperator to two helpers, and each helper wraps it
            ' in its own DivisionMasterDataOperator.
            Using dop As New DivisionMasterDataOperator(DatabaseConnectionName)
                '区分マスター　'0201/0401工事種別（段抜き）
                SetWorkKindComboboxList(dop, effectiveDate)
                '区分マスター　地区補正率
                SetAreaCorrectionComboboxList(dop, effectiveDate)
            End Using

            '○工種
            Call SetHasuCombo()

            '工種の単位
            Call SetKousyuLevelCombo()

        Catch ex As Exception
            ' Errors here are displayed and not rethrown, so InitializeLocalForm carries on to
            ' ClearInputItems even when some combos stayed empty.
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try

    End Sub

#End Region

#Region "DaoからCombo用データ取得/コントロールに追加"

    ''' <summary>
    ''' DaoからCombo用データ取得/コントロールに追加
    ''' </summary>
    ''' <param name="comboboxKind"></param>
    ''' <remarks></remarks>
    Private Sub SetCodeMasterComboboxList(comboboxKind As ComboboxKinds, ByRef dop As CodeDataMasterDataOperator, effectiveDate As String)

        ' A missing operator makes the method return quietly, leaving the target combo unfilled.
        If dop Is Nothing Then
            Return
        End If

        Try
            '取得用パラメータEntity
            Dim paramEntity As New CodeDataEntity With {
                .EffectiveDate = effectiveDate
            }
            Dim listTargets As New List(Of ComboboxListTargets)
            ' Each kind sets one code id and one target combo. A kind not listed here leaves
            ' CodeId unset and the target list empty, so the query still runs but nothing is
            ' filled. DayOffTou and DayOffHen use the same code id, so their two combos get the
            ' same items from separate queries.
            Select Case comboboxKind
                    '統書
                Case ComboboxKinds.Tousyo
                    paramEntity.CodeId = "ZZA01008"
                    listTargets.Add(New ComboboxListTargets(TosyoHenkoComboBoxEx, False, "", ""))
                    '表示単位
                Case ComboboxKinds.KingakuDispPlace
                    paramEntity.CodeId = "KJP01004"
                    listTargets.Add(New ComboboxListTargets(HyoujiLevelComboBoxEx, False, "", ""))
                    '画像アップ
                Case ComboboxKinds.ImageUp
                    paramEntity.CodeId = "KJA01001"
                    listTargets.Add(New ComboboxListTargets(ImageUpComboBoxEx, False, "", ""))
                    '発注機関
                Case ComboboxKinds.OrderOrgan
                    paramEntity.CodeId = "ZZA01009"
                    listTargets.Add(New ComboboxListTargets(HatKikanComboBoxEx, False, "", ""))
                    '保証方法
                Case ComboboxKinds.RecoveryMethod
                    paramEntity.CodeId = "KJA01003"
                    listTargets.Add(New ComboboxListTargets(HosyoHohoComboBoxEx, False, "", ""))
                    '代表方額
                Case ComboboxKinds.Title
                    paramEntity.CodeId = "KJP01005"
                    listTargets.Add(New ComboboxListTargets(DaihyoKatagakiComboBoxEx, False, "", ""))
                    '敬称
                Case ComboboxKinds.Honorific
                    paramEntity.CodeId = "KJP01006"
                    listTargets.Add(New ComboboxListTargets(KeisyoComboBoxEx, False, "", ""))
                    '宛先0
                Case ComboboxKinds.Address0
                    paramEntity.CodeId = "KJP01002"
                    ' The two address combos are the only targets built with IsInsertBlank True,
                    ' so they are the only ones that get a leading blank item.
                    listTargets.Add(New ComboboxListTargets(Atena0ComboBoxEx, True, "", ""))
                    '宛先1
                Case ComboboxKinds.Address1
                    paramEntity.CodeId = "KJP01001"
                    listTargets.Add(New ComboboxListTargets(Atena1ComboBoxEx, True, "", ""))

                    '休日numが100以上

                    '統書・直届
                Case ComboboxKinds.DayOffTou
                    paramEntity.CodeId = "KJA01007"
                    listTargets.Add(New ComboboxListTargets(DayOffTouComboBoxEx, False, "", ""))
                    '統書・直届
                Case ComboboxKinds.DayOffHen
                    paramEntity.CodeId = "KJA01007"
                    listTargets.Add(New ComboboxListTargets(DayOffHenComboBoxEx, False, "", ""))
            End Select

            Dim dt As DataTable = Nothing

            ' The query filters by the chosen CodeId and the effective date. When it returns no
            ' rows, every target combo is left untouched.
            dt = dop.GetCodeDataMasterData(paramEntity)
            'Comboのアイテムセット
            If 0 < dt.Rows.Count Then
                For Each t As ComboboxListTargets In listTargets
                    ' Every target built above passes empty FirstValue and FirstDisplay, so this
                    ' method always takes the blank-item overload. The first-item overload runs
                    ' only when one of those two strings is non-empty.
                    If Not t.FirstValue.Equals(String.Empty) OrElse Not t.FirstDisplay.Equals(String.Empty) Then
                        SetComboListItem(t.TargetControl, dt, t.FirstValue, t.FirstDisplay)
                    Else
                        SetComboListItem(t.TargetControl, dt, t.IsInsertBlank)
                    End If

                Next

            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' ComboBoxに指定されたDataTableのデータを
    ''' ValueMember = CodeKey DisplayMember = Name1で追加
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <param name="data"></param>
    ''' <param name="insertBlankItem"></param>
    ''' <remarks></remarks>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, data As DataTable, Optional insertBlankItem As Boolean = False)

        ' Binds the combo with code_key as the value and name1 as the display text. The flag
        ' decides whether a blank item comes first.
        Try
            ' Comboのアイテムセット
            ' 空白でいい項目（value=String.Empty DispKey=String.Empty 0）を追加
            ctrl.SetListItems(data, "code_key", "name1", insertBlankItem)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same code_key and name1 binding, but puts a caller-supplied value and display text
    ''' first instead of a blank.
    ''' </summary>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, data As DataTable, firstListValue As String, firstListDisplay As String)
        Try
            'Comboのアイテムセット
            '空白でいい項目（value=0 DispKey=Nothing -999表示）を追加
            ctrl.SetListItems(data, "code_key", "name1", firstListValue, firstListDisplay)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 工事種別
    ''' </summary>
    ''' <param name="dop"></param>
    ''' <remarks></remarks>
    Private Sub SetWorkKindComboboxList(ByRef dop As DataOperator, effectiveDate As String)
        ' Clears the combo first, so a repeated call replaces the items instead of appending.
        ' Division kind "2" is filtered by WorkKubun, the effective date and TypeNbr. An empty
        ' result leaves the combo empty.
        Try
            ' いったんクリア
            KosyuComboBoxEx.ClearItems()

            Using dopDiv As New DivisionMasterDataOperator(dop)
                Dim dt As DataTable = dopDiv.GetDivisionMasterData("2", _initData.WorkKubun, effectiveDate, _initData.TypeNbr, "")
                If 0 < dt.Rows.Count Then
                    KosyuComboBoxEx.SetListItems(dt, "division_number", "division_name", False)
                End If
                If dt IsNot Nothing Then
                    dt.Dispose()
                    dt = Nothing
                End If
            End Using

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 地区補正率
    ''' </summary>
    ''' <param name="dop"></param>
    ''' <remarks></remarks>
    Private Sub SetAreaCorrectionComboboxList(ByRef dop As DataOperator, effectiveDate As String)
        ' Follows the same clear-then-fill pattern for division kind "1". It filters only by
        ' WorkKubun and the effective date, with no type number.
        Try
            ' いったんクリア
            TikuHoseiComboBoxEx.ClearItems()

            Using dopDiv As New DivisionMasterDataOperator(dop)
                '地区補正率
                Dim dt As DataTable = dopDiv.GetDivisionMasterData("1", _initData.WorkKubun, effectiveDate, "", "")
                If 0 < dt.Rows.Count Then
                    TikuHoseiComboBoxEx.SetListItems(dt, "division_number", "division_name", False)
                End If
                If dt IsNot Nothing Then
                    dt.Dispose()
                    dt = Nothing
                End If
            End Using

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' 帳票用コードマスター（Tbl:CodeMaster）よりデータ取得
    ''' </summary>
    ''' <param name="dop"></param>
    ''' <param name="codeId"></param>
    ''' <param name="codeKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator, codeId As String, Optional codeKey As String = Nothing) As DataTable

        ' Unlike SetCodeMasterComboboxList, it sets only CodeId and no EffectiveDate, so the query
        ' is not limited to a fiscal year.
        Dim dt As DataTable = Nothing
        Dim paramEntity As New CodeDataEntity With {
            .CodeId = codeId
        }

        Try
            dt = dop.GetCodeDataMasterData(paramEntity)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return dt

    End Function

#End Region

#Region "○工種の選択値作成"

    Private Sub SetHasuCombo()

        Try

            ' 選択値（A,B,・・），（表示値, 文言）
            Dim list As New List(Of ComboBoxEx.ComboListItem)

            ' The items are added in the order 2, 3, 1, so index 0 is value 2, index 1 is value 3
            ' and index 2 is value 1. DispOtherSetting depends on this order when it sets
            ' SelectedIndex.
            list.Add(New ComboBoxEx.ComboListItem(2, "２工種"))
            list.Add(New ComboBoxEx.ComboListItem(3, "３工種"))
            list.Add(New ComboBoxEx.ComboListItem(1, "１工種"))

            KosyuSuComboBoxEx.SetListItems(Of ComboBoxEx.ComboListItem)(list.ToArray())

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub


#End Region

#Region "工事計作成"

    Private Sub SetKousyuLevelCombo()

        Try
            ' 選択値（A,B,・・），（表示値, 文言）
            Dim list As New List(Of ComboBoxEx.ComboListItem)

            ' Values 0, 1 and 2 pair with display units of 1 yen, 100 yen and 1000 yen.
            list.Add(New ComboBoxEx.ComboListItem(0, "１円"))
            list.Add(New ComboBoxEx.ComboListItem(1, "１００円"))
            list.Add(New ComboBoxEx.ComboListItem(2, "１０００円"))


            KosyuLevelComboBoxEx.SetListItems(Of ComboBoxEx.ComboListItem)(list.ToArray())

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

#End Region

#Region "独自メソッド"

    ''' <summary>
    ''' Formats the picker in the Japanese era calendar. "gg yy" produces the era name and the
    ''' two-digit era year, and this text becomes literal text inside CustomFormat. The appended
    ''' 年MM月dd日 part lets the picker fill in the month and day itself. Because the era text is
    ''' fixed, it must be rebuilt on every value change.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePickerEx1.ValueChanged

        Try

            Dim stmCalendar As New System.Globalization.JapaneseCalendar()

            Dim stmCultureInfo As New System.Globalization.CultureInfo("ja-JP")

            stmCultureInfo.DateTimeFormat.Calendar = stmCalendar

            DateTimePickerEx1.CustomFormat = DateTimePickerEx1.Value.ToString("gg yy", stmCultureInfo) + "年MM月dd日 "

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Loads construction data. If the InitializeData property is Nothing, it returns at once. An
    ''' empty ConstructionNumber puts "999" in the number box and skips all loading. GetKousyuData
    ''' runs in both cases.
    ''' </summary>
    Private Sub DispConstractionData()

        Try

            If InitializeData Is Nothing Then
                Return
            End If
            If _initData.ConstructionNumber = "" Then
                KojiNbrTextBoxEx.Text = "999"
            Else
                '工事一覧情報取得
                Call GetConstructionlist()
                '工事情報
                Call GetConstractionDataMain()
                'ユーザーマスタ（0102/0701）メール送信用のデータ取得
                Call GetUserMasterDataMail()

                '工事内訳
                Dim dsGetConstructionBreakdown As DataTable = ConstructionBreakdownData()
                ' The first detail pass uses ChangeTableOfCommon 1. Its rows fill the detail
                ' settings and go to SumDisposalCost with final argument 0.
                _initData.ChangeTableOfCommon = 1
                '明細データ
                Dim dsGetDetailData = GetDetailData()
                '設定
                Call SetDetailData(dsGetDetailData)
                '廃棄物単価詳細
                Call SumDisposalCost(dsGetDetailData, dsGetConstructionBreakdown, 0)

                ' The second pass switches the flag to 2 and reads the details again. These rows
                ' go to SumDisposalCost with final argument 1. The flag stays at 2 after this
                ' method returns.
                _initData.ChangeTableOfCommon = 2
                Dim dtGetDetailData2 As DataTable = GetDetailData()
                'REVO合算内訳書
                Call SumDisposalCost(dtGetDetailData2, dsGetConstructionBreakdown, 1)

                ' SetExpenseCategory takes the first-pass rows and CommonTemporaryCosts takes the
                ' second-pass rows, even though the flag is already 2 by this point.
                Call SetExpenseCategory(dsGetDetailData)
                Call CommonTemporaryCosts(dtGetDetailData2)
            End If

            '工種取得
            Call GetKousyuData(_initData.WorkKubun, _initData.TypeNbr)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    '内訳書から続けて表示した時
    Private Sub DispConstractionData2()
        ' Repeats the two-pass pattern, with flag 1 and then flag 2, for SumDisposalCost2 without
        ' any construction breakdown data. The flag is left at 2 afterwards.
        Try

            _initData.ChangeTableOfCommon = 1
            Dim dsGetDetailData = GetDetailData()
            Call SumDisposalCost2(dsGetDetailData, 0)

            _initData.ChangeTableOfCommon = 2
            dsGetDetailData = GetDetailData()
            Call SumDisposalCost2(dsGetDetailData, 1)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

#Region "デザイナ"

#End Region

End Class
End Namespace
