' Drives the item-entry rules and the printing path of the detail-statement print form. The work
' category in _initData.WorkKubun and the kind picked in KousyuComboBoxEx together decide which
' entry controls are enabled and which values are reset. Each change of that combo box runs
' SetControlEnabled. DispConstractionData runs two separate queries and pushes the rows into the
' form's panels through DisplayData. Printing runs PrintQuotationData, which stops when
' InputPrintInformation reports errors and otherwise builds the report data through
' WritePrintData. Most methods log an error and then rethrow it, so callers still see the original
' exception.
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
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0220Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' 画面タイトル
    ''' </summary>
    Friend Structure C0220FormTitle
        ''' <summary>
        ''' Window titles, one for each work category the form can print: general civil engineering,
        ''' forest conservation and forest roads, land improvement, and waterworks.
        ''' </summary>
        Public Const EngineeringWorks As String = "Evdadex - [ 一般土木内訳明細書印刷 ] "
        Public Const Forestry As String = "Evdadex - [ 治山・林道内訳明細書印刷 ] "
        Public Const LandImprovement As String = "Evdadex - [ 土地改良内訳明細書印刷 ] "
        Public Const WaterAndSewage As String = "Evdadex - [ 上水道内訳明細書印刷 ] "
    End Structure

    ''' <summary>
    ''' コンボボックスの種類
    ''' </summary>
    Private Enum ComboboxKinds
        ''' <summary>担当者</summary>
        Tousyo

        ''' <summary>金額表示箇所</summary>
        KingakuDispPlace

        ''' <summary>イメージアップ</summary>
        ImageUp

        ''' <summary>地域補正</summary>
        AreaCorrect

        ''' <summary>工事回復方法</summary>
        RecoveryMethod

        ''' <summary>宛先タイトル</summary>
        Title

        ''' <summary>敬称</summary>
        Honorific

        ''' <summary>宛先住所0</summary>
        Address0

        ''' <summary>宛先住所1</summary>
        Address1

        ''' <summary>端数</summary>
        Hasu
    End Enum

    ''' <summary>
    ''' コンボボックスリスト設定用構造体
    ''' </summary>
    Private Structure ComboboxListTargets

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="targetControl">対象のコンボボックスコントロール</param>
        ''' <param name="isInsertBlank">空白行を1行目に追加する場合はTrue</param>
        ''' <param name="firstValue">1行目に空白行を追加する場合の値</param>
        ''' <param name="firstDisplay">1行目に空白行を追加する場合の表示</param>
        Public Sub New(ByRef targetControl As ComboBoxEx,
                       Optional ByVal isInsertBlank As Boolean = False,
                       Optional ByVal firstValue As String = "",
                       Optional ByVal firstDisplay As String = "")
            ' The control is held by reference, so the field points at the same combo box instance
            ' on the form. When only the control is given, IsInsertBlank is False and no extra
            ' first row is requested.
            Me.TargetControl = targetControl
            Me.IsInsertBlank = isInsertBlank
            Me.FirstValue = firstValue
            Me.FirstDisplay = firstDisplay
        End Sub

        ''' <summary>対象のコンボボックスコントロール</summary>
        Public TargetControl As ComboBoxEx
        ''' <summary>1行目に空白行を追加する場合はTrue、それ以外の場合はFalse</summary>
        Public IsInsertBlank As Boolean
        ''' <summary>1行目に空白行を追加する場合に使用する値</summary>
        Public FirstValue As String
        ''' <summary>1行目に空白行を追加する場合に使用する表示名</summary>
        Public FirstDisplay As String
    End Structure

    ''' <summary>
    ''' 工事区分（指示項目）変更時の処理
    ''' </summary>
    Private Sub ChangeComboKousyuSelected() Handles KousyuComboBoxEx.SelectedIndexChanged
        '活性制御
        SetControlEnabled()
    End Sub

    ''' <summary>
    ''' 活性状態制御処理
    ''' </summary>
    Private Sub SetControlEnabled()

        Dim kbn As String
        Dim syumoku As String

        ' CStr of the selected value becomes the inner selector. With nothing selected it equals
        ' none of the listed codes, so each category takes its Case Else branch and the two If
        ' blocks below take their Else paths.
        syumoku = CStr(KousyuComboBoxEx.SelectedValue)
        ' The outer selector is the form's fixed work category, not anything on screen. A category
        ' other than "1" to "4" skips the whole Select, but the two If blocks below still run.
        kbn = _initData.WorkKubun
        Select Case kbn
            '************************************************************************************************
            'まず共通項目
            '************************************************************************************************

            Case "1"
                Select Case syumoku
                    ' Category 1 with kind "008" zeroes the expenses box and enables the
                    ' constant-length height box and its labels. No other branch in category 1
                    ' disables them again, so choosing "008" and then another kind leaves the box
                    ' enabled with "0".
                    Case "008"  '仮設材運搬
                        ExpensesTextBoxEx.Text = "0"                                    '諸雑費

                        TeichoHeightTextBoxEx.Enabled = True
                        TeichoHeightLabelEx1.Enabled = True
                        TeichoHeightLabelEx2.Enabled = True

                    ' Kind "081" zeroes the four rate boxes and empties the ten previous and
                    ' changed expense-correction boxes. The block below disables exactly those
                    ' correction boxes for "081", so they are not left holding old values while
                    ' greyed out.
                    Case "081"  '諸雑費

                        BeforPayRateTextBoxEx.Text = "0"                            '払率
                        JikiHoseiTextBoxEx.Text = "0"                               '直補率
                        TeichoHeightTextBoxEx.Text = "0"                            '定長1M3
                        RinsetuKojiHiTextBoxEx.Text = "0"                           '率分に必要な工事費率

                        ECKasetuHiFirstTextBoxEx.Text = ""                            '従前(仮設費)
                        ECImageUpFirstTextBoxEx.Text = ""                             '従前(イメージアップ)
                        ECGenbaFirstTextBoxEx.Text = ""                               '従前(現場管理)
                        ECIppanFirstTextBoxEx.Text = ""                               '従前(一般管理)
                        ECKojiFirstTextBoxEx.Text = ""                                '従前(工事)
                        ECKasetuHiCngTextBoxEx.Text = ""                              '変更(仮設費)
                        ECImageUpCngTextBoxEx.Text = ""                               '変更(イメージアップ)
                        ECGenbaCngTextBoxEx.Text = ""                                 '変更(現場管理)
                        ECIppanCngTextBoxEx.Text = ""                                 '変更(一般管理)
                        ECKojiCngTextBoxEx.Text = ""                                  '変更(工事)

                    ' Every non-"081" kind in this category resets expenses and height to "0".
                    ' Together with the disabling below, the expenses box never keeps a typed
                    ' value once it is inactive.
                    Case Else
                        ExpensesTextBoxEx.Text = "0"                              '諸雑費
                        TeichoHeightTextBoxEx.Text = "0"                          '定長1M3
                End Select

            ' Category 2 follows the category 1 rules, with kind "003" taking the place of "008".
            Case "2"
                Select Case syumoku
                    Case "003"  '資材調査、割増修正、借上資金
                        ExpensesTextBoxEx.Text = "0"                                '諸雑費

                        TeichoHeightTextBoxEx.Enabled = True
                        TeichoHeightLabelEx1.Enabled = True
                        TeichoHeightLabelEx2.Enabled = True

                    Case "081"  '諸雑費

                        BeforPayRateTextBoxEx.Text = "0"                            '払率
                        JikiHoseiTextBoxEx.Text = "0"                               '直補率
                        TeichoHeightTextBoxEx.Text = "0"                            '定長1M3
                        RinsetuKojiHiTextBoxEx.Text = "0"                           '率分に必要な工事費率

                        ECKasetuHiFirstTextBoxEx.Text = ""                            '従前(仮設費)
                        ECImageUpFirstTextBoxEx.Text = ""                             '従前(イメージアップ)
                        ECGenbaFirstTextBoxEx.Text = ""                               '従前(現場管理)
                        ECIppanFirstTextBoxEx.Text = ""                               '従前(一般管理)
                        ECKojiFirstTextBoxEx.Text = ""                                '従前(工事)
                        ECKasetuHiCngTextBoxEx.Text = ""                              '変更(仮設費)
                        ECImageUpCngTextBoxEx.Text = ""                               '変更(イメージアップ)
                        ECGenbaCngTextBoxEx.Text = ""                                 '変更(現場管理)
                        ECIppanCngTextBoxEx.Text = ""                                 '変更(一般管理)
                        ECKojiCngTextBoxEx.Text = ""                                  '変更(工事)

                    Case Else
                        ExpensesTextBoxEx.Text = "0"                                '諸雑費
                        TeichoHeightTextBoxEx.Text = "0"                            '定長1M3

                        ' Only the two height labels are enabled here. The height text box keeps
                        ' whatever Enabled state an earlier selection left.
                        TeichoHeightLabelEx1.Enabled = True
                        TeichoHeightLabelEx2.Enabled = True
                End Select

            ' Category 3 has no special kind other than "081". Whatever kind is chosen, the lines
            ' after its inner Select disable the height box and its labels.
            Case "3"
                Select Case syumoku
                    Case "081"  '諸雑費

                        BeforPayRateTextBoxEx.Text = "0"                            '払率
                        JikiHoseiTextBoxEx.Text = "0"                               '直補率
                        TeichoHeightTextBoxEx.Text = "0"                            '定長1M3

                        RinsetuKojiHiTextBoxEx.Text = "0"                           '率分に必要な工事費率

                        ECKasetuHiFirstTextBoxEx.Text = ""                            '従前(仮設費)
                        ECImageUpFirstTextBoxEx.Text = ""                             '従前(イメージアップ)
                        ECGenbaFirstTextBoxEx.Text = ""                               '従前(現場管理)
                        ECIppanFirstTextBoxEx.Text = ""                               '従前(一般管理)
                        ECKojiFirstTextBoxEx.Text = ""                                '従前(工事)
                        ECKasetuHiCngTextBoxEx.Text = ""                              '変更(仮設費)
                        ECImageUpCngTextBoxEx.Text = ""                               '変更(イメージアップ)
                        ECGenbaCngTextBoxEx.Text = ""                                 '変更(現場管理)
                        ECIppanCngTextBoxEx.Text = ""                                 '変更(一般管理)
                        ECKojiCngTextBoxEx.Text = ""                                  '変更(工事)

                    Case Else
                        ExpensesTextBoxEx.Text = "0"                                '諸雑費
                        TeichoHeightTextBoxEx.Text = "0"                            '定長1M3
                End Select

                ' This runs after the inner Select, so it overrides any enabling done for category
                ' 3 and keeps height entry unavailable in this category.
                TeichoHeightTextBoxEx.Enabled = False
                TeichoHeightLabelEx1.Enabled = False
                TeichoHeightLabelEx2.Enabled = False

            ' Category 4 also enables the height box for "081", unlike categories 1 to 3 where
            ' "081" leaves its state unchanged. After the inner Select, every kind change shows
            ' WaterGroupBox1 and resets the image-up radio pair to its first option.
            Case "4"
                Select Case syumoku
                    Case "081"  '諸雑費

                        BeforPayRateTextBoxEx.Text = "0"                            '払率
                        JikiHoseiTextBoxEx.Text = "0"                               '直補率
                        TeichoHeightTextBoxEx.Text = "0"                            '定長1M3
                        RinsetuKojiHiTextBoxEx.Text = "0"                           '率分に必要な工事費率

                        ECKasetuHiFirstTextBoxEx.Text = ""                            '従前(仮設費)
                        ECImageUpFirstTextBoxEx.Text = ""                             '従前(イメージアップ)
                        ECGenbaFirstTextBoxEx.Text = ""                               '従前(現場管理)
                        ECIppanFirstTextBoxEx.Text = ""                               '従前(一般管理)
                        ECKojiFirstTextBoxEx.Text = ""                                '従前(工事)
                        ECKasetuHiCngTextBoxEx.Text = ""                              '変更(仮設費)
                        ECImageUpCngTextBoxEx.Text = ""                               '変更(イメージアップ)
                        ECGenbaCngTextBoxEx.Text = ""                                 '変更(現場管理)
                        ECIppanCngTextBoxEx.Text = ""                                 '変更(一般管理)
                        ECKojiCngTextBoxEx.Text = ""                                  '変更(工事)
                        TeichoHeightTextBoxEx.Enabled = True
                        TeichoHeightLabelEx1.Enabled = True
                        TeichoHeightLabelEx2.Enabled = True

                    Case Else
                        ExpensesTextBoxEx.Text = "0"                                '諸雑費
                        TeichoHeightTextBoxEx.Text = "0"                            '定長1M3
                        TeichoHeightLabelEx1.Enabled = True
                        TeichoHeightLabelEx2.Enabled = True
                End Select

                WaterGroupBox1.Visible = True
                ' Checking the first button and clearing the second is done on every selection in
                ' category 4. Any choice the user made between the two is lost when the kind
                ' changes.
                ImageUpRadioButtonEx.Checked = True
                ImageUpRadioButtonEx1.Checked = False
        End Select

        '労務工事部分の制御
        If syumoku = "080" Then
            BeforPayRateTextBoxEx.Enabled = False                            '払率
            BeforPayLateLabelEx1.Enabled = False
            BeforPayRateLabelEx2.Enabled = False
            JikiHoseiTextBoxEx.Enabled = False                               '直補率
            JikiHoseiLabelEx1.Enabled = False
            JikiHoseiLabelEx2.Enabled = False
        Else
            BeforPayRateTextBoxEx.Enabled = True                            '払率
            BeforPayLateLabelEx1.Enabled = True
            BeforPayRateLabelEx2.Enabled = True
            JikiHoseiTextBoxEx.Enabled = True                               '直補率
            JikiHoseiLabelEx1.Enabled = True
            JikiHoseiLabelEx2.Enabled = True
        End If

        '諸雑費の標示有無
        If syumoku = "081" Then
            ExpensesTextBoxEx.Enabled = True
            ExpensesLabelEx1.Enabled = True
            ExpensesLabelEx2.Enabled = True
            ImageUpComboBoxEx.Enabled = False
            ImageUpLabelEx.Enabled = False
            AreaCorrectionComboBoxEx.Enabled = False
            AreaCorrectionLabelEx.Enabled = False
            RinsetuKojiHiTextBoxEx.Enabled = False
            RinsetuKojiHiLabelEx1.Enabled = False
            RinsetuKojiHiLabelEx2.Enabled = False
            ExpensesCorrectionPanel.Enabled = False
            ExpensesCorrectionLabelEx.Enabled = False
            FirstLabelEx.Enabled = False
            ChangeLabelEx.Enabled = False
            ECKasetuHiLabelEx.Enabled = False
            ECKasetuHiFirstTextBoxEx.Enabled = False
            ECKasetuHiCngTextBoxEx.Enabled = False
            ECImageUpLabelEx.Enabled = False
            ECImageUpFirstTextBoxEx.Enabled = False
            ECImageUpCngTextBoxEx.Enabled = False
            ECGenbaLabelEx.Enabled = False
            ECGenbaFirstTextBoxEx.Enabled = False
            ECGenbaCngTextBoxEx.Enabled = False
            ECIppanLabelEx.Enabled = False
            ECIppanFirstTextBoxEx.Enabled = False
            ECIppanCngTextBoxEx.Enabled = False
            ECKojiLabelEx.Enabled = False
            ECKojiFirstTextBoxEx.Enabled = False
            ECKojiCngTextBoxEx.Enabled = False
        Else
            ExpensesTextBoxEx.Enabled = False
            ExpensesLabelEx1.Enabled = False
            ExpensesLabelEx2.Enabled = False
            ImageUpComboBoxEx.Enabled = True
            ImageUpLabelEx.Enabled = True
            AreaCorrectionComboBoxEx.Enabled = True
            AreaCorrectionLabelEx.Enabled = True
            RinsetuKojiHiTextBoxEx.Enabled = True
            RinsetuKojiHiLabelEx1.Enabled = True
            RinsetuKojiHiLabelEx2.Enabled = True
            ExpensesCorrectionPanel.Enabled = True
            ExpensesCorrectionLabelEx.Enabled = True
            FirstLabelEx.Enabled = True
            ChangeLabelEx.Enabled = True
            ECKasetuHiLabelEx.Enabled = True
            ECKasetuHiFirstTextBoxEx.Enabled = True
            ECKasetuHiCngTextBoxEx.Enabled = True
            ECImageUpLabelEx.Enabled = True
            ECImageUpFirstTextBoxEx.Enabled = True
            ECImageUpCngTextBoxEx.Enabled = True
            ECGenbaLabelEx.Enabled = True
            ECGenbaFirstTextBoxEx.Enabled = True
            ECGenbaCngTextBoxEx.Enabled = True
            ECIppanLabelEx.Enabled = True
            ECIppanFirstTextBoxEx.Enabled = True
            ECIppanCngTextBoxEx.Enabled = True
            ECKojiLabelEx.Enabled = True
            ECKojiFirstTextBoxEx.Enabled = True
            ECKojiCngTextBoxEx.Enabled = True
        End If

        ' Set on every call, whatever the category or kind.
        HosyoComboBoxEx.Enabled = True
        HosyoLabelEx.Enabled = True

    End Sub

