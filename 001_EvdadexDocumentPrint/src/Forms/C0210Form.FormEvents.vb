' Handles the form's events: setup stores the passed-in entity in _initData and fixes the grids'
' editable columns. The Save, Delete and New buttons confirm with a message box, clear the inputs
' and the area label, then reload the construction list. Clicking a breakdown-grid row records it
' in _GridViewRow and enables the context menu. The click then decides which cells and menu
' actions are allowed from the row's level, the count combo's index and _HimokuAri. Most handlers
' pass caught exceptions to ExceptionScreen.Display.
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Operations

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "定数・変数"
#End Region

#Region "初期化"

    ''' <summary>
    ''' Base initialization runs first, so the form-specific setup in InitializeLocalForm can rely
    ''' on what the base form prepared.
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        '画面固有の初期化処理を行う
        InitializeLocalForm()
    End Sub

    Protected Overrides Sub SettingInitializeData()
        ' When no data was passed, _initData keeps its previous value. DirectCast throws if
        ' InitializeData holds any type other than DocumentPrintEntity.
        If InitializeData IsNot Nothing Then
            _initData = DirectCast(InitializeData, Evdadex.DocumentPrint.Entities.DocumentPrintEntity)
        End If
    End Sub

    Protected Overrides Sub SettingComponents()
        ' Cast to DataGridView to reach the base grid's properties. Columns 0 and 1 are fixed
        ' read-only. Columns 2 and 3 start editable, but column 3 is switched per cell in
        ' UtiwakeDataGridViewEx_CellClick.
        With DirectCast(UtiwakeDataGridViewEx, DataGridView)
            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(2).ReadOnly = False
            .Columns(3).ReadOnly = False

            ' With auto-generation off, binding a DataTable fills only the designed columns, so
            ' the column indexes used above stay valid.
            .AutoGenerateColumns = False
        End With

        DirectCast(KosyuDataGridViewEx, DataGridView).AutoGenerateColumns = False
        DirectCast(KojiDataGridViewEx, DataGridView).AutoGenerateColumns = False

        'コンテキストメニューの初期状態処理
        PastedToolStripMenuItem.Enabled = False 'Pasteコマンド
        ' The paste and undo commands start disabled.
        UndoToolStripMenuItem.Enabled = False   'Undoコマンド
        ' The whole context menu stays disabled until a breakdown-grid row is clicked, which
        ' enables it.
        ContextMenuStrip1.Enabled = False       'コンテクストメニュー
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
        ' Only ArgumentException is caught here, so any other exception from printing leaves the
        ' handler unhandled.
        Try
            PrintEstimateData()
        Catch ex As ArgumentException
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        '工事の保存
        Try
            ' Cancel does nothing. After inserting, the inputs are cleared and the list is
            ' reloaded, so the saved construction appears in the construction grid.
            If MsgBox("工事を保存します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                InsertEstimateData()
                'クリア処理
                ClearInputItems()
                TikuLabelEx1.Text = ""
                GetConstructionlist()
            End If
        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    Private Sub DelButton_Click(sender As Object, e As EventArgs) Handles DelButton.Click
        '工事削除
        Try
            If MsgBox("工事を削除します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ' Same sequence as saving: confirm, delete, clear the inputs and label, then
                ' reload the list so the deleted construction drops out.
                DeleteEstimadeData()
                'クリア処理
                ClearInputItems()
                TikuLabelEx1.Text = ""
                GetConstructionlist()
            End If
        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Answering No returns before anything is cleared. Yes discards the edits and refreshes the
    ''' construction list.
    ''' </summary>
    Private Sub NewButton_Click(sender As Object, e As EventArgs) Handles NewButton.Click
        '新規作成ボタン処理 クリア処理
        Try
            '新規作成でクリア処理
            If MsgBox("編集中のデータは破棄されます。よろしいですか？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return

            ClearInputItems()
            TikuLabelEx1.Text = ""
            '工事一覧表への反映
            GetConstructionlist()
        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The flag is set before GetDetailData runs, so the detail fetch sees it. The handler fires on
    ''' every index change, including changes made from code, and it rebuilds the detail grid each
    ''' time.
    ''' </summary>
    Public Sub KosyuSuComboBoxEx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles KosyuSuComboBoxEx.SelectedIndexChanged
        '工種数の切り替え
        _initData.ChangeTableOfCommon = 1
        Dim dt As DataTable = GetDetailData()
        SetDetailData(dt)
    End Sub

    Private Sub HasuCheckBoxEx1_CheckedChanged(sender As Object, e As EventArgs) Handles HasuCheckBoxEx1.CheckedChanged
        ' Any toggle of the checkbox redisplays the construction data.
        DispConstractionData()
    End Sub

    Private Sub KojiDataGridViewEx_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles KojiDataGridViewEx.CellDoubleClick
        With KojiDataGridViewEx
            ' Header cells report index -1, so header clicks are ignored.
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            If e.RowIndex > KojiDataGridViewEx.Rows.Count - 1 Then Exit Sub
            ' Column 0 of the clicked row holds the construction number. Once it is in _initData,
            ' the general data, detail data and user mail data are loaded in that order.
            _initData.ConstructionNumber = KojiDataGridViewEx(0, e.RowIndex).Value
            GetGeneralCivilEngineeringData()
            GetGeneralCivilEngineeringDetailData()
            GetUserMasterDataMail()
        End With
    End Sub

    Private Sub UtiwakeDataGridViewEx_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles UtiwakeDataGridViewEx.CellClick
        ' Header clicks return before _GridViewRow changes or the menu is enabled.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim iLevel As Integer
        _GridViewRow = e.RowIndex

        ' The menu is enabled before the last-row check. On the last row the item states therefore
        ' stay as the previous click left them, and the current cell is not moved.
        ContextMenuStrip1.Enabled = True

        With UtiwakeDataGridViewEx

            '一番下の行にはメニューは表示しない。コピーも不可にする。
            If e.RowIndex = .Rows.Count - 1 Then Exit Sub

            '見た目のレベル
            iLevel = .Item(1, e.RowIndex).Value

            '印刷レベル表示
            Select Case iLevel
                ' Column 1 holds the row's level (0–3), and the column 2 header marks that level
                ' with a filled circle. Level 0 shows all circles hollow, and any other value
                ' leaves the header unchanged.
                Case 0 : .Columns(2).HeaderText = "〇①　　〇➁　　〇➂"
                Case 1 : .Columns(2).HeaderText = "●①　　〇➁　　〇➂"
                Case 2 : .Columns(2).HeaderText = "〇①　　●➁　　〇➂"
                Case 3 : .Columns(2).HeaderText = "〇①　　〇➁　　●➂"
            End Select

            'クラスレベル②を編集するときは、クラスレベル➂が有れば編集可
            Select Case e.ColumnIndex
                ' Column 2 needs no per-row check and stays editable as set in SettingComponents.
                Case 2 '特に編集可否設定なしでOK

                Case 3 '編集方法が異なるため、判定処理を行う。
                    ' Column 3 of a row is editable only when the row's level matches a target
                    ' chosen by the combo index. Index 0 targets level 1 with _HimokuAri and level
                    ' 2 without it, index 1 targets level 3, and index 2 targets level 1. For
                    ' example, at index 1 a level-2 row becomes read-only.
                    Select Case KosyuSuComboBoxEx.SelectedIndex

                        Case 0 '１工種の場合
                            If _HimokuAri Then
                                '项目がある場合
                                If .Item(1, e.RowIndex).Value = 1 Then
                                    .Item(3, e.RowIndex).ReadOnly = False
                                Else
                                    .Item(3, e.RowIndex).ReadOnly = True
                                End If
                            Else
                                '项目がない場合
                                If .Item(1, e.RowIndex).Value = 2 Then
                                    .Item(3, e.RowIndex).ReadOnly = False
                                Else
                                    .Item(3, e.RowIndex).ReadOnly = True
                                End If

                            End If

                        Case 1 '2工種の場合
                            If .Item(1, e.RowIndex).Value = 3 Then
                                .Item(3, e.RowIndex).ReadOnly = False
                            Else
                                .Item(3, e.RowIndex).ReadOnly = True
                            End If

                        Case 2 '3工種の場合
                            If .Item(1, e.RowIndex).Value = 1 Then
                                .Item(3, e.RowIndex).ReadOnly = False
                            Else
                                .Item(3, e.RowIndex).ReadOnly = True
                            End If
                    End Select
            End Select

            'コンテクストメニューの操作処理
            Select Case KosyuSuComboBoxEx.SelectedIndex
                ' Menu states depend on the combo index and the level. At index 0 without
                ' _HimokuAri, level 1 allows down and delete, while level 2 allows only up.
                Case 0 ' 1工種

                    If _HimokuAri Then

                        ' With _HimokuAri only levels 0 and 1 are listed. A level-2 row leaves all
                        ' three items as the previous click set them.
                        Select Case iLevel
                            Case 0 '1
                                LevelUpToolStripMenuItem.Enabled = False
                                LevelDownToolStripMenuItem.Enabled = False '①がレベルアップしてはいけない
                                DeleteToolStripMenuItem1.Enabled = True '何にもなくても消してよい。
                            Case 1 '1② 行種レベルがある
                                LevelUpToolStripMenuItem.Enabled = False
                                LevelDownToolStripMenuItem.Enabled = False '行種レベル2がレベルアップしてはならない
                                DeleteToolStripMenuItem1.Enabled = False
                        End Select
                    Else

                        Select Case iLevel
                            Case 0 '1
                                LevelUpToolStripMenuItem.Enabled = False
                                LevelDownToolStripMenuItem.Enabled = False '①がレベルアップしてはいけない
                                DeleteToolStripMenuItem1.Enabled = True '何にもなくても消してよい。
                            Case 1 '1②
                                LevelUpToolStripMenuItem.Enabled = False
                                LevelDownToolStripMenuItem.Enabled = True '①が下位減級してよい
                                DeleteToolStripMenuItem1.Enabled = True
                            Case 2 '1②➂
                                LevelUpToolStripMenuItem.Enabled = True   '➂が上位昇級してよい
                                LevelDownToolStripMenuItem.Enabled = False
                                DeleteToolStripMenuItem1.Enabled = False
                        End Select
                    End If
                ' At index 1, level 2 enables up, down and delete, while level 3 enables only up.
                Case 1 '2工種
                    Select Case iLevel
                        Case 0 '1
                            LevelUpToolStripMenuItem.Enabled = False
                            LevelDownToolStripMenuItem.Enabled = False '①がレベルアップしてはいけない
                            DeleteToolStripMenuItem1.Enabled = True '何にもなくても消してよい。
                        Case 1 '1②
                            LevelUpToolStripMenuItem.Enabled = False '②が上位昇級できない
                            LevelDownToolStripMenuItem.Enabled = True   '②が下位減級してよい
                            DeleteToolStripMenuItem1.Enabled = True '➂があれば消してよい。
                        Case 2 '1②③
                            LevelUpToolStripMenuItem.Enabled = True  '③が上位昇級してよい
                            LevelDownToolStripMenuItem.Enabled = True   '③が下位減級してよい
                            DeleteToolStripMenuItem1.Enabled = True '➂があれば消してよい。
                        Case 3 '行種レベル」3
                            LevelUpToolStripMenuItem.Enabled = True   '③が上位昇級してよい
                            LevelDownToolStripMenuItem.Enabled = False
                            DeleteToolStripMenuItem1.Enabled = False
                    End Select
                ' At index 2 both branches set the same states: level 0 allows only delete, and
                ' level 1 allows down and delete. After the menu states are set, the clicked cell
                ' becomes the current cell, once its ReadOnly state is already decided.
                Case 2 ' 3工種
                    If _HimokuAri Then

                        Select Case iLevel

                            Case 0 '1
                                LevelUpToolStripMenuItem.Enabled = False
                                LevelDownToolStripMenuItem.Enabled = False '①がレベルアップしてはいけない
                                DeleteToolStripMenuItem1.Enabled = True '何にもなくても消してよい。
                            Case 1 '2
                                LevelUpToolStripMenuItem.Enabled = False
                                LevelDownToolStripMenuItem.Enabled = True '①がレベルアップしてはいけない
                                DeleteToolStripMenuItem1.Enabled = True '何にもなくても消してよい。

                        End Select

                    Else

                        Select Case iLevel
                            Case 0 '1
                                LevelUpToolStripMenuItem.Enabled = False
                                LevelDownToolStripMenuItem.Enabled = False '①がレベルアップしてはいけない
                                DeleteToolStripMenuItem1.Enabled = True '何にもなくても消してよい。
                            Case 1 '2
                                LevelUpToolStripMenuItem.Enabled = False
                                LevelDownToolStripMenuItem.Enabled = True '①がレベルアップしてはいけない
                                DeleteToolStripMenuItem1.Enabled = True '何にもなくても消してよい。
                        End Select
                    End If

            End Select

            'クリック箇所をCurrentCellに設定
            .CurrentCell = .Item(e.ColumnIndex, e.RowIndex)

        End With


    End Sub
#End Region


End Class
End Namespace
