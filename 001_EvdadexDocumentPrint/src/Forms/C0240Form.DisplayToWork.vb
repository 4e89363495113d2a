' Moves the area-by-area cost grid into the form's working tables and builds running totals under
' area key "00". SetDisplayToWork walks one grid column per area. It stores the header rows (codes
' and their displayed names), the form-wide unit-price rate and the half/full choice into
' _workExpensesBasic, and the amount rows into _dispExpensesDirect and _dispExpensesCommon, adding
' each amount into "00" as it goes. SetDisplayToWork1 re-aggregates a single area: it copies that
' area's amounts into caller-supplied tables keyed by grid row number, derives row 4 by
' subtraction and adds everything into the caller's "00" entries.
Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "明細データをモジュール変数の変数へセット"

    ''' <summary>
    ''' 明細データ表示をモジュール変数へセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDisplayToWork()

        ' The grid holds one column per area, with column i-1 for area i. Rows 0–3 are header
        ' selections, row 4 feeds both the direct-work total and direct item "00", rows 5–14 are
        ' direct expenses and rows 15–24 are common expenses. Any change to the grid's row order
        ' must be mirrored in every fixed row index below.
        With Me.KoukuDataGridViewEx


            '計算初期化
            Dim workAreaCode As String = String.Empty
            Dim workDispCnt As Integer = 0

            ' The "00" totals are zeroed before the loop, so calling this again rebuilds them
            ' instead of adding onto the previous pass. A new item code added to the loop needs a
            ' matching reset here.
            Try

                '直作集計初期化
                _workAllChoku("00") = 0
                '直接経費エリア計初期化
                _dispExpensesDirect("00", "00") = 0
                _dispExpensesDirect("00", "02") = 0
                _dispExpensesDirect("00", "03") = 0
                _dispExpensesDirect("00", "04") = 0
                _dispExpensesDirect("00", "07") = 0
                _dispExpensesDirect("00", "05") = 0
                _dispExpensesDirect("00", "06") = 0
                _dispExpensesDirect("00", "08") = 0
                _dispExpensesDirect("00", "09") = 0
                _dispExpensesDirect("00", "10") = 0
                _dispExpensesDirect("00", "11") = 0
                '共通経費エリア計初期化
                _dispExpensesCommon("00", "20") = 0
                _dispExpensesCommon("00", "27") = 0
                _dispExpensesCommon("00", "25") = 0
                _dispExpensesCommon("00", "29") = 0
                _dispExpensesCommon("00", AllFTotalCode) = 0
                _dispExpensesCommon("00", "42") = 0
                _dispExpensesCommon("00", "44") = 0
                _dispExpensesCommon("00", "45") = 0
                _dispExpensesCommon("00", "49") = 0
                _dispExpensesCommon("00", "54") = 0

                '地区数表示
                For i As Integer = 1 To _workAreaCnt

                    ' The area key is built from the 1-based counter, while the grid column uses
                    ' the 0-based one, so area 1 reads column 0. When _workAreaCnt is zero the
                    ' loop never runs, and every "00" total stays at zero.
                    workAreaCode = CommonDocumentPrint.ChangeStrings(i, 2)
                    workDispCnt = i - 1

                    'DBへの格納用DTOに値をセットする

                    _workExpensesBasic(workAreaCode).AreaCode = CType(.Rows(0).Cells(workDispCnt).Value, String)                '地区コード
                    _workExpensesBasic(workAreaCode).Kousyu = CType(.Rows(1).Cells(workDispCnt).Value, String)                  '工種
                    _workExpensesBasic(workAreaCode).AreaCorrection = CType(.Rows(2).Cells(workDispCnt).Value, String)          '地区補正名
                    _workExpensesBasic(workAreaCode).ImageUp = CType(.Rows(3).Cells(workDispCnt).Value, String)                 'イメージアップ
                    ' Value gives the stored code, while FormattedValue gives the text the cell
                    ' displays after formatting, so each of rows 0–3 is read twice to keep both
                    ' the code and its name.
                    _workExpensesBasic(workAreaCode).AreaName = CType(.Rows(0).Cells(workDispCnt).FormattedValue, String)       '地区名
                    _workExpensesBasic(workAreaCode).KousyuName = CType(.Rows(1).Cells(workDispCnt).FormattedValue, String)     '工種名
                    _workExpensesBasic(workAreaCode).TikuHoseiName = CType(.Rows(2).Cells(workDispCnt).FormattedValue, String)  '地区補正(名)
                    _workExpensesBasic(workAreaCode).ImageUpName = CType(.Rows(3).Cells(workDispCnt).FormattedValue, String)    'イメージアップ(名)

                    ' The same rate is written to every area. An empty or non-numeric entry is
                    ' replaced in the text box with "1.0" and stored as 1.0, so the next pass
                    ' takes the numeric branch.
                    If Me.TankaRateTextBoxEx.TextLength > 0 AndAlso IsNumeric(Me.TankaRateTextBoxEx.Text) Then
                        _workExpensesBasic(workAreaCode).TankaHiritsu = Tortalix.Standard.Utilities.Parse.ToDouble(Me.TankaRateTextBoxEx.Text, False) '単価比率
                    Else
                        Me.TankaRateTextBoxEx.Text = "1.0"
                        _workExpensesBasic(workAreaCode).TankaHiritsu = 1.0

                    End If

                    ' The half option stores 0 and any other choice stores 1, again identically
                    ' for every area.
                    If Me.HalfRadioButtonEx.Checked Then
                        _workExpensesBasic(workAreaCode).ImageUpForWaterAndSewage = 0
                    Else
                        _workExpensesBasic(workAreaCode).ImageUpForWaterAndSewage = 1
                    End If


                    '直作集計格納
                    _workAllChoku(workAreaCode) = .Rows(4).Cells(workDispCnt).Value
                    '直接経費格納
                    _dispExpensesDirect(workAreaCode, "00") = CType(.Rows(4).Cells(workDispCnt).Value, Decimal) ' 材料費
                    ' Converting with CType to Decimal turns an empty (Nothing) cell into 0, but
                    ' throws on DBNull or on text that is not a number, and that ends up in the
                    ' Catch below.
                    _dispExpensesDirect(workAreaCode, "02") = CType(.Rows(5).Cells(workDispCnt).Value, Decimal) ' 労務費
                    _dispExpensesDirect(workAreaCode, "03") = CType(.Rows(6).Cells(workDispCnt).Value, Decimal) ' 運賃費
                    _dispExpensesDirect(workAreaCode, "04") = CType(.Rows(7).Cells(workDispCnt).Value, Decimal) ' 機械経費
                    _dispExpensesDirect(workAreaCode, "07") = CType(.Rows(8).Cells(workDispCnt).Value, Decimal) ' 機械器具費
                    _dispExpensesDirect(workAreaCode, "05") = CType(.Rows(9).Cells(workDispCnt).Value, Decimal) ' 技術管理費研究費
                    _dispExpensesDirect(workAreaCode, "06") = CType(.Rows(10).Cells(workDispCnt).Value, Decimal) ' 動力用水光熱費
                    _dispExpensesDirect(workAreaCode, "08") = CType(.Rows(11).Cells(workDispCnt).Value, Decimal) ' 仮設損料 2018/04/19 ①-33⑤対応
                    _dispExpensesDirect(workAreaCode, "09") = CType(.Rows(12).Cells(workDispCnt).Value, Decimal) ' 補償費費
                    _dispExpensesDirect(workAreaCode, "10") = CType(.Rows(13).Cells(workDispCnt).Value, Decimal) ' 雑材料費
                    _dispExpensesDirect(workAreaCode, "11") = CType(.Rows(14).Cells(workDispCnt).Value, Decimal) ' 殻処理費

                    '共通経費格納
                    _dispExpensesCommon(workAreaCode, "20") = CType(.Rows(15).Cells(workDispCnt).Value, Decimal) ' 現場管理費
                    ' Rows 15–24 map to the common codes by position only; the codes (20, 27, 25,
                    ' 29, ...) are not in ascending order, so keep each row paired with its code
                    ' when editing.
                    _dispExpensesCommon(workAreaCode, "27") = CType(.Rows(16).Cells(workDispCnt).Value, Decimal) ' 安全対策費
                    _dispExpensesCommon(workAreaCode, "25") = CType(.Rows(17).Cells(workDispCnt).Value, Decimal) ' 役員報酬
                    _dispExpensesCommon(workAreaCode, "29") = CType(.Rows(18).Cells(workDispCnt).Value, Decimal) ' 従業員給与手当
                    ' Grid row 19 is stored under AllFTotalCode ("40").
                    _dispExpensesCommon(workAreaCode, AllFTotalCode) = CType(.Rows(19).Cells(workDispCnt).Value, Decimal) ' 前払金保障
                    _dispExpensesCommon(workAreaCode, "42") = CType(.Rows(20).Cells(workDispCnt).Value, Decimal) ' 地代家賃
                    _dispExpensesCommon(workAreaCode, "44") = CType(.Rows(21).Cells(workDispCnt).Value, Decimal) ' 保険料負担
                    _dispExpensesCommon(workAreaCode, "53") = _dispExpensesCommon(workAreaCode, "44") ' 行21はDispKoukuTabが"53"から表示する
                    _dispExpensesCommon(workAreaCode, "45") = CType(.Rows(22).Cells(workDispCnt).Value, Decimal) ' 厚生福利費
                    _dispExpensesCommon(workAreaCode, "49") = CType(.Rows(23).Cells(workDispCnt).Value, Decimal) ' 機械保証費
                    _dispExpensesCommon(workAreaCode, "54") = CType(.Rows(24).Cells(workDispCnt).Value, Decimal) ' 租税公課
                    '直作総額計
                    '工事項目 00 に加算し集計する
                    _workAllChoku("00") += _workAllChoku(workAreaCode)
                    '直接経費について集計
                    '工事項目 00 に加算し集計する
                    _dispExpensesDirect("00", "00") += _dispExpensesDirect(workAreaCode, "00") ' 材料費
                    ' Each area's amount is added into "00" right after it is stored, so "00" ends
                    ' as the sum over all areas. For example, labour of 300 in the first area and
                    ' 200 in the second gives "00"/"02" = 500.
                    _dispExpensesDirect("00", "02") += _dispExpensesDirect(workAreaCode, "02") ' 労務費
                    _dispExpensesDirect("00", "03") += _dispExpensesDirect(workAreaCode, "03") ' 運賃費
                    _dispExpensesDirect("00", "04") += _dispExpensesDirect(workAreaCode, "04") ' 機械経費
                    _dispExpensesDirect("00", "07") += _dispExpensesDirect(workAreaCode, "07") ' 機械器具費
                    _dispExpensesDirect("00", "05") += _dispExpensesDirect(workAreaCode, "05") ' 技術管理費研究費
                    _dispExpensesDirect("00", "06") += _dispExpensesDirect(workAreaCode, "06") ' 動力用水光熱費
                    _dispExpensesDirect("00", "08") += _dispExpensesDirect(workAreaCode, "08") ' 仮設損料 2018/04/19 ①-33⑤対応
                    _dispExpensesDirect("00", "09") += _dispExpensesDirect(workAreaCode, "09") ' 補償費費
                    _dispExpensesDirect("00", "10") += _dispExpensesDirect(workAreaCode, "10") ' 雑材料費
                    _dispExpensesDirect("00", "11") += _dispExpensesDirect(workAreaCode, "11") ' 殻処理費
                    '共通経費について集計
                    '工事項目 00 に加算し集計する
                    _dispExpensesCommon("00", "20") += _dispExpensesCommon(workAreaCode, "20") ' 現場管理費
                    _dispExpensesCommon("00", "27") += _dispExpensesCommon(workAreaCode, "27") ' 安全対策費
                    _dispExpensesCommon("00", "25") += _dispExpensesCommon(workAreaCode, "25") ' 役員報酬
                    _dispExpensesCommon("00", "29") += _dispExpensesCommon(workAreaCode, "29") ' 従業員給与手当
                    _dispExpensesCommon("00", AllFTotalCode) += _dispExpensesCommon(workAreaCode, AllFTotalCode) ' 前払金保障
                    _dispExpensesCommon("00", "42") += _dispExpensesCommon(workAreaCode, "42") ' 地代家賃
                    _dispExpensesCommon("00", "44") += _dispExpensesCommon(workAreaCode, "44") ' 保険料負担
                    _dispExpensesCommon("00", "45") += _dispExpensesCommon(workAreaCode, "45") ' 厚生福利費
                    _dispExpensesCommon("00", "49") += _dispExpensesCommon(workAreaCode, "49") ' 機械保証費
                    _dispExpensesCommon("00", "54") += _dispExpensesCommon(workAreaCode, "54") ' 租税公課

                Next


            Catch ex As Exception
                ' The error is logged and rethrown, so the caller sees the failure, and the tables
                ' may hold only the areas processed before it.
                Tortalix.Standard.Logging.Logger.WriteError(ex)
                Throw ex
            End Try

        End With

    End Sub

