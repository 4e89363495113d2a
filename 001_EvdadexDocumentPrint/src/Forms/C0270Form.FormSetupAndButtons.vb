' Sets up a print dialog form and handles its buttons, and this part of the class fills its
' code-master combo boxes. On start-up the initialization data is cast to a DocumentPrintEntity,
' and the work-division name is put into the window title. The combo box lists are loaded next,
' and then the screen is cleared and filled. Each of the two print buttons stores a report kind
' and then calls ReportPrint. Each combo list comes from a code-master query keyed by a code ID
' and the current date, and is bound to its control with code_key as value and name1 as display
' text.
Option Explicit On

Imports Tortalix.Standard.Controls
Imports Evdadex.Common.Entities
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common
Imports Tortalix.Standard.Utilities
Imports System.Windows.Forms

Namespace Forms
Partial Public Class C0270Form

    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Methods"

#Region "オーバーライドメソッド"

    ''' <summary>
    ''' Form初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeForm()

        MyBase.InitializeForm()

        'ローカルフォーム初期化
        Me.InitializeLocalForm()

    End Sub

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SettingInitializeData()
        ' When the base class has no initialization data, _initData is left as it is, and
        ' InitializeLocalForm would then fail when it reads WorkKubun.
        If MyBase.InitializeData IsNot Nothing Then
            Me._initData = DirectCast(MyBase.InitializeData, DocumentPrintEntity)
        End If
    End Sub

    ''' <summary>
    ''' ローカルフォーム初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeLocalForm()

        '作業区分を設定
        Dim workKbn As DocumentPrintDefinition.WorkKbn = Int32.Parse(Me._initData.WorkKubun.ToString)
        ' The enum member's name, or its number when the value is not a defined member, is the
        ' lookup key for the display name.
        Dim workKbnName As String = EstimateDivisionNames.GetValue(workKbn.ToString)
        ' The designer title is used as a format string, so a "{0}" in it is replaced by the
        ' work-division name; a title without a placeholder stays unchanged.
        Me.Text = String.Format(Me.Text, workKbnName)

        'コンボボックスの設定
        Me.SetComboBoxListItems()

        ' Runs after the combo lists are loaded and before the inputs are cleared and the screen
        ' data is shown.
        Me.SetHashTable(0)

        '情報クリア
        Me.ClearInputItems()

        '画面情報設定
        Me.DispconstructionData()

    End Sub

    ''' <summary>
    ''' コンポーネントイベント追加処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SettingComponents()

    End Sub

#End Region

#Region "アクションメソッド"

    ''' <summary>
    ''' 閉じるボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' 印刷ボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintUtiwakeButton.Click, PrintHyosiButton.Click

        Try

            ' DirectCast throws InvalidCastException if the sender is not a Button, and the
            ' ArgumentException handler below does not catch it. A button name that matches
            ' neither case leaves _reportKbn at its previous value.
            Select Case DirectCast(sender, Button).Name
                Case PrintHyosiButton.Name
                    ' The report kind is stored in the field before ReportPrint runs.
                    Me._reportKbn = 0
                Case PrintUtiwakeButton.Name
                    Me._reportKbn = 8
            End Select

            '帳票印刷処理
            Me.ReportPrint()

        Catch ae As ArgumentException

            ' Only ArgumentException is shown to the user here, and any other exception propagates
            ' out of the click handler.
            ExceptionScreen.Display(ae)

        End Try

    End Sub

#End Region

