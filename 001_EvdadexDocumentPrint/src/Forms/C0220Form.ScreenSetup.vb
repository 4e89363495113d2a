' Sets up the document print screen. InitializeForm runs the base setup and then
' InitializeLocalForm, which titles the form from the work kind, fills the combo boxes, clears the
' inputs, shows construction data and then adjusts the optional rounding, fraction and image
' controls. Each of these steps reads _initData, the DocumentPrintEntity that
' SettingInitializeData takes from InitializeData, so that entity must be set before the local
' setup runs. Code master lists are filtered by the entity's TanTekYmd as effective date, and the
' helpers log and rethrow failures for the callers to display.
Option Explicit On

Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.Entities
Imports Evdadex.Common.Forms
Imports Evdadex.Common.Utility
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Utility

Namespace Forms
    Partial Public Class C0220Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "ユーティリティーメソッド"

        Protected Overrides Sub InitializeForm()

            ' The base initialisation runs first, so the local setup below works on a form the
            ' base class has already prepared.
            MyBase.InitializeForm()

            'ローカルの初期化関数を呼び出し
            InitializeLocalForm()

        End Sub

        Protected Overrides Sub SettingInitializeData()
            ' When no initialise data is passed, _initData keeps its previous value; DirectCast
            ' throws if the data is not a DocumentPrintEntity.
            If InitializeData IsNot Nothing Then
                _initData = DirectCast(InitializeData, DocumentPrintEntity)
            End If
        End Sub

        ''' <summary>
        '''  Components設定処理
        ''' </summary>
        Protected Overrides Sub SettingComponents()
        End Sub

        ''' <summary>
        ''' 閉じるボタン押下
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click

            'フォームを閉じる
            Me.Close()

        End Sub

        ''' <summary>
        ''' 印刷ボタン押下
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
            ' Only ArgumentException is caught and displayed here; any other exception from
            ' PrintQuotationData leaves this handler.
            Try
                '帳票Open
                PrintQuotationData()
            Catch ae As ArgumentException
                '例外を画面に表示する
                ExceptionScreen.Display(ae)
            End Try
        End Sub
#End Region

        Private Sub InitializeLocalForm()

            ' Any failure in the steps below, including those rethrown by the helpers, is logged
            ' and displayed here and is not passed on to the caller.
            Try
                '画面に初期値を設定します

                'タイトルを作業区分にあわせて設定
                Dim kubun As DocumentPrintDefinition.WorkKbn = CType(System.Int32.Parse(_initData.WorkKubun.ToString), DocumentPrintDefinition.WorkKbn)
                ' kubun.ToString yields the enum member name, for example Sei, and that name is
                ' the key looked up in EstimateDivisionNames.
                Dim sName As String = EstimateDivisionNames.GetValue(kubun.ToString)
                ' The form's current text serves as the format string, so its placeholder receives
                ' the division name; text without a placeholder is left unchanged.
                Me.Text = String.Format(Me.Text, sName)

                'コンボボックスの中身を設定
                SetComboBoxListItems()

                'フォームの初期化
                ClearInputItems()

                '工事情報を表示
                DispConstractionData()

                '他の設定項目の表示
                DispOtherSetting()

            Catch ex As Exception
                '例外が発生をログに書き込む
                Logger.WriteError(ex)

                ExceptionScreen.Display(ex)
            End Try
        End Sub

        ''' <summary>
        ''' その他設定項目の表示
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DispOtherSetting()
            Try
                ' Each work kind shows or hides its own optional controls; a kind with no matching
                ' case changes none of them in this Select.
                Select Case _initData.WorkKubun
                    Case DocumentPrintDefinition.WorkKbn.Sei
                        ' Sei needs no fraction or rounding choice, so the check box, combo, label
                        ' and rounding panel are all hidden.
                        HasuCheckBoxEx1.Visible = False
                        HasuComboBoxEx1.Visible = False
                        HasuLabelEx1.Visible = False
                        MarumePanel.Visible = False
                    Case DocumentPrintDefinition.WorkKbn.Chumon
                        'チェックボックスにチェックを入れる
                        HasuCheckBoxEx1.Checked = True
                        HasuComboBoxEx1.Visible = True
                        MarumePanel.Visible = False
                    Case DocumentPrintDefinition.WorkKbn.Han
                        'チェックボックスにチェックを入れる
                        HasuCheckBoxEx1.Checked = True
                        HasuComboBoxEx1.Visible = True
                        HasuComboBoxEx1.Visible = False
                        HasuLabelEx1.Visible = False

                        '工事から発注金額を取得する
                        Dim conData As DataTable = GetConstractionData()

                        'データ件数が1件以上の場合、発注情報を設定する
                        If conData IsNot Nothing AndAlso conData.Rows.Count > 0 Then
                            ' Only the first row's hatyu value is used, and its leading character
                            ' decides the rounding panel: "150000" gives 1, so the panel shows
                            ' with the first option checked, while "250000" gives 2 and hides it.
                            Dim rawKingaku As String = CStr(conData.Rows(0)("hatyu"))
                            '先頭の桁が1の時、まるめる
                            If CDbl(rawKingaku.Substring(0, 1)) = 1 Then
                                MarumePanel.Visible = True
                                MarumeRadioButtonEx1.Checked = True
                            Else
                                MarumePanel.Visible = False
                            End If
                        End If
                    Case DocumentPrintDefinition.WorkKbn.Kaikel
                        ' Kaikel shows WaterGroupBox1 with the image-up option preselected.
                        WaterGroupBox1.Visible = True
                        ImageUpRadioButtonEx.Checked = True
                End Select
                '丸め処理
                MarumeRadioButtonEx1.Checked = True
                MarumeRadioButtonEx2.Checked = False
            Catch ex As Exception
                '例外が発生をログに書き込む
                Logger.WriteError(ex)
                ' The rethrow reaches InitializeLocalForm, which logs the exception again and then
                ' displays it.
                Throw ex
            End Try
        End Sub

        Private Sub SetComboBoxListItems()

            Try
                'コンボボックスの中身をセット
                Dim eDate As Date = CType(_initData.TanTekYmd, Date)

                ' A single code master operator serves every lookup and is disposed when the Using
                ' block ends; each lookup uses the same effective date taken from TanTekYmd.
                Using cdmdo As New CodeDataMasterDataOperator(DatabaseConnectionName)
                    'ここでコード体系のコンボボックスを設定
                    '登録種別
                    SetCodeMasterComboboxList(ComboboxKinds.Tousyo, cdmdo, eDate)
                    '四捨五入表示場所
                    SetCodeMasterComboboxList(ComboboxKinds.KingakuDispPlace, cdmdo, eDate)
                    'イメージ上
                    SetCodeMasterComboboxList(ComboboxKinds.ImageUp, cdmdo, eDate)
                    '復旧方法
                    SetCodeMasterComboboxList(ComboboxKinds.RecoveryMethod, cdmdo, eDate)
                    '業者名
                    SetCodeMasterComboboxList(ComboboxKinds.Title, cdmdo, eDate)
                    '敬称
                    SetCodeMasterComboboxList(ComboboxKinds.Honorific, cdmdo, eDate)
                    '会社名住所職種
                    SetCodeMasterComboboxList(ComboboxKinds.Address0, cdmdo, eDate)
                    '担当部署
                    SetCodeMasterComboboxList(ComboboxKinds.Address1, cdmdo, eDate)
                    SetCodeMasterComboboxList(ComboboxKinds.Hasu, cdmdo, eDate)
                End Using

                'ここで工事情報のコンボボックスを設定
                Using ddo As New DataOperators.DocumentPrintDataOperator(DatabaseConnectionName)
                    '工事分類コンボボックス
                    SetWorkKindComboboxList(ddo, eDate)
                End Using
            Catch ex As Exception
                '例外が発生をログに書き込む
                Logger.WriteError(ex)

                Throw ex
            End Try
        End Sub

        Private Sub SetCodeMasterComboboxList(ByVal comboboxKind As ComboboxKinds,
                                             ByRef dop As CodeDataMasterDataOperator,
                                             ByVal effectiveDate As Date)

            ' With no operator nothing is queried, and the target combo keeps its current items.
            If Not dop Is Nothing Then
                'コードマスタから必要なデータを取得する。

                Try
                    Dim cde As New CodeDataEntity
                    Dim cti As New List(Of ComboboxListTargets)
                    ' The date is converted to a string in the current culture's format before it
                    ' is used as the effective date filter.
                    cde.EffectiveDate = CType(effectiveDate, String)

                    '取得対象項目を設定
                    Select Case comboboxKind
                        ' Each kind sets one code id and one target combo; only Address1 asks for
                        ' a blank leading item, and none of the cases supplies a first value or
                        ' display.
                        Case ComboboxKinds.Tousyo
                            '登録種別
                            cde.CodeId = "ZZA01008"
                            cti.Add(New ComboboxListTargets(FirstOrChangeComboBoxEx, False, "", ""))
                        Case ComboboxKinds.KingakuDispPlace
                            '四捨五入表示場所
                            cde.CodeId = "KJP01004"
                            cti.Add(New ComboboxListTargets(DispKuraiComboBoxEx, False, "", ""))
                        Case ComboboxKinds.ImageUp
                            'イメージ上
                            cde.CodeId = "KJA01001"
                            cti.Add(New ComboboxListTargets(ImageUpComboBoxEx, False, "", ""))
                        Case ComboboxKinds.RecoveryMethod
                            '復旧方法 
                            cde.CodeId = "KJA01003"
                            cti.Add(New ComboboxListTargets(HosyoComboBoxEx, False, "", ""))
                        Case ComboboxKinds.Title
                            '業者名
                            cde.CodeId = "KJP01005"
                            cti.Add(New ComboboxListTargets(OwnerNameComboBoxEx1, False, "", ""))
                        Case ComboboxKinds.Honorific
                            '敬称
                            cde.CodeId = "KJP01006"
                            cti.Add(New ComboboxListTargets(KeisyoComboBoxEx, False, "", ""))
                        Case ComboboxKinds.Address0
                            '会社名住所職種
                            cde.CodeId = "KJP01002"
                            cti.Add(New ComboboxListTargets(Atena0ComboBoxEx, False, "", ""))
                        Case ComboboxKinds.Address1
                            '担当部署
                            cde.CodeId = "KJP01001"
                            cti.Add(New ComboboxListTargets(Atena1ComboBoxEx, True, "", ""))
                    End Select

                    Dim dt As DataTable = Nothing
                    dt = dop.GetCodeDataMasterData(cde)

                    ' An empty result leaves the target combos untouched rather than clearing
                    ' them.
                    If dt.Rows.Count > 0 Then
                        For Each t As ComboboxListTargets In cti
                            '先頭項目も追加しないといけない場合
                            If Not t.FirstValue.Equals(String.Empty) OrElse Not t.FirstDisplay.Equals(String.Empty) Then
                                SetComboListItem(t.TargetControl, dt, t.FirstValue, t.FirstDisplay)
                            Else  '空白行追加の場合
                                SetComboListItem(t.TargetControl, dt, t.IsInsertBlank)
                            End If
                        Next
                    End If

                Catch ex As Exception
                    '例外が発生をログに書き込む
                    Logger.WriteError(ex)

                    Throw ex
                End Try

            End If

        End Sub

        ''' <summary>
        ''' Loads the table into the combo with code_key as the value column and name1 as the
        ''' display text, passing the blank-item flag through to SetListItems.
        ''' </summary>
        Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx,
                                     ByVal data As DataTable,
                                     Optional ByVal insertBlankItem As Boolean = False)
            Try
                ' リスト項目の設定
                ctrl.SetListItems(data, "code_key", "name1", insertBlankItem)
            Catch ex As Exception
                '例外が発生をログに書き込む
                Logger.WriteError(ex)

                Throw ex
            End Try
        End Sub

    End Class
End Namespace