#Region "コンボボックス"
    ''' <summary>
    ''' コンボボックスのリスト設定処理
    ''' </summary>
    ''' <param name="ctrl">対象のコンボボックス</param>
    ''' <param name="data">リストデータ</param>
    ''' <param name="firstListValue">1行目の値</param>
    ''' <param name="firstListDisplay">1行目の表示</param>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, ByVal data As DataTable, ByVal firstListValue As String, ByVal firstListDisplay As String)
        ' Fixes the value column to code_key and the display column to name1, and passes the
        ' caller's first-row value and text through. The error is logged here before being
        ' rethrown.
        Try
            ctrl.SetListItems(data, "code_key", "name1", firstListValue, firstListDisplay)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub
#End Region

#Region "工種・種目区分"
    ''' <summary>
    ''' Fills the work-kind combo box from the division master through the caller's shared
    ''' DataOperator. The work category is passed twice, and the effective date is converted with
    ''' CStr, so its text follows the current culture's date format. division_number becomes the
    ''' value and division_name the display text.
    ''' </summary>
    Private Sub SetWorkKindComboboxList(ByRef dop As DataOperator, effectiveDate As Date)
        Try
            'コンボボックスリストの設定
            Using operation As New DivisionMasterDataOperator(dop)
                Dim ResultTable As DataTable

                ResultTable = operation.GetDivisionMasterData("2",
                                                                 _initData.WorkKubun,
                                                                 CStr(effectiveDate),
                                                                 _initData.WorkKubun,
                                                                 "")
                ' With no matching rows the combo box is left as it was, including any items from
                ' an earlier load.
                If ResultTable.Rows.Count > 0 Then
                    Me.KousyuComboBoxEx.SetListItems(ResultTable,
                                                     "division_number",
                                                     "division_name",
                                                     True)
                End If
            End Using

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

#End Region

#Region "コードマスタ"
    ''' <summary>
    ''' コードマスタリストを取得するメソッドです。（共通関数化対象）
    ''' </summary>
    ''' <param name="dop">DataOperator実体への参照</param>
    ''' <param name="codeId">コードマスタの取得対象のコードID</param>
    ''' <returns>データテーブル</returns>
    ''' <remarks>データオペレータのみでデータアクセスを行う場合に継承元のメソッドの代わりに使用します。</remarks>
    Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator, ByVal codeId As String) As DataTable

        ' Only CodeId is set on the query entity. The Catch only rethrows without logging, so the
        ' caller must log. The result is whatever the operator returns, which may be Nothing.
        Dim resultTable As DataTable = Nothing
        Dim dataEntity As New CodeDataEntity With {.CodeId = codeId}
        Try
            resultTable = dop.GetCodeDataMasterData(dataEntity)
        Catch ex As Exception
            Throw
        End Try

        Return resultTable
    End Function

