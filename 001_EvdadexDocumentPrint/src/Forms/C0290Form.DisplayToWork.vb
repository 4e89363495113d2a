' Copies the figures entered in the expense breakdown grid into the form's work arrays, one grid
' column per area key, and adds each column into grand totals held under the key "00". For each of
' the ten columns it stores the four header codes with their display text, copies rows 4–24 into
' _workAllChokuT2, _workExpensesDirectT2 and _workExpensesCommonT2, and derives direct item 4 as a
' remainder. The grid is read at rows 0–24 and columns 0–9, so it must have at least that many.
Option Explicit On

Imports Tortalix.Standard.Logging
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation

Namespace Forms

Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' ワーク配列へ経費項目内訳入力された数値をセットする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDisplayToWork()
        'コントロールの値を取得
        Dim dgvEx As DataGridView = KoukuDataGridViewEx
        ' Holds the area key for the current column; it is reassigned on each pass of the loop.
        Dim areacode As String = String.Empty
        ' Holds the zero-based grid column index derived from the loop counter.
        Dim ix As Integer = 0

        ' Every column is processed in the same way: copy its header values, copy its expense
        ' rows, derive item 4, then add its figures into the "00" totals.
        Try
            '列数ループ
            For i As Integer = 1 To 10
                ' The key returned for column number i addresses every work array in this pass,
                ' while "00" is kept for the running totals.
                areacode = CommonDocumentPrint.ChangeStrings(i, 2)
                ' Grid columns are zero-based while the loop counts from 1, so i = 1 reads column
                ' 0 and i = 10 reads column 9.
                ix = i - 1
                ' Rows 0–3 hold the header selections; Value keeps the underlying code of each
                ' cell.
                _workExpensesBasic(areacode).AreaCode = dgvEx.Rows(0).Cells(ix).Value
                ' Row 1 holds the kousyu selection, row 2 the area correction and row 3 the
                ' image-up selection, each read from the same column.
                _workExpensesBasic(areacode).Kousyu = dgvEx.Rows(1).Cells(ix).Value
                _workExpensesBasic(areacode).AreaCorrection = dgvEx.Rows(2).Cells(ix).Value
                _workExpensesBasic(areacode).ImageUp = dgvEx.Rows(3).Cells(ix).Value

                ' FormattedValue keeps the text the grid shows for the same cells, so both the
                ' codes and their display names are stored.
                _workExpensesBasic(areacode).AreaName = dgvEx.Rows(0).Cells(ix).FormattedValue
                _workExpensesBasic(areacode).KousyuName = dgvEx.Rows(1).Cells(ix).FormattedValue
                _workExpensesBasic(areacode).TikuHoseiName = dgvEx.Rows(2).Cells(ix).FormattedValue
                _workExpensesBasic(areacode).ImageUpName = dgvEx.Rows(3).Cells(ix).FormattedValue

                '1022_直 自動計算解除>>>
                'その他
                _workAllChokuT2(areacode) = dgvEx.Rows(4).Cells(ix).Value
                '1022_直 自動計算解除<<<

                'その他直接
                _workExpensesDirectT2(areacode, 5) = dgvEx.Rows(5).Cells(ix).Value
                ' Rows 5–11 map straight onto direct items 5–11; the row index and the second
                ' array index are the same.
                _workExpensesDirectT2(areacode, 6) = dgvEx.Rows(6).Cells(ix).Value
                _workExpensesDirectT2(areacode, 7) = dgvEx.Rows(7).Cells(ix).Value
                _workExpensesDirectT2(areacode, 8) = dgvEx.Rows(8).Cells(ix).Value
                _workExpensesDirectT2(areacode, 9) = dgvEx.Rows(9).Cells(ix).Value
                _workExpensesDirectT2(areacode, 10) = dgvEx.Rows(10).Cells(ix).Value
                ' Row 11 is copied here but is not among the items subtracted when item 4 is
                ' derived below.
                _workExpensesDirectT2(areacode, 11) = dgvEx.Rows(11).Cells(ix).Value

                'その他共通
                _workExpensesDirectT2(areacode, 12) = dgvEx.Rows(12).Cells(ix).Value
                ' Rows 12–14 still go into the direct array; only rows 15–24 go into the common
                ' array.
                _workExpensesDirectT2(areacode, 13) = dgvEx.Rows(13).Cells(ix).Value
                _workExpensesDirectT2(areacode, 14) = dgvEx.Rows(14).Cells(ix).Value
                _workExpensesCommonT2(areacode, 15) = dgvEx.Rows(15).Cells(ix).Value
                ' The common array is indexed with the same numbers as the grid rows, so row 16
                ' goes to common item 16.
                _workExpensesCommonT2(areacode, 16) = dgvEx.Rows(16).Cells(ix).Value
                _workExpensesCommonT2(areacode, 17) = dgvEx.Rows(17).Cells(ix).Value
                _workExpensesCommonT2(areacode, 18) = dgvEx.Rows(18).Cells(ix).Value
                _workExpensesCommonT2(areacode, 19) = dgvEx.Rows(19).Cells(ix).Value
                _workExpensesCommonT2(areacode, 20) = dgvEx.Rows(20).Cells(ix).Value
                _workExpensesCommonT2(areacode, 21) = dgvEx.Rows(21).Cells(ix).Value
                _workExpensesCommonT2(areacode, 22) = dgvEx.Rows(22).Cells(ix).Value
                _workExpensesCommonT2(areacode, 23) = dgvEx.Rows(23).Cells(ix).Value
                _workExpensesCommonT2(areacode, 24) = dgvEx.Rows(24).Cells(ix).Value

                ''こちらは自動計算
                'その他直接り
                _workExpensesDirectT2(areacode, 4) = _workAllChokuT2(areacode) _
                                                        - _workExpensesDirectT2(areacode, 5) _
                                                        - _workExpensesDirectT2(areacode, 6) _
                                                        - _workExpensesDirectT2(areacode, 7) _
                                                        - _workExpensesDirectT2(areacode, 8) _
                                                        - _workExpensesDirectT2(areacode, 9) _
                                                        - _workExpensesDirectT2(areacode, 10)
                'その他外注費合計
                _workExpensesDirectT2("00", 4) += _workExpensesDirectT2(areacode, 4)
                'その他試験費
                _workExpensesDirectT2("00", 5) += _workExpensesDirectT2(areacode, 5)
                '実習費
                _workExpensesDirectT2("00", 6) += _workExpensesDirectT2(areacode, 6)
                '工機器他 損料
                _workExpensesDirectT2("00", 7) += _workExpensesDirectT2(areacode, 7)
                '工機器他 燃料油脂類
                _workExpensesDirectT2("00", 8) += _workExpensesDirectT2(areacode, 8)
                'その他交際費
                _workExpensesDirectT2("00", 9) += _workExpensesDirectT2(areacode, 9)
                '雑通費
                _workExpensesDirectT2("00", 10) += _workExpensesDirectT2(areacode, 10)
                '通信運搬費
                _workExpensesDirectT2("00", 11) += _workExpensesDirectT2(areacode, 11)
                ' Items 12–24 are added into the "00" totals in the same way as items 4–11 above.
                _workExpensesDirectT2("00", 12) += _workExpensesDirectT2(areacode, 12)
                _workExpensesDirectT2("00", 13) += _workExpensesDirectT2(areacode, 13)
                _workExpensesDirectT2("00", 14) += _workExpensesDirectT2(areacode, 14)
                _workExpensesCommonT2("00", 15) += _workExpensesCommonT2(areacode, 15)
                _workExpensesCommonT2("00", 16) += _workExpensesCommonT2(areacode, 16)
                ' Each common item from 15 to 24 is added into the matching "00" item, not into a
                ' single combined figure.
                _workExpensesCommonT2("00", 17) += _workExpensesCommonT2(areacode, 17)
                _workExpensesCommonT2("00", 18) += _workExpensesCommonT2(areacode, 18)
                _workExpensesCommonT2("00", 19) += _workExpensesCommonT2(areacode, 19)
                _workExpensesCommonT2("00", 20) += _workExpensesCommonT2(areacode, 20)
                _workExpensesCommonT2("00", 21) += _workExpensesCommonT2(areacode, 21)
                _workExpensesCommonT2("00", 22) += _workExpensesCommonT2(areacode, 22)
                _workExpensesCommonT2("00", 23) += _workExpensesCommonT2(areacode, 23)
                ' The "00" entries are only ever added to here and never cleared, so they must be
                ' reset before this method runs, or a second call would count every column twice.
                _workExpensesCommonT2("00", 24) += _workExpensesCommonT2(areacode, 24)
                'その他
                _workAllChokuT2("00") += _workAllChokuT2(areacode)
                'その他
                _workExpensesDirectT2("00", 0) += _workExpensesDirectT2(areacode, 4)
                'その他共通
                _workExpensesCommonT2("00", 0) += _workExpensesCommonT2(areacode, 15)
            Next

        Catch ex As Exception
            ' Writes made to the work arrays before the failure, including partly built "00"
            ' totals, are not undone.
            Logger.WriteError(ex)
            ' Rethrows after logging so the caller still sees the failure.
            Throw ex
        End Try
    End Sub

End Class
End Namespace
