' Sets up the overhead-cost input form from the DocumentPrintEntity it receives, and recomputes
' per-area cost totals for the first display. InitializeForm runs the base setup and then
' InitializeLocalForm. InitializeLocalForm sets the title, clears inputs, loads lists and builds
' the work-type grid. A new job gets default values; a change job is loaded from its stored data.
' Shared dictionaries are keyed by two-digit area numbers ("01", "02", …), with "00" holding the
' total. CalcTotalCostPerItemForDispInit2 zeroes each "00" entry and then adds every area from 1
' to _workAreaCnt into it.
Imports System.Collections.Generic
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging
Imports System.Windows.Forms
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition
Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' Rounding choice. A changed job starts with AllRadioButtonEx checked, and InitializeLocalForm
    ''' switches to HalfRadioButtonEx only when WorkKubun is 4.
    ''' </summary>
    Friend WithEvents HalfRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents AllRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents CpcLumpLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KaisuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KaisuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KaisuLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OutputTraderNameCheckBoxEx As Tortalix.Standard.Controls.CheckBoxEx

#Region " 定数定義 "
#End Region ' " 定数定義 "

#Region " 共有項目宣言 "
#End Region '共有項目定義

#Region " 項目宣言 "

    '直接工事費

    '共通仮設費

    '直接工事費

    '共通仮設費

    '費目

    'その他工事項目

    ' 一律直工費

    ' 工種欄カウント

    '2018/02/22  ADD START
    Private Const NewKojiNbr As String = "999"
    ''' <summary>
    ''' The default advance-payment rate (前払率) of a new job.
    ''' </summary>
    Private Const Maebarai As String = "40"
    '2018/02/22  ADD END
    ''' <summary>
    ''' Code "40" of group "F" (HimokuCode.AllF, 運搬費～現場環境改善費): the key of that group's
    ''' total among the common-cost items, shown on grid row 19.
    ''' </summary>
    Private Const AllFTotalCode As String = "40"

#End Region '項目宣言

#Region " コンボボックス・リスト項目作成 "
#End Region 'コンボボックス・リスト項目作成

#Region " フォーム固有処理 "

#Region " メソッド "

    ''' --------------------------------------------------
    ''' <summary>
    ''' フォームを初期化する独自の処理をオーバーライドし、
    ''' 既存処理の直後に、独自の処理を追加します。
    ''' </summary>
    ''' --------------------------------------------------
    Protected Overrides Sub InitializeForm()
        ' Local setup runs only after the base form's initialization has finished.
        Call MyBase.InitializeForm()

        InitializeLocalForm()
    End Sub

    ''' --------------------------------------------------
    ''' <summary>
    ''' フォームが受け取ったデータを設定します。
    ''' </summary>
    ''' --------------------------------------------------
    Protected Overrides Sub SettingInitializeData()

        ' 初期化データ
        If Not (InitializeData Is Nothing) Then

            ' DirectCast throws if the data is not a DocumentPrintEntity. When InitializeData is
            ' Nothing, _initData keeps whatever value it already had.
            Me._initData = DirectCast(Me.InitializeData, DocumentPrintEntity)
        End If
    End Sub

    ''' --------------------------------------------------
    ''' <summary>
    ''' 諸経費の初期表示を行う。
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------
    Private Sub InitializeLocalForm()
        Try
            ' WorkKubun goes through its string form to Integer and then to the enum; for example,
            ' 2 becomes WorkKbn value 2, and that enum name is the key for the division name. A
            ' non-numeric value throws, and the Catch below logs and displays it.
            Dim eWorkKbn As DocumentPrintDefinition.WorkKbn = CType(Integer.Parse(Me._initData.WorkKubun.ToString()), DocumentPrintDefinition.WorkKbn)
            Dim sText As String = EstimateDivisionNames.GetValue(eWorkKbn.ToString())
            ' ヘッダーを変更
            Me.Text = String.Format(Me.Text, sText)

            ' クリア
            Call ClearInputItems()
            'コンボボックスリスト項目設定
            Call SetComboBoxListItems()

            ' ハッシュテーブルにデータを保持
            Call SetHashTable()

            ' 業者マスタテーブルにデータを設定する
            Call SettingGappeiConstractionData()

            '工種欄DataGridViewの作成
            Call SettingKoukuDataGridViewEx()
            '新規入力
            If Me._initData.ConstructionNumber.Equals(String.Empty) Then '新規入力の場合
                ' New entry: the job number shows "999", and the advance-payment rate and
                ' consumption tax get their defaults of 40 and 8 before the grid's combo lists are
                ' set.
                Me.KojiNbrLabelEx2.Text = NewKojiNbr
                Me.BeforPayRateTextBoxEx.Text = Maebarai '前払率初期値設定
                Me.ConsumptionTaxTextBoxEx.Text = "8"
                Call SettingKoukuDataGridViewExToSetComboboxList()
            Else
                '変更入力
                If Me.InitializeData Is Nothing Then
                    Return
                End If

                ' Only row 0 of this table is used. A Nothing or empty table leaves the form with
                ' cleared inputs and skips the rest of the change setup.
                Dim constructionDataTable As DataTable = Me.GetConstractionData()
                If Not constructionDataTable Is Nothing AndAlso constructionDataTable.Rows.Count > 0 Then

                    ' 新設２
                    If constructionDataTable.Rows(0)("kousyu_name").ToString = "081" Then
                        ' When the first row's kousyu_name is "081", the change estimate is
                        ' refused: the message is shown, the form is closed, and no further setup
                        ' runs.
                        MessageBox.Show("諸経費一律は変更経費積算はできません。")
                        Me.Close()
                        Return
                    End If

                    ' The job class and ordering-organ values from the stored row are copied onto
                    ' the entity for later steps.
                    Me._initData.FirstOrChange = constructionDataTable.Rows(0)("kouji_kbn").ToString
                    Me._initData.OrderOrgan = constructionDataTable.Rows(0)("hatyu").ToString

                    '丸め区分の設定
                    Me.AllRadioButtonEx.Checked = True
                    ' Defaults before the switch: All rounding is selected, and both the image
                    ' group and the Hasu checkbox are hidden. Kubun 1, and any value not listed,
                    ' keeps these defaults.
                    Me.HalfRadioButtonEx.Checked = False
                    Me.ImageUpGroupBox.Visible = False
                    Me.HasuCheckBoxEx1.Visible = False
                    Select Case Me._initData.WorkKubun
                        Case 1 '新設
                        Case 2  '打替（積増）
                            ' Kubun 2 and 3 both show the Hasu checkbox and check it.
                            Me.HasuCheckBoxEx1.Visible = True
                            Me.HasuCheckBoxEx1.Checked = True
                        Case 3 '打替（増要因）
                            Me.HasuCheckBoxEx1.Visible = True
                            Me.HasuCheckBoxEx1.Checked = True
                        Case 4 '打替（減）
                            ' Only kubun 4 shows the image group and switches rounding to Half.
                            Me.ImageUpGroupBox.Visible = True
                            Me.HalfRadioButtonEx.Checked = True
                    End Select

                    'リストにデータを表示
                    Me.OutputTraderNameCheckBoxEx.Checked = False
                    ' The same table is bound to each of the three panels through the base
                    ' DisplayData.
                    Call MyBase.DisplayData(KojiPanel1, constructionDataTable)
                    Call MyBase.DisplayData(KojiPanel2, constructionDataTable)
                    Call MyBase.DisplayData(DayOffPanel, constructionDataTable)

                    '各種管理率の設定
                    Call SetVariousManagementRate(constructionDataTable)

                    '2018/02/22  ADD START
                    ''工事基本情報の設定（一番目のデータを設定する）
                    Call SetConstructionBaseInformation(1, constructionDataTable)
                    '合計値のみをコピーする？！
                    _workExpensesBasic("00") = _workExpensesBasic("01").DeepCopy()

                    'コンボボックスにDataGridView選択項目をセット
                    Call SettingKoukuDataGridViewExToSetComboboxList()

                    ' The tab display is built for the current area count, after the combo lists
                    ' have been set.
                    DispKoukuTabInit(_workAreaCnt)

                    ' Both flags are cleared only after an existing job has loaded; the new-entry
                    ' path leaves them unchanged.
                    _initDispFlg = False
                    _eventFlg = False
                End If
            End If

        Catch ex As Exception
            ' Any setup failure is logged and shown; the form is not closed here.
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try

    End Sub

    ''' <summary>
    ''' areaCnt defaults to 0, which maps to the total key "00"; for example, 3 is padded to "03".
    ''' The method runs two passes, common table 1 and then 2. Each pass clears both cost sets
    ''' before building that area's details.
    ''' </summary>
    Private Sub CalcTotalCostPerItemForDispInit(ByVal construction As DataTable, Optional ByVal areaCnt As Integer = 0)
        Try
            Dim no As String
            no = areaCnt.ToString.PadLeft(2, "0"c)
            '直接工事費

            '共通仮設費
            Me._workExpensesBasic(no).ChangeTableOfCommon = 1
            ' The area record and the entity are set to the same table number before the clear and
            ' build steps of this pass.
            Me._initData.ChangeTableOfCommon = 1
            ClearCommonTemporaryConstruction(_directConstructionCosts1, _commonTemporaryConstruction1, _reportDirectConstructionCosts1, _reportCommonTemporaryConstruction1)
            ClearCommonTemporaryConstruction(_directConstructionCosts2, _commonTemporaryConstruction2, _reportDirectConstructionCosts2, _reportCommonTemporaryConstruction2)
            ' Area 0 is the total key, so it is only cleared and no detail is built for it.
            If areaCnt <> 0 Then
                MakeUchiwakeDataDetailInitC(construction, areaCnt)
            End If

            ' Second pass: the same clearing, then the table-2 detail build.
            Me._workExpensesBasic(no).ChangeTableOfCommon = 2
            Me._initData.ChangeTableOfCommon = 2
            '直接工事費

            '共通仮設費
            ClearCommonTemporaryConstruction(_directConstructionCosts1, _commonTemporaryConstruction1, _reportDirectConstructionCosts1, _reportCommonTemporaryConstruction1)
            ClearCommonTemporaryConstruction(_directConstructionCosts2, _commonTemporaryConstruction2, _reportDirectConstructionCosts2, _reportCommonTemporaryConstruction2)
            If areaCnt <> 0 Then
                MakeUchiwakeDataDetailInitK(construction, areaCnt)
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            ' The error is logged and rethrown, so the caller sees it.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Totals are rebuilt from scratch: each "00" entry is set to 0 first, so calling again does
    ''' not double-count.
    ''' </summary>
    Private Sub CalcTotalCostPerItemForDispInit2()
        Try
            Me._workAllChoku1("00") = 0
            Me._workAllChoku2("00") = 0
            Dim i As Integer
            Dim shubetu As String = String.Empty
            ' Sixteen direct-cost categories, keyed by CommonDocumentPrint.ChangeStrings(i, 2) for
            ' i from 0 to 15.
            For i = 0 To 15
                '区分
                shubetu = CommonDocumentPrint.ChangeStrings(i, 2)
                Me._dispExpensesDirect1("00", shubetu) = 0
                Me._dispExpensesDirect2("00", shubetu) = 0
            Next

            ' Common-cost codes 22–35 and 42–55, skipping 32 and 52, give 13 + 13 keys. Together
            ' with "20" and AllFTotalCode that makes 28 keys per set.
            For i = 22 To 35
                If i <> 32 Then
                    Me._dispExpensesCommon1("00", i) = 0
                    Me._dispExpensesCommon2("00", i) = 0
                End If
            Next
            For i = 42 To 55
                If i <> 52 Then
                    Me._dispExpensesCommon1("00", i) = 0
                    Me._dispExpensesCommon2("00", i) = 0
                End If
            Next
            Me._dispExpensesCommon1("00", "20") = 0
            Me._dispExpensesCommon2("00", "20") = 0
            Me._dispExpensesCommon1("00", AllFTotalCode) = 0
            Me._dispExpensesCommon2("00", AllFTotalCode) = 0
            ' With _workAreaCnt at 0, the loop does not run and every total stays 0. For example,
            ' two areas holding 100 and 250 in the same slot give 350 under "00".
            For l As Integer = 1 To Me._workAreaCnt
                Dim sIntKa As String = l.ToString.PadLeft(2, "0"c)
                ' After the loop, ConstructionNumber still holds the last area's number.
                Me._initData.ConstructionNumber = Me._workExpensesBasic(sIntKa).ConstructionNumber ' GetDetailData reads this area's rows

                Me._workExpensesBasic(sIntKa).ChangeTableOfCommon = 1
                Me._initData.ChangeTableOfCommon = 1
                ' Each builder runs just before its sums, because the sums read the per-area
                ' entries it fills: C2 under table 1 for the direct costs, and K2 under table 2
                ' for the common costs.
                MakeUchiwakeDataDetailInitC2(l)
                Me._workAllChoku1("00") += Me._workAllChoku1(sIntKa)
                Me._workAllChoku2("00") += Me._workAllChoku2(sIntKa)
                For i = 0 To 15
                    '区分
                    shubetu = CommonDocumentPrint.ChangeStrings(i, 2)
                    Me._dispExpensesDirect1("00", shubetu) += Me._dispExpensesDirect1(sIntKa, shubetu)
                    Me._dispExpensesDirect2("00", shubetu) += Me._dispExpensesDirect2(sIntKa, shubetu)
                Next

                Me._workExpensesBasic(sIntKa).ChangeTableOfCommon = 2
                Me._initData.ChangeTableOfCommon = 2
                MakeUchiwakeDataDetailInitK2(l)
                For i = 22 To 35
                    If i <> 32 Then
                        Me._dispExpensesCommon1("00", i) += Me._dispExpensesCommon1(sIntKa, i)
                        Me._dispExpensesCommon2("00", i) += Me._dispExpensesCommon2(sIntKa, i)
                    End If
                Next
                For i = 42 To 55
                    If i <> 52 Then
                        Me._dispExpensesCommon1("00", i) += Me._dispExpensesCommon1(sIntKa, i)
                        Me._dispExpensesCommon2("00", i) += Me._dispExpensesCommon2(sIntKa, i)
                    End If
                Next
                Me._dispExpensesCommon1("00", "20") += Me._dispExpensesCommon1(sIntKa, "20")
                Me._dispExpensesCommon2("00", "20") += Me._dispExpensesCommon2(sIntKa, "20")
                ' The group-F total under code "40" is summed like the other common-cost keys.
                Me._dispExpensesCommon1("00", AllFTotalCode) += Me._dispExpensesCommon1(sIntKa, AllFTotalCode)
                Me._dispExpensesCommon2("00", AllFTotalCode) += Me._dispExpensesCommon2(sIntKa, AllFTotalCode)
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            ' The error is logged and rethrown to the caller.
            Throw ex
        End Try
    End Sub

#End Region ' メソッド

#End Region ' フォーム固有処理

End Class
End Namespace