#End Region

#Region "再集計メソッド"

    ''' <summary>
    ''' The "00" entries of the three tables are only added to here and never reset, so the caller
    ''' must zero them before calling this once per area, or the totals will include the previous
    ''' run.
    ''' </summary>
    Private Sub SetDisplayToWork1(ByVal workArea As String, _
                                  ByRef workAllChoku As Hashtable, _
                                  ByRef workExpensesDirect As Dic3(Of String, String, Decimal), _
                                  ByRef workExpensesCommon As Dic3(Of String, String, Decimal))
        Try

            '直作総額保存
            workAllChoku(workArea) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(4, 2))
            '直接経費格納
            workExpensesDirect(workArea, 5) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(5, 2)) ' 労務費
            workExpensesDirect(workArea, 6) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(6, 2)) ' 運賃費
            workExpensesDirect(workArea, 7) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(7, 2)) ' 機械経費
            workExpensesDirect(workArea, 8) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(8, 2)) ' 機械器具費
            workExpensesDirect(workArea, 9) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(9, 2)) ' 技術管理費研究費
            workExpensesDirect(workArea, 10) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(10, 2)) ' 動力用水光熱費
            workExpensesDirect(workArea, 11) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(11, 2)) ' 仮設損料 2018/04/19 ①-33⑤対応
            workExpensesDirect(workArea, 12) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(12, 2)) ' 保証費費
            workExpensesDirect(workArea, 13) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(13, 2)) ' 雑材料費
            workExpensesDirect(workArea, 14) = _dispExpensesDirect(workArea, CommonDocumentPrint.ChangeStrings(14, 2)) ' 殻処理費
            '共通経費格納
            workExpensesCommon(workArea, 15) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(15, 2)) ' 現場管理費
            ' Common rows are copied the same way as the direct rows; the copy uses no key other
            ' than the row number.
            workExpensesCommon(workArea, 16) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(16, 2)) ' 安全対策費
            workExpensesCommon(workArea, 17) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(17, 2)) ' 役員報酬
            workExpensesCommon(workArea, 18) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(18, 2)) ' 従業員給与手当
            workExpensesCommon(workArea, 19) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(19, 2)) ' 前払金保障
            workExpensesCommon(workArea, 20) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(20, 2)) ' 地代家賃
            workExpensesCommon(workArea, 21) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(21, 2)) ' 保険料負担
            workExpensesCommon(workArea, 22) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(22, 2)) ' 厚生福利費
            workExpensesCommon(workArea, 23) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(23, 2)) ' 機械保証費
            workExpensesCommon(workArea, 24) = _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(24, 2)) ' 租税公課
            '直接経費について集計
            workExpensesDirect(workArea, 4) = workAllChoku(workArea) - workExpensesDirect(workArea, 5) - workExpensesDirect(workArea, 6) - workExpensesDirect(workArea, 7) - workExpensesDirect(workArea, 8) - workExpensesDirect(workArea, 9) - workExpensesDirect(workArea, 10)
            ' Row 4 is added only after it has been derived, so the "00" row-4 total carries the
            ' reduced value, not the raw direct-work total.
            workExpensesDirect("00", 4) += workExpensesDirect(workArea, 4)
            workExpensesDirect("00", 5) += workExpensesDirect(workArea, 5)
            workExpensesDirect("00", 6) += workExpensesDirect(workArea, 6)
            workExpensesDirect("00", 7) += workExpensesDirect(workArea, 7)
            workExpensesDirect("00", 8) += workExpensesDirect(workArea, 8)
            workExpensesDirect("00", 9) += workExpensesDirect(workArea, 9)
            workExpensesDirect("00", 10) += workExpensesDirect(workArea, 10)
            workExpensesDirect("00", 11) += workExpensesDirect(workArea, 11)
            workExpensesDirect("00", 12) += workExpensesDirect(workArea, 12)
            workExpensesDirect("00", 13) += workExpensesDirect(workArea, 13)
            workExpensesDirect("00", 14) += workExpensesDirect(workArea, 14)
            '共通経費について集計
            workExpensesCommon("00", 15) += workExpensesCommon(workArea, 15)
            ' Each common row 15–24 is summed into "00" under the same row number, giving
            ' column-wise totals across the areas processed so far.
            workExpensesCommon("00", 16) += workExpensesCommon(workArea, 16)
            workExpensesCommon("00", 17) += workExpensesCommon(workArea, 17)
            workExpensesCommon("00", 18) += workExpensesCommon(workArea, 18)
            workExpensesCommon("00", 19) += workExpensesCommon(workArea, 19)
            workExpensesCommon("00", 20) += workExpensesCommon(workArea, 20)
            workExpensesCommon("00", 21) += workExpensesCommon(workArea, 21)
            workExpensesCommon("00", 22) += workExpensesCommon(workArea, 22)
            workExpensesCommon("00", 23) += workExpensesCommon(workArea, 23)
            workExpensesCommon("00", 24) += workExpensesCommon(workArea, 24)
            '工事項目 00 に加算し集計する
            workAllChoku("00") += workAllChoku(workArea)
            ' The "0" entry of "00" collects only row 4 of each area for direct expenses and only
            ' row 15 for common expenses. Row 4 is therefore counted both under key 4 and under
            ' "0".
            workExpensesDirect("00", "0") += workExpensesDirect(workArea, 4)
            workExpensesCommon("00", "0") += workExpensesCommon(workArea, 15)

        Catch ex As Exception
            ' As in the first method, the error is logged and rethrown, so the "00" totals may
            ' already include this area's partial additions.
            Tortalix.Standard.Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
#End Region

End Class
End Namespace
