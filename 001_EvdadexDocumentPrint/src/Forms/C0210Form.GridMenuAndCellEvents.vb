' Provides the context-menu editing and the cell events of the detail grid, which work on the rows
' of _DetailData. Each menu step finds the DataRow whose ID equals column 4 of the grid row stored
' in _GridViewRow, then inserts, copies, re-levels or hides rows. It writes a step code into their
' UNDO column, stores the same code in _UndoNo and calls WorkTypeCalculation with it. Undo then
' looks for rows carrying the code in _UndoNo and reverses the change. Rows are hidden with
' DISPFLG "0" rather than removed, so deletes can be shown again. CellEnter must run first,
' because it sets _GridViewRow and decides which menu items are enabled.
Imports System.ComponentModel
Imports Tortalix.Standard.Base
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Core
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging.NLogManager
Imports Tortalix.Standard.Model
Imports Tortalix.Standard.Properties.Resources
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Business
Imports Evdadex.DocumentPrint.Business.Common

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "変数定義"
    '                                 '0:元に戻す初期情報 1:挿入した行を削除
    '                                 '2:削除した行を戻す 3:複写した行を選択中
    '                                 '4:貼り付け 5:前行の行の複写
#End Region

#Region "サブルーチン"

#Region "ユーティリティーメニュー処理サブルーチン"

    ''' <summary>
    ''' <para>機能      : 元に戻す印の消去処理</para>
    ''' <para>備考      : Each menu step calls this before it marks its own rows, so undo acts on that step's
    ''' rows only. A copy's "3" stays for a later paste; a new copy passes False to drop it.</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearUndoMarks(ByVal wKeepCopy As Boolean)
        ' After this loop each row, hidden ones included, holds "0", or still holds "3" when
        ' wKeepCopy is True and it was the copied row.
        For Each objcmd As DataRow In _DetailData.Rows
            If Not (wKeepCopy AndAlso objcmd("UNDO") = "3") Then objcmd("UNDO") = "0"
        Next
    End Sub

    ''' <summary>
    ''' <para>機能      : 元に戻す処理</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem.Click
        ' Cancel changes nothing. On OK, _UndoNo picks the code to look for: beyond the region's
        ' list, 6 and 7 are level changes and 8 is a work-type delete.
        If MsgBox("元に戻します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Select Case _UndoNo
                Case 1       '行の挿入
                    For Each objcmd As DataRow In _DetailData.Rows
                        If objcmd("UNDO") = "1" Then
                            _DetailData.Rows.Remove(objcmd)
                            ' Exit For leaves the enumeration right after Remove, so the loop
                            ' never goes on over the changed row collection. One removal is enough
                            ' because an insert adds a single row.
                            Exit For
                        End If
                    Next
                ' A delete only hid the row, so setting DISPFLG back to "1" shows it in place.
                ' Clearing UNDO keeps a later undo from touching it again.
                Case 2       '行の削除
                    For Each objcmd As DataRow In _DetailData.Rows
                        If objcmd("UNDO") = "2" Then
                            objcmd("DISPFLG") = "1"
                            objcmd("UNDO") = "0"
                        End If
                    Next
                ' The same single-row removal as for an insert, applied to the row a paste added.
                Case 4       '行の貼付
                    For Each objcmd As DataRow In _DetailData.Rows
                        If objcmd("UNDO") = "4" Then
                            _DetailData.Rows.Remove(objcmd)
                            Exit For
                        End If
                    Next
                ' Removes the one row that the previous-row copy added next to its source.
                Case 5       '上行の複写
                    For Each objcmd As DataRow In _DetailData.Rows
                        If objcmd("UNDO") = "5" Then
                            _DetailData.Rows.Remove(objcmd)
                            Exit For
                        End If
                    Next
                ' Reverses a level decrease: Level goes back up by one and KOSHU is trimmed and
                ' rebuilt with Level+1 leading spaces. Example: a row moved from 2 to 1 returns to
                ' 2, and the loop from 0 to 2 gives three spaces before the name.
                Case 6       'レベルの減少
                    For Each objcmd As DataRow In _DetailData.Rows
                        If objcmd("UNDO") = "6" Then
                            Dim wLevel As Integer = 0
                            wLevel = objcmd("Level")
                            objcmd("Level") = wLevel + 1
                            objcmd("UNDO") = "0"
                            wLevel = objcmd("Level")
                            Dim wKOSHU As String = String.Empty
                            Dim spName As String = String.Empty
                            For i As Integer = 0 To wLevel
                                wKOSHU = wKOSHU & " "
                            Next
                            spName = Trim(objcmd("KOSHU"))
                            objcmd("KOSHU") = wKOSHU & spName
                        End If
                    Next
                ' Reverses a level increase the same way with Level minus one. Example: a row
                ' moved from 2 to 3 returns to 2 and again gets three leading spaces.
                Case 7       'レベルの増加
                    For Each objcmd As DataRow In _DetailData.Rows
                        If objcmd("UNDO") = "7" Then
                            Dim wLevel As Integer = 0
                            wLevel = objcmd("Level")
                            objcmd("Level") = wLevel - 1
                            objcmd("UNDO") = "0"
                            wLevel = objcmd("Level")
                            Dim wKOSHU As String = String.Empty
                            Dim spName As String = String.Empty
                            For i As Integer = 0 To wLevel
                                wKOSHU = wKOSHU & " "
                            Next
                            spName = Trim(objcmd("KOSHU"))
                            objcmd("KOSHU") = wKOSHU & spName
                        End If
                    Next
                ' Shows again every row a work-type delete hid: the selected row plus the deeper
                ' rows after it. This is why the loop does not stop at the first match.
                Case 8       '工種の削除
                    For Each objcmd As DataRow In _DetailData.Rows
                        If objcmd("UNDO") = "8" Then
                            objcmd("DISPFLG") = "1"
                            objcmd("UNDO") = "0"
                        End If
                    Next
            End Select
            '再計算
            WorkTypeCalculation(0)
            ' Resetting _UndoNo and disabling the item allows one undo per step; another undo
            ' needs a new edit first.
            _UndoNo = 0
            UndoToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' <para>機能      : 行の挿入処理</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InsertRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertRowToolStripMenuItem.Click
        If MsgBox("選択されている行に挿入します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ' The ID in grid column 4 is used to find the DataRow because _DetailData also holds
            ' hidden rows, so grid and table indexes can differ.
            Dim wStrID As String = UtiwakeDataGridViewEx.Item(4, _GridViewRow).Value
            ' wRowIndex counts the table rows passed before the match, hidden rows included, so it
            ' ends as the selected row's table position.
            Dim wRowIndex As Integer = 0
            Dim wRow As DataRow = _DetailData.NewRow
            ClearUndoMarks(True)
            For Each objcmd As DataRow In _DetailData.Rows
                If objcmd("ID") = wStrID Then
                    ' The new row takes the selected row's Level, so it sits at the same depth,
                    ' and starts with an empty name and amount "0". Its ID is a prefix plus a new
                    ' GUID, so it matches no existing ID.
                    wRow("NO") = "99"
                    wRow("Level") = objcmd("Level")
                    wRow("KOSHU") = ""
                    wRow("KINGAKU") = "0"
                    wRow("ID") = "I01" & Guid.NewGuid().ToString()
                    wRow("DISPFLG") = "1"
                    wRow("UNDO") = "1"
                    ' Inserting at the selected row's own index puts the new row just above it.
                    ' Example: the selected row at index 3 stays in the table but moves to 4, and
                    ' the new row takes index 3.
                    _DetailData.Rows.InsertAt(wRow, wRowIndex)
                    Exit For
                End If
                wRowIndex = wRowIndex + 1
            Next
            '再計算
            WorkTypeCalculation(1)
            ' _UndoNo 1 tells the undo handler to remove the single row marked "1".
            _UndoNo = 1
            UndoToolStripMenuItem.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' <para>機能      : 行の削除処理</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteRowToolStripMenuItem.Click
        If MsgBox("選択されている行を削除します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Dim wStrID As String = UtiwakeDataGridViewEx.Item(4, _GridViewRow).Value
            ClearUndoMarks(True)
            For Each objcmd As DataRow In _DetailData.Rows
                If objcmd("ID") = wStrID Then
                    ' The row is hidden rather than removed, so undo can show it again by
                    ' resetting DISPFLG; UNDO "2" marks which row that is.
                    objcmd("DISPFLG") = "0"
                    objcmd("UNDO") = "2"
                    Exit For
                End If
            Next
            '再計算
            WorkTypeCalculation(2)
            ' _UndoNo 2 lets undo find the hidden row by its "2" mark.
            _UndoNo = 2
            UndoToolStripMenuItem.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' <para>機能      : 行の複写処理</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        ' Copy asks for no confirmation and changes no data; it only marks the source row for a
        ' later paste.
        Dim wStrID As String = UtiwakeDataGridViewEx.Item(4, _GridViewRow).Value
        ' False drops any earlier copy mark, so at most one row carries "3" and paste copies the
        ' latest selection.
        ClearUndoMarks(False)
        For Each objcmd As DataRow In _DetailData.Rows
            If objcmd("ID") = wStrID Then
                objcmd("UNDO") = "3"
                Exit For
            End If
        Next
        '再計算
        WorkTypeCalculation(3)
        ' The undo item's Enabled state is left as it was; only paste is switched on, and it stays
        ' on until a paste consumes the mark.
        _UndoNo = 3
        PastedToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' <para>機能      : 行の貼り付け処理</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PastedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PastedToolStripMenuItem.Click
        ' The selected row only gives the insert position; the values come from the row marked
        ' "3".
        Dim wStrID As String = UtiwakeDataGridViewEx.Item(4, _GridViewRow).Value
        Dim wRowIndex As Integer = 0
        Dim wRow As DataRow = _DetailData.NewRow
        ClearUndoMarks(True)
        For Each objcmd As DataRow In _DetailData.Rows
            ' Only the first row marked "3" is copied; ClearUndoMarks(True) above kept that mark
            ' while resetting all others.
            If objcmd("UNDO") = "3" Then
                ' Level and KOSHU are copied as they are, so the pasted row keeps the source's
                ' depth and indent wherever it is placed.
                wRow("NO") = objcmd("NO")
                wRow("Level") = objcmd("Level")
                wRow("KOSHU") = objcmd("KOSHU")
                wRow("KINGAKU") = objcmd("KINGAKU")
                wRow("ID") = "I04" & Guid.NewGuid().ToString()
                wRow("DISPFLG") = "1"
                wRow("UNDO") = "4"
                objcmd("UNDO") = "0"
                ' The new row goes at the selected row's own position in _DetailData (found by its
                ' ID), which puts it above that row.
                _DetailData.Rows.InsertAt(wRow, _DetailData.Rows.IndexOf(_DetailData.Select("ID = '" & wStrID & "'")(0)))
                Exit For
            End If
            wRowIndex = wRowIndex + 1
        Next
        '再計算
        WorkTypeCalculation(4)
        _UndoNo = 4
        ' Paste can be used once per copy. The source row's "3" marker was cleared above.
        PastedToolStripMenuItem.Enabled = False
        UndoToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' <para>機能      : 前行の複写処理</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PastLineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PastLineToolStripMenuItem.Click
        If MsgBox("選択されている前の行を複写します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ' The row above the selection is the source; CellEnter disables this item on the first
            ' row, which has none.
            Dim wStrID As String = UtiwakeDataGridViewEx.Item(4, _GridViewRow - 1).Value
            ' wRowIndex ends as the table index of the source row, counting hidden rows too.
            Dim wRowIndex As Integer = 0
            Dim wRow As DataRow = _DetailData.NewRow
            ClearUndoMarks(True)
            For Each objcmd As DataRow In _DetailData.Rows
                If objcmd("ID") = wStrID Then
                    ' The copy takes all values from the source row; only ID, DISPFLG and UNDO are
                    ' new.
                    wRow("NO") = objcmd("NO")
                    wRow("Level") = objcmd("Level")
                    wRow("KOSHU") = objcmd("KOSHU")
                    wRow("KINGAKU") = objcmd("KINGAKU")
                    wRow("ID") = "I05" & Guid.NewGuid().ToString()
                    wRow("DISPFLG") = "1"
                    wRow("UNDO") = "5"
                    ' Inserting at source index + 1 places the copy directly after the source row
                    ' in the table. Example: a source at index 5 puts the copy at 6, which is the
                    ' selected row's old position unless hidden rows lie between them.
                    _DetailData.Rows.InsertAt(wRow, wRowIndex + 1)
                    Exit For
                End If
                wRowIndex = wRowIndex + 1
            Next
            '再計算
            WorkTypeCalculation(5)
            ' _UndoNo 5 makes undo remove the one row marked "5", the copy added here.
            _UndoNo = 5
            UndoToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' <para>機能      : レベルの減少処理</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LevelUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LevelUpToolStripMenuItem.Click
        If MsgBox("選択されている行のレベルを上げます。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Dim wStrID As String = UtiwakeDataGridViewEx.Item(4, _GridViewRow).Value
            ClearUndoMarks(True)
            For Each objcmd As DataRow In _DetailData.Rows
                If objcmd("ID") = wStrID Then
                    Dim wLevel As Integer = 0
                    wLevel = objcmd("Level")
                    ' Moving up means Level minus one. KOSHU is then trimmed and re-indented with
                    ' Level+1 spaces, so a row going from 3 to 2 ends with three leading spaces.
                    ' Trim also drops any trailing spaces of the name.
                    objcmd("Level") = wLevel - 1
                    objcmd("UNDO") = "6"
                    wLevel = objcmd("Level")
                    Dim wKOSHU As String = String.Empty
                    Dim spName As String = String.Empty
                    For i As Integer = 0 To wLevel
                        wKOSHU = wKOSHU & " "
                    Next
                    spName = Trim(objcmd("KOSHU"))
                    objcmd("KOSHU") = wKOSHU & spName
                    Exit For
                End If
            Next
            '再計算
            WorkTypeCalculation(6)
            ' _UndoNo 6 makes undo add the level back and re-indent the row.
            _UndoNo = 6
            UndoToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' <para>機能      : レベルの増加処理</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LevelDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LevelDownToolStripMenuItem.Click
        If MsgBox("選択されている行のレベルを下げます。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Dim wStrID As String = UtiwakeDataGridViewEx.Item(4, _GridViewRow).Value
            ClearUndoMarks(True)
            For Each objcmd As DataRow In _DetailData.Rows
                If objcmd("ID") = wStrID Then
                    Dim wLevel As Integer = 0
                    wLevel = objcmd("Level")
                    ' Moving down means Level plus one, re-indented the same way. Example: 1
                    ' becomes 2, and the loop from 0 to 2 gives three leading spaces.
                    objcmd("Level") = wLevel + 1
                    objcmd("UNDO") = "7"
                    wLevel = objcmd("Level")
                    Dim wKOSHU As String = String.Empty
                    Dim spName As String = String.Empty
                    For i As Integer = 0 To wLevel
                        wKOSHU = wKOSHU & " "
                    Next
                    spName = Trim(objcmd("KOSHU"))
                    objcmd("KOSHU") = wKOSHU & spName
                    Exit For
                End If
            Next
            '再計算
            WorkTypeCalculation(7)
            ' _UndoNo 7 makes undo take the level back down and re-indent.
            _UndoNo = 7
            UndoToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' <para>機能      : 工種の削除処理</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem1.Click
        If MsgBox("選択されている工種を削除します。", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Dim wStrID As String = UtiwakeDataGridViewEx.Item(4, _GridViewRow).Value
            Dim wEndFlg As Integer = 0
            Dim wIndexLevel As Integer = 0
            ClearUndoMarks(True)
            For Each objcmd As DataRow In _DetailData.Rows
                ' Rows before the selected one match no branch and are skipped. From the match on,
                ' wEndFlg 1 makes the loop hide each following row whose Level is greater than the
                ' selected row's Level, which is its subtree.
                If objcmd("ID") = wStrID And wEndFlg = 0 Then
                    objcmd("DISPFLG") = "0"
                    objcmd("UNDO") = "8"
                    wIndexLevel = objcmd("Level")
                    wEndFlg = 1
                ElseIf wEndFlg = 1 And wIndexLevel < objcmd("Level") Then
                    objcmd("DISPFLG") = "0"
                    objcmd("UNDO") = "8"
                ElseIf wEndFlg = 1 And wIndexLevel >= objcmd("Level") Then
                    Exit For
                End If
            Next
            '再計算
            WorkTypeCalculation(8)
            ' _UndoNo 8 makes undo show every row marked "8" again.
            _UndoNo = 8
            UndoToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' <para>機能      : 宛先を削除する機能</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DelAtena0_Click(sender As Object, e As EventArgs) Handles DelAtena0.Click
        Dim strSelectedValue As String = String.Empty
        ' CType turns an empty selection into Nothing. The value and index 0 go to DeleteAtena,
        ' which acts on the first recipient combo.
        strSelectedValue = CType(Atena0ComboBoxEx.SelectedValue, String)
        DeleteAtena(0, strSelectedValue)
    End Sub


    ''' <summary>
    ''' <para>機能      : 宛先を削除する機能</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DelAtena1_Click(sender As Object, e As EventArgs) Handles DelAtena1.Click
        Dim strSelectedValue As String = String.Empty
        ' Same as the first recipient, with index 1 and the second combo's selected value.
        strSelectedValue = CType(Atena1ComboBoxEx.SelectedValue, String)
        DeleteAtena(1, strSelectedValue)
    End Sub
#End Region

#Region "DataGridView用のイベント"
    ''' <summary>
    ''' <para>機能      : 内訳書DataGridViewのCellEnterイベント</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UtiwakeDataGridViewEx_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles UtiwakeDataGridViewEx.CellEnter

        '選択された行を保持する

        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            ' _GridViewRow is the link from the grid to _DetailData for the menu and cell
            ' handlers, which all read the ID in column 4 of this row.
            _GridViewRow = e.RowIndex
            ContextMenuStrip1.Enabled = True
            '先頭行には前行が無いので前行の複写は不可
            PastLineToolStripMenuItem.Enabled = e.RowIndex > 0
            With UtiwakeDataGridViewEx
                '工種の項目を変更するへッダーの項目を並び替え
                '追加空白行判定
                If e.RowIndex <> .Rows.Count - 1 Then
                    ' Reached for every row except the grid's last, which the check above treats
                    ' as the appended blank row; there, header, read-only flags and menu items
                    ' keep their previous state. Column 1 holds the row's Level.
                    Dim wLevel As Integer = .Item(1, e.RowIndex).Value
                    ' Column 2's header marks the current level with a filled circle among three
                    ' positions. Level 0 leaves all three open, and levels above 3 leave the
                    ' header unchanged.
                    Select Case wLevel
                        Case 0
                            .Columns(2).HeaderText = "〇①　　〇➁　　〇➂"
                        Case 1
                            .Columns(2).HeaderText = "●①　　〇➁　　〇➂"
                        Case 2
                            .Columns(2).HeaderText = "〇①　　●➁　　〇➂"
                        Case 3
                            .Columns(2).HeaderText = "〇①　　〇➁　　●➂"
                    End Select
                    'レベル設定の項目を変更する
                    Select Case e.ColumnIndex
                        ' Only entering column 3 changes its read-only flag; column 2 has an empty
                        ' case and other columns do nothing. The amount is editable at one level
                        ' only: index 0 allows level 2 without items and level 1 with them, index
                        ' 1 allows level 3 and index 2 allows level 1. Other indexes leave the
                        ' flag as it was.
                        Case 2
                        Case 3
                            Select Case KosyuSuComboBoxEx.SelectedIndex
                                '0は無 1は標2は第3 1234は大中小細
                                Case 0
                                    'レイアウトに項目がなし
                                    If _HimokuAri = False Then
                                        If .Item(1, e.RowIndex).Value = 2 Then
                                            .Item(3, e.RowIndex).ReadOnly = False
                                        Else
                                            .Item(3, e.RowIndex).ReadOnly = True
                                        End If
                                        'レイアウトに項目あり
                                    Else
                                        If .Item(1, e.RowIndex).Value = 1 Then
                                            .Item(3, e.RowIndex).ReadOnly = False
                                        Else
                                            .Item(3, e.RowIndex).ReadOnly = True
                                        End If
                                    End If
                                Case 1
                                    If .Item(1, e.RowIndex).Value = 3 Then
                                        .Item(3, e.RowIndex).ReadOnly = False
                                    Else
                                        .Item(3, e.RowIndex).ReadOnly = True
                                    End If
                                Case 2
                                    If .Item(1, e.RowIndex).Value = 1 Then
                                        .Item(3, e.RowIndex).ReadOnly = False
                                    Else
                                        .Item(3, e.RowIndex).ReadOnly = True
                                    End If
                            End Select
                    End Select

                    ' In the listed cases, LevelUp is on only at level 2 or deeper. LevelDown is
                    ' on from level 1 up to one less than the deepest level (2 for index 0 without
                    ' items, 3 for index 1), and work-type delete is off at that deepest level.
                    ' Index 0 with items and index 2 list only levels 0 and 1, and level 1
                    ' switches all three off. Combinations not listed keep the state left by the
                    ' previous row.
                    Select Case KosyuSuComboBoxEx.SelectedIndex
                        '0は無 1は標2は第3 1234は大中小細
                        Case 0
                            If _HimokuAri = False Then
                                Select Case wLevel
                                    Case 0
                                        LevelUpToolStripMenuItem.Enabled = False
                                        LevelDownToolStripMenuItem.Enabled = False
                                        DeleteToolStripMenuItem1.Enabled = True
                                    Case 1
                                        LevelUpToolStripMenuItem.Enabled = False
                                        LevelDownToolStripMenuItem.Enabled = True
                                        DeleteToolStripMenuItem1.Enabled = True
                                    Case 2
                                        LevelUpToolStripMenuItem.Enabled = True
                                        LevelDownToolStripMenuItem.Enabled = False
                                        DeleteToolStripMenuItem1.Enabled = False
                                End Select
                            Else
                                Select Case wLevel
                                    Case 0
                                        LevelUpToolStripMenuItem.Enabled = False
                                        LevelDownToolStripMenuItem.Enabled = False
                                        DeleteToolStripMenuItem1.Enabled = True
                                    Case 1
                                        LevelUpToolStripMenuItem.Enabled = False
                                        LevelDownToolStripMenuItem.Enabled = False
                                        DeleteToolStripMenuItem1.Enabled = False
                                End Select
                            End If
                        Case 1
                            Select Case wLevel
                                Case 0
                                    LevelUpToolStripMenuItem.Enabled = False
                                    LevelDownToolStripMenuItem.Enabled = False
                                    DeleteToolStripMenuItem1.Enabled = True
                                Case 1
                                    LevelUpToolStripMenuItem.Enabled = False
                                    LevelDownToolStripMenuItem.Enabled = True
                                    DeleteToolStripMenuItem1.Enabled = True
                                Case 2
                                    LevelUpToolStripMenuItem.Enabled = True
                                    LevelDownToolStripMenuItem.Enabled = True
                                    DeleteToolStripMenuItem1.Enabled = True
                                Case 3
                                    LevelUpToolStripMenuItem.Enabled = True
                                    LevelDownToolStripMenuItem.Enabled = False
                                    DeleteToolStripMenuItem1.Enabled = False
                            End Select
                        Case 2
                            Select Case wLevel
                                Case 0
                                    LevelUpToolStripMenuItem.Enabled = False
                                    LevelDownToolStripMenuItem.Enabled = False
                                    DeleteToolStripMenuItem1.Enabled = True
                                Case 1
                                    LevelUpToolStripMenuItem.Enabled = False
                                    LevelDownToolStripMenuItem.Enabled = False
                                    DeleteToolStripMenuItem1.Enabled = False
                            End Select

                    End Select

                    .CurrentCell = .Item(e.ColumnIndex, e.RowIndex)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' <para>機能      : 内訳書DataGridViewのCellValueChangedイベント</para>
    ''' <para>備考      : 工種の項目や数量の変更を帳表内容に更新する</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UtiwakeDataGridViewEx_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles UtiwakeDataGridViewEx.CellValueChanged
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            With UtiwakeDataGridViewEx
                Dim strID As String
                ' The ID and values are read from the row stored in _GridViewRow, not from
                ' e.RowIndex. Only KOSHU and KINGAKU (grid columns 2 and 3) are written back, and
                ' the first matching ID ends the loop.
                strID = CType(.Item(4, _GridViewRow).Value, String)
                For Each objcmd As DataRow In _DetailData.Rows
                    If objcmd("ID") = strID Then
                        objcmd("KOSHU") = .Item(2, _GridViewRow).Value
                        objcmd("KINGAKU") = .Item(3, _GridViewRow).Value
                        Exit For
                    End If
                Next

                '再計算
                WorkTypeCalculation(0)
            End With

        End If
    End Sub

    ''' <summary>
    ''' <para>機能      : 生コードの工種から帳表に展開する機能</para>
    ''' <para>備考      : </para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub KosyuDataGridViewEx_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles KosyuDataGridViewEx.CellDoubleClick
        ' _GridViewRow, set by CellEnter, names the detail row whose KOSHU is replaced by the
        ' double-clicked work type.
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 And _GridViewRow >= 0 Then
            With UtiwakeDataGridViewEx
                If e.RowIndex <= KosyuDataGridViewEx.Rows.Count - 1 Then
                    Dim strID As String
                    strID = CType(.Item(4, _GridViewRow).Value, String)
                    For Each objcmd As DataRow In _DetailData.Rows
                        If objcmd("ID") = strID Then
                            Dim wLength As Integer = objcmd("Level")
                            Dim wKOSHU As String = String.Empty
                            ' The name from column 1 of the double-clicked list row gets Level+1
                            ' leading spaces, the same indent rule the level handlers use.
                            ' Example: Level 1 gives two spaces before the name.
                            For i As Integer = 0 To wLength
                                wKOSHU = wKOSHU & " "
                            Next
                            objcmd("KOSHU") = wKOSHU & KosyuDataGridViewEx.Item(1, e.RowIndex).Value
                            Exit For
                        End If
                    Next

                    '再計算
                    WorkTypeCalculation(0)
                End If
            End With
        End If

    End Sub

#End Region

#End Region
End Class
End Namespace