#Region "データバインド関連メソッド"

    ''' <summary>
    ''' コンボボックスの選択項目設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetComboBoxListItems()

        Try
            ' Today's date is turned into a string by implicit conversion, so its format follows
            ' the current culture. The same value is used as the effective date for every list
            ' below.
            Dim strEffectiveDate As String = Date.Today

            '-- 登録・変更系 --
            '再)コードマスタ検索  
            Using codeMasterOperator = New CodeDataMasterDataOperator(Me.DatabaseConnectionName)

                '当所変更
                Me.SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Tousyo, codeMasterOperator, strEffectiveDate)

                '発注期間　　
                Me.SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Hattyu, codeMasterOperator, strEffectiveDate)

                '保証方法　　
                Me.SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.RecoveryMethod, codeMasterOperator, strEffectiveDate)

                'アップ　　
                Me.SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.ImageUp, codeMasterOperator, strEffectiveDate)

                '	搬入指定日　　
                Me.SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.DayOffTou, codeMasterOperator, strEffectiveDate)

                '	搬入指定日　　
                Me.SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.DayOffHen, codeMasterOperator, strEffectiveDate)

                'タイトル
                Me.SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Title, codeMasterOperator, strEffectiveDate)


                '敬称変更　　
                Me.SetCodeMasterComboboxList(DocumentPrintDefinition.ComboboxKinds.Honorific, codeMasterOperator, strEffectiveDate)

            End Using

            '-- 処理方法系(工種コンボボックス:123のみ) --
            Using divisionOperator = New DivisionMasterDataOperator(Me.DatabaseConnectionName)

                '見積作業区分
                Me.SetWorkKindComboboxList(divisionOperator, strEffectiveDate)

                '地区補正
                Me.SetAreaCorrectionComboboxList(divisionOperator, strEffectiveDate)

            End Using

        Catch ex As Exception

            ' A failure in any list is logged and rethrown, so the lists after the failing one are
            ' not loaded.
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' コンボボックスへの設定処理(コードマスター参照)
    ''' </summary>
    ''' <param name="comboboxKind">項目種類</param>
    ''' <param name="dop">コードマスターデータオペレータ</param>
    ''' <param name="effectiveDate">有効日付</param>
    ''' <remarks></remarks>
    Private Sub SetCodeMasterComboboxList(ByVal comboboxKind As DocumentPrintDefinition.ComboboxKinds, ByRef dop As CodeDataMasterDataOperator, ByVal effectiveDate As String)

        ' With no operator the method returns quietly and the combo box keeps its current items.
        If dop Is Nothing Then Return

        Try
            Dim cde As New CodeDataEntity With {.EffectiveDate = effectiveDate}
            Dim lst As New List(Of ComboboxListTargets)

            ' A VB Case with an empty body does not fall through, so Title, Honorific, the address
            ' kinds and TikuHosei set neither a code ID nor a target. For these kinds the query
            ' still runs but no control is filled.
            Select Case comboboxKind
                Case DocumentPrintDefinition.ComboboxKinds.Tousyo
                    cde.CodeId = "ZZA01008" '当所変更 
                    lst.Add(New ComboboxListTargets(Me.TosyoHenkoComboBoxEx, False, "", ""))

                Case DocumentPrintDefinition.ComboboxKinds.Hattyu
                    cde.CodeId = "ZZA01009" '発注期間　　
                    lst.Add(New ComboboxListTargets(Me.HatKikanComboBoxEx, False, "", ""))

                Case DocumentPrintDefinition.ComboboxKinds.RecoveryMethod
                    cde.CodeId = "KJA01003" '保証方法　　
                    lst.Add(New ComboboxListTargets(Me.HosyoHohoComboBoxEx, False, "", ""))

                Case DocumentPrintDefinition.ComboboxKinds.ImageUp
                    cde.CodeId = "KJA01001" 'アップ　　
                    lst.Add(New ComboboxListTargets(Me.ImageUpComboBoxEx, False, "", ""))

                Case DocumentPrintDefinition.ComboboxKinds.DayOffTou
                    cde.CodeId = "KJA01007" '	搬入指定日　　
                    lst.Add(New ComboboxListTargets(Me.DayOffTouComboBoxEx, False, "", ""))

                Case DocumentPrintDefinition.ComboboxKinds.DayOffHen
                    ' Uses the same code ID as DayOffTou, so both delivery-date combo boxes get
                    ' the same list.
                    cde.CodeId = "KJA01007" '	搬入指定日　　
                    lst.Add(New ComboboxListTargets(Me.DayOffHenComboBoxEx, False, "", ""))

                Case DocumentPrintDefinition.ComboboxKinds.Title
                Case DocumentPrintDefinition.ComboboxKinds.Honorific

                    ' 所在地　　
                Case DocumentPrintDefinition.ComboboxKinds.Address0

                    ' 所在地　　
                Case DocumentPrintDefinition.ComboboxKinds.Address1

                Case DocumentPrintDefinition.ComboboxKinds.TikuHosei

            End Select

            Dim dtb As DataTable = Nothing
            dtb = dop.GetCodeDataMasterData(cde)

            ' A query with zero rows binds nothing, and the combo boxes keep what they had.
            If dtb.Rows.Count > 0 Then
                For Each listItem In lst
                    ' The custom first item is used when either its value or its display text is
                    ' non-empty. Every target above passes "" for both, so each goes to the else
                    ' branch with IsInsertBlank False, giving a list with no blank row.
                    If Not listItem.FirstValue.Equals(String.Empty) OrElse _
                       Not listItem.FirstDisplay.Equals(String.Empty) Then
                        'ブランクがある場合
                        Me.SetComboListItem(listItem.TargetControl, dtb, listItem.FirstValue, listItem.FirstDisplay)
                    Else
                        'ブランクがない場合
                        Me.SetComboListItem(listItem.TargetControl, dtb, listItem.IsInsertBlank)
                    End If
                Next
            End If

        Catch ex As Exception

            ' Logged here and rethrown to SetComboBoxListItems, which logs it again.
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' コンボボックスへの設定処理
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <param name="data"></param>
    ''' <param name="insertBlankItem"></param>
    ''' <remarks></remarks>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, ByVal data As DataTable, Optional ByVal insertBlankItem As Boolean = False)

        ' The data table must have code_key and name1 columns, because they are bound as the value
        ' member and the display member.
        Try

            ' バインド処理
            ctrl.SetListItems(data, "code_key", "name1", insertBlankItem)

        Catch ex As Exception

            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' コンボボックスへの設定処理(ブランク初期値あり)
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <param name="data"></param>
    ''' <param name="firstListValue">空の列のValue</param>
    ''' <param name="firstListDisplay">空の列のDisplay</param>
    ''' <remarks></remarks>
    Private Sub SetComboListItem(ByRef ctrl As ComboBoxEx, ByVal data As DataTable, ByVal firstListValue As String, ByVal firstListDisplay As String)

        ' This overload puts the given value and display pair first, before the table rows,
        ' instead of an optional blank item.
        Try

            ' バインド処理
            ctrl.SetListItems(data, "code_key", "name1", firstListValue, firstListDisplay)

        Catch ex As Exception

            ' Same log-and-rethrow handling as the other overload, so binding errors reach the
            ' caller.
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

#End Region

#End Region

End Class
End Namespace