#End Region

#Region "工事情報"
    ''' <summary>
    ''' 工事データの表示処理
    ''' </summary>
    Private Sub DispConstractionData()
        Dim resultTable As DataTable = Nothing
        Dim resultTable2 As DataTable = Nothing

        Try
            ' The guard checks InitializeData, while the two queries below read _initData.
            If Me.InitializeData Is Nothing Then Exit Sub

            ' The construction query and the user master query are independent. An empty or
            ' Nothing result from the first only skips its own display, and the second still runs.
            resultTable = GetConstractionData()
            If Not resultTable Is Nothing AndAlso resultTable.Rows.Count > 0 Then
                '画面への設定と抽出時刻の設定
                SetConstractionData(resultTable)
            End If
            resultTable2 = GetUserMasterData()
            If Not resultTable2 Is Nothing AndAlso resultTable2.Rows.Count > 0 Then
                '画面への設定と抽出時刻の設定
                SetUserMasterData(resultTable2)
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 画面表示データ問い合わせ処理
    ''' </summary>
    ''' <returns></returns>
    Private Function GetConstractionData() As DataTable

        Dim resultTable As DataTable = Nothing
        ' A new DocumentPrintDataOperator is opened on DatabaseConnectionName for each call.
        ' Because the rethrow happens inside Using, the operator is disposed even when the query
        ' fails.
        Using operation As New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                resultTable = operation.GetConstructionData(_initData)
            Catch ex As Exception
                Throw
            End Try
        End Using

        Return resultTable

    End Function

    ''' <summary>
    ''' 工事データの設定処理
    ''' </summary>
    Private Sub SetConstractionData(data As DataTable)
        Try
            ' The same table is given to six containers in turn: header, the four work panels,
            ' then the expense-correction panel. An exception in one skips the containers after
            ' it.
            DisplayData(Me.HeaderPanel, data)
            DisplayData(Me.KojiPanel0, data)
            DisplayData(Me.KojiPanel1, data)
            DisplayData(Me.KojiPanel2, data)
            DisplayData(Me.KojiPanel3, data)
            DisplayData(Me.ExpensesCorrectionPanel, data)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "見積書データ"

    ''' <summary>
    ''' 見積書データの表示処理
    ''' </summary>
    Private Function GetUserMasterData() As DataTable
        Dim resultTable As DataTable = Nothing
        ' Follows the same pattern as GetConstractionData: its own operator, disposed by Using,
        ' with the query error rethrown unlogged.
        Using operation As New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                '画面表示データ問い合わせ処理
                resultTable = operation.GetUserMasterData(_initData)

            Catch ex As Exception
                Throw
            End Try
        End Using

        Return resultTable
    End Function

    ''' <summary>
    ''' 見積書データの設定処理
    ''' </summary>
    Private Sub SetUserMasterData(data As DataTable)
        Try
            ' User master data is shown only inside the print options group.
            DisplayData(Me.PrintGroupBox, data)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "見積書印刷処理"

    ''' <summary>
    ''' 見積書印刷処理
    ''' </summary>
    Private Sub PrintQuotationData()
        ' InputPrintInformation returns True when errors exist, so printing goes ahead only on
        ' False. Only ArgumentException is caught and logged here; other exceptions pass up
        ' unlogged.
        Try
            '入力チェック
            If InputPrintInformation() Then

                Exit Sub
            End If

            '印刷帳票情報作成
            WritePrintData()

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 入力内容のチェック処理
    ''' </summary>
    Private Function InputPrintInformation() As Boolean
        ' Starts as False. If an ArgumentException is raised during the checks, it is logged and
        ' swallowed and the method still returns False, so PrintQuotationData goes on to
        ' WritePrintData.
        Dim result As Boolean
        result = False

        ' The order matters. Earlier error marks are cleared first, then the required-field check
        ' creates the error collection, then RelationCheck adds to that same collection before it
        ' is counted.
        Try
            '前回入力エラーコントロールをクリア
            ClearInputError(Me)

            '必須入力チェック
            Dim inputerror As InputErrors = CheckRequired(Me)

            '項目間の関連チェック
            RelationCheck(inputerror)

            ' Any error sets the result to True and opens the error screen for this form. With
            ' none, an error screen left open by an earlier attempt is closed.
            If inputerror.Count > 0 Then
                result = True

                'エラー件数が0件より大きい場合エラー画面を表示
                InputErrorScreen.Display(inputerror, Me, False)
            Else
                'エラー画面を閉じる
                InputErrorScreen.Close()
            End If

        Catch ex As ArgumentException
            Logger.WriteError(ex)
        Finally

        End Try

        Return result
    End Function

    ''' <summary>
    ''' 項目間の関連チェック処理
    ''' </summary>
    Private Sub RelationCheck(ByRef inputerror As InputErrors)
        ' inputerror is the collection InputPrintInformation counts right after this call, so
        ' anything added here blocks printing. The consumption tax and unit-price rate texts are
        ' tested with IsNumeric.
        Try
            If Not IsNumeric(ConsumptionTaxTextBoxEx.Text) = True Then

            End If

            If Not IsNumeric(TankaRateTextBoxEx.Text) = True Then

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 印刷帳票情報作成処理
    ''' </summary>
    Private Sub WritePrintData()

        ' A new, empty DataSet is built for each print and passed ByRef to WriteMitumoriReport. An
        ' ArgumentException here is logged and not rethrown, so PrintQuotationData returns
        ' normally.
        Dim dsPrint As New DataSet

        Try
            '見積書帳票設定処理
            WriteMitumoriReport(dsPrint)

        Catch ex As ArgumentException
            Logger.WriteError(ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' 見積書帳票処理
    ''' </summary>
    ''' <param name="data">帳票設定データ</param>
    Private Sub WriteMitumoriReport(ByRef data As DataSet)

    End Sub

#End Region

End Class
End Namespace
