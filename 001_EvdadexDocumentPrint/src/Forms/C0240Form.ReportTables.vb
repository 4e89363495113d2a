' Builds the per-area tables that a document print form hands to its report. First it copies work
' amounts for areas 1 to 10 into two display grids and sums them into a "00" row. Then it copies
' temporary tables stored in the shared reportData set under an area-suffixed name into tables
' under the plain name. For most report kinds it also turns cost rows into one character per
' amount column plus a percentage rate. Per-area lookups in _workExpensesBasic, _workAllChoku and
' the display grids all use the two-character key from CommonDocumentPrint.ChangeStrings, so each
' method must build its key the same way.
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports Evdadex.Common
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.BaseClass
Imports Evdadex.Common.DocumentPrint

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Field"

#End Region

#Region "[Method]明細部の作成　1"
    ''' <summary>
    ''' WORK1セット（テーブル用）
    ''' </summary>
    Private Sub SetWork1ToDisplay()

        Dim areaKey As String = String.Empty

        Try

            ' Areas 1 to 10 are handled one by one. The key "00" is the total row that receives
            ' the running sums below.
            For index = 1 To 10
                'ループカウンタの文字列変換
                areaKey = CommonDocumentPrint.ChangeStrings(index, 2)

                ' Column 04 of the direct grid comes from _workAllChoku1, converted to Decimal.
                ' Columns 05 to 14 take the value at the same numeric position in
                ' _workExpensesDirect1.
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(4, 2)) = CType(_workAllChoku1(areaKey), Decimal)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(5, 2)) = _workExpensesDirect1(areaKey, 5)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(6, 2)) = _workExpensesDirect1(areaKey, 6)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(7, 2)) = _workExpensesDirect1(areaKey, 7)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(8, 2)) = _workExpensesDirect1(areaKey, 8)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(9, 2)) = _workExpensesDirect1(areaKey, 9)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(10, 2)) = _workExpensesDirect1(areaKey, 10)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(11, 2)) = _workExpensesDirect1(areaKey, 11)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(12, 2)) = _workExpensesDirect1(areaKey, 12)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(13, 2)) = _workExpensesDirect1(areaKey, 13)
                _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(14, 2)) = _workExpensesDirect1(areaKey, 14)
                ' Columns 15 to 24 go to the common grid, not the direct one, and read from
                ' _workExpensesCommon1 at the same numeric position.
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(15, 2)) = _workExpensesCommon1(areaKey, 15)
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(16, 2)) = _workExpensesCommon1(areaKey, 16)
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(17, 2)) = _workExpensesCommon1(areaKey, 17)
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(18, 2)) = _workExpensesCommon1(areaKey, 18)
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(19, 2)) = _workExpensesCommon1(areaKey, 19)
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(20, 2)) = _workExpensesCommon1(areaKey, 20)
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(21, 2)) = _workExpensesCommon1(areaKey, 21)
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(22, 2)) = _workExpensesCommon1(areaKey, 22)
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(23, 2)) = _workExpensesCommon1(areaKey, 23)
                _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(24, 2)) = _workExpensesCommon1(areaKey, 24)

                ' Each area's values are added onto the "00" row, and nothing here clears that row
                ' first. The totals therefore start from whatever it already holds. For example,
                ' if area 01 has 100 in column 05 and area 02 has 250, a "00" row starting at 0
                ' ends the loop at 350 for that column.
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(4, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(4, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(4, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(5, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(5, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(5, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(6, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(6, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(6, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(7, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(7, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(7, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(8, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(8, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(8, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(9, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(9, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(9, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(10, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(10, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(10, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(11, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(11, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(11, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(12, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(12, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(12, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(13, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(13, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(13, 2))
                _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(14, 2)) = _dispExpensesDirect.Item("00", CommonDocumentPrint.ChangeStrings(14, 2)) + _dispExpensesDirect.Item(areaKey, CommonDocumentPrint.ChangeStrings(14, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(15, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(15, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(15, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(16, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(16, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(16, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(17, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(17, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(17, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(18, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(18, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(18, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(19, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(19, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(19, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(20, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(20, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(20, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(21, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(21, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(21, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(22, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(22, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(22, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(23, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(23, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(23, 2))
                _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(24, 2)) = _dispExpensesCommon.Item("00", CommonDocumentPrint.ChangeStrings(24, 2)) + _dispExpensesCommon.Item(areaKey, CommonDocumentPrint.ChangeStrings(24, 2))
            Next

        Catch ex As Exception
            'ログ取得
            Logger.WriteError(ex)

            ' The error is logged and then rethrown from this point, so the caller still sees the
            ' failure.
            Throw ex
        End Try

    End Sub
#End Region

#Region "[Method]帳票データテーブル数作成"
    ''' <summary>
    ''' 帳票データテーブル作成
    ''' </summary>
    Private Sub SetReportTable(ByVal areaCnt As Integer)

        Try

            ' This new table is replaced two lines down by a clone. The clone copies the columns
            ' and constraints of the temporary table, but none of its rows.
            Dim documentPrintEntity As New DataTable(SetTableName(1))
            ' The temporary table is looked up by the plain name plus Temp plus the area number.
            ' If no table has that name, Item returns Nothing, Clone then fails, and the error is
            ' logged and rethrown.
            Dim dtWork As DataTable = reportData.Tables.Item(SetTableName(1) & Temp & areaCnt)
            documentPrintEntity = dtWork.Clone()
            ' The clone keeps the temporary name, so it is renamed to the plain name. Because
            ' Tables.Add rejects a duplicate name, reportData must not already hold a table with
            ' the plain name when this runs.
            documentPrintEntity.TableName = SetTableName(1)

            For Each r As DataRow In dtWork.Rows
                documentPrintEntity.NewRow()
                ' ImportRow copies each row's values and row state into the clone.
                documentPrintEntity.ImportRow(r)
            Next

            reportData.Tables.Add(documentPrintEntity)


            ' This empty table is the one that SetReportTablePrefectures fills for report kinds
            ' other than ALK and AFK. For those two kinds it is replaced by a clone of the
            ' temporary table.
            Dim documentPrintEntity2 As New DataTable(SetTableName(2))
            ' Both branches below need this temporary table to exist. A missing table makes either
            ' Clone or the row loop fail.
            Dim dtWork2 As DataTable = reportData.Tables.Item(SetTableName(2) & Temp & areaCnt)

            'ループカウンタの文字列変換
            Dim areaKey As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

            'データ取得
            If _reportKbn = DocumentPrintDefinition.ReportDiv.ALK Or _reportKbn = DocumentPrintDefinition.ReportDiv.AFK Then
                ' For ALK and AFK reports, the second table is copied unchanged, the same way as
                ' the first.
                documentPrintEntity2 = dtWork2.Clone()
                documentPrintEntity2.TableName = SetTableName(2)

                For Each r As DataRow In dtWork2.Rows
                    documentPrintEntity2.NewRow()
                    documentPrintEntity2.ImportRow(r)
                Next
            Else
                ' The empty table is passed ByRef. It comes back with its columns added and one
                ' row for each input row that is kept.
                SetReportTablePrefectures(dtWork2, areaCnt, documentPrintEntity2)
            End If

            reportData.Tables.Add(documentPrintEntity2)

            Dim entity5 As New DataTable(SetTableName(5))
            Dim dt5Work As DataTable = reportData.Tables.Item(SetTableName(5) & Temp & areaCnt)
            ' Tables 5 and 7 are optional. When their temporary table is absent, nothing is added
            ' under the plain name.
            If dt5Work IsNot Nothing Then
                ' The search starts at position 1, so the table at position 0 is never compared.
                ' The upper bound is fixed when the loop starts, so the table added inside the
                ' loop is not visited. Table names in the collection are unique, so at most one
                ' copy is added.
                For inx As Integer = 1 To reportData.Tables.Count - 1
                    If dt5Work.TableName = reportData.Tables(inx).TableName Then
                        entity5 = dt5Work.Clone()
                        entity5.TableName = SetTableName(5)

                        For Each r As DataRow In dt5Work.Rows
                            entity5.NewRow()
                            entity5.ImportRow(r)
                        Next

                        reportData.Tables.Add(entity5)
                    End If
                Next
            End If

            ' Same optional copy as table 5, applied to table 7.
            Dim entity7 As New DataTable(SetTableName(7))
            Dim dt7Work As DataTable = reportData.Tables.Item(SetTableName(7) & Temp & areaCnt)
            If dt7Work IsNot Nothing Then
                For inx As Integer = 1 To reportData.Tables.Count - 1
                    If dt7Work.TableName = reportData.Tables(inx).TableName Then
                        entity7 = dt7Work.Clone()
                        entity7.TableName = SetTableName(7)

                        For Each r As DataRow In dt7Work.Rows
                            entity7.NewRow()
                            entity7.ImportRow(r)
                        Next

                        reportData.Tables.Add(entity7)
                    End If
                Next
            End If

        Catch ex As Exception
            'ログ取得
            Logger.WriteError(ex)

            Throw ex
        End Try

    End Sub
#End Region

#Region "[Method]帳票データテーブル数作成(県単価版)"
    ''' <summary>
    ''' 帳票データテーブル作成(県単価版)
    ''' </summary>
    Private Sub SetReportTablePrefectures(ByVal inputTbl As DataTable, ByVal areaCnt As Integer, ByRef tbl As DataTable)

        ' The key is built the same way as in SetWork1ToDisplay, so the lookups in
        ' _workExpensesBasic and _workAllChoku find the same area.
        Dim areaKey As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        ' This flag becomes True at the first row that gets an empty rate. From then on,
        ' non-Level9 rows are skipped and Level9 rows are still written.
        Dim adjustHasu As Boolean = False

        'インデント情報
        Dim intGenkaKb As String = CommonDocumentPrint.ChangeStrings(_workExpensesBasic(areaKey).WorkKubun, 2)

        '合計金額欄に歩切率を表示するか
        If _workExpensesBasic(areaKey).HasuAdjustment AndAlso TankaRateTextBoxEx.Text = 1 AndAlso
           _workExpensesBasic(areaKey).WorkKubun <> EstimateDivisions.Expense.ToString("D") Then
            If _workExpensesBasic(areaKey).WorkKubun <> EstimateDivisions.Challenge.ToString("D") Then
            End If
        End If

        Try

            ' The caller's table must not already have these columns, or Columns.Add throws.
            ' Kingaku1 to Kingaku12 each hold a single character of a right-aligned amount.
            tbl.Columns.Add("Indent", GetType(Integer))
            tbl.Columns.Add("Himoku1", GetType(String))
            tbl.Columns.Add("Kingaku1", GetType(String))
            tbl.Columns.Add("Kingaku2", GetType(String))
            tbl.Columns.Add("Kingaku3", GetType(String))
            tbl.Columns.Add("Kingaku4", GetType(String))
            tbl.Columns.Add("Kingaku5", GetType(String))
            tbl.Columns.Add("Kingaku6", GetType(String))
            tbl.Columns.Add("Kingaku7", GetType(String))
            tbl.Columns.Add("Kingaku8", GetType(String))
            tbl.Columns.Add("Kingaku9", GetType(String))
            tbl.Columns.Add("Kingaku10", GetType(String))
            tbl.Columns.Add("Kingaku11", GetType(String))
            tbl.Columns.Add("Kingaku12", GetType(String))
            tbl.Columns.Add("Rate", GetType(String))

            ' Each input row yields at most one output row. Output order follows input order.
            For Each dr As DataRow In inputTbl.Rows
                Dim detailRow As DataRow = tbl.NewRow

                Dim kingaku1 As Decimal = Decimal.Zero
                Dim kingaku2 As Decimal = 0

                ' The value of Nbr is the row position that MarumeKingaku receives for non-Level9
                ' rows.
                Dim index As Integer = Parse.ToInteger(dr.Item("Nbr"), False)

                '工種Noが"Level9"の場合
                If dr.Item("KousyuNbr") = DocumentPrintDefinition.KousyuLevelNumber.Level9 Then
                    detailRow.Item("Indent") = dr.Item("Indent")
                Else
                    '一度でも"Level9"が登場したら、以後、それより小さい工種NoはOutputしない
                    If adjustHasu Then Continue For
                    detailRow.Item("Indent") = dr.Item("KousyuNbr")
                End If

                detailRow.Item("Himoku1") = dr.Item("Himoku1")

                Dim arraySpace() As Char

                ' Rounded amounts are used only when WorkKubun is 2 or 3 and the rate text box
                ' reads 1, and only for non-Level9 rows. Every other case reads the amount
                ' straight from the input row.
                If _initData.WorkKubun = 3 OrElse _initData.WorkKubun = 2 Then
                    '県単価採用の場合
                    If TankaRateTextBoxEx.Text = 1 Then
                        If dr.Item("KousyuNbr") <> DocumentPrintDefinition.KousyuLevelNumber.Level9 Then
                            'Level9未満の工種
                            MarumeKingaku(inputTbl, Parse.ToInteger(dr.Item("KousyuNbr"), False), index, areaKey, kingaku1, kingaku2, 0)
                            ' When FirstOrChange is 1, this path uses kingaku1. Level9 rows and
                            ' the other paths use the Kingaku2 column when FirstOrChange is 1.
                            If _workExpensesBasic(areaKey).FirstOrChange = 1 Then
                                arraySpace = kingaku1.ToString().PadLeft(12).ToCharArray()
                            Else
                                arraySpace = kingaku2.ToString().PadLeft(12).ToCharArray()
                            End If

                        Else
                            'Level9の場合

                            If _workExpensesBasic(areaKey).FirstOrChange = 1 Then
                                arraySpace = dr.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                            Else
                                ' When FirstOrChange is not 1, the combo box decides: "first"
                                ' selects Kingaku1 and any other value selects Kingaku2.
                                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                                    arraySpace = dr.Item("Kingaku1").ToString().PadLeft(12).ToCharArray()
                                Else
                                    arraySpace = dr.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                                End If
                            End If
                        End If
                        ' The amount text is left-padded to 12 characters, and each character
                        ' fills one column. For example, "123456" gives spaces in Kingaku1 to
                        ' Kingaku6 and the digits 1 to 6 in Kingaku7 to Kingaku12. A text longer
                        ' than 12 characters keeps only its first 12.
                        detailRow.Item("Kingaku1") = arraySpace(0)
                        detailRow.Item("Kingaku2") = arraySpace(1)
                        detailRow.Item("Kingaku3") = arraySpace(2)
                        detailRow.Item("Kingaku4") = arraySpace(3)
                        detailRow.Item("Kingaku5") = arraySpace(4)
                        detailRow.Item("Kingaku6") = arraySpace(5)
                        detailRow.Item("Kingaku7") = arraySpace(6)
                        detailRow.Item("Kingaku8") = arraySpace(7)
                        detailRow.Item("Kingaku9") = arraySpace(8)
                        detailRow.Item("Kingaku10") = arraySpace(9)
                        detailRow.Item("Kingaku11") = arraySpace(10)
                        detailRow.Item("Kingaku12") = arraySpace(11)

                        '金額欄（県単価使用の場合）
                    Else
                        ' Without the rate option, the amount comes from the input row even when
                        ' WorkKubun is 2 or 3, using the same FirstOrChange and combo box choice
                        ' as Level9 rows.
                        If _workExpensesBasic(areaKey).FirstOrChange = 1 Then
                            arraySpace = dr.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                        Else
                            If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                                arraySpace = dr.Item("Kingaku1").ToString().PadLeft(12).ToCharArray()
                            Else
                                arraySpace = dr.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                            End If
                        End If

                        detailRow.Item("Kingaku1") = arraySpace(0)
                        detailRow.Item("Kingaku2") = arraySpace(1)
                        detailRow.Item("Kingaku3") = arraySpace(2)
                        detailRow.Item("Kingaku4") = arraySpace(3)
                        detailRow.Item("Kingaku5") = arraySpace(4)
                        detailRow.Item("Kingaku6") = arraySpace(5)
                        detailRow.Item("Kingaku7") = arraySpace(6)
                        detailRow.Item("Kingaku8") = arraySpace(7)
                        detailRow.Item("Kingaku9") = arraySpace(8)
                        detailRow.Item("Kingaku10") = arraySpace(9)
                        detailRow.Item("Kingaku11") = arraySpace(10)
                        detailRow.Item("Kingaku12") = arraySpace(11)
                    End If
                    '県単価採用ではない場合
                Else
                    '金額欄（県単価使用でない場合）
                    If _workExpensesBasic(areaKey).FirstOrChange = 1 Then
                        arraySpace = dr.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                    Else
                        If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                            arraySpace = dr.Item("Kingaku1").ToString().PadLeft(12).ToCharArray()
                        Else
                            arraySpace = dr.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                        End If
                    End If

                    ' Same one-character-per-column spread as above.
                    detailRow.Item("Kingaku1") = arraySpace(0)
                    detailRow.Item("Kingaku2") = arraySpace(1)
                    detailRow.Item("Kingaku3") = arraySpace(2)
                    detailRow.Item("Kingaku4") = arraySpace(3)
                    detailRow.Item("Kingaku5") = arraySpace(4)
                    detailRow.Item("Kingaku6") = arraySpace(5)
                    detailRow.Item("Kingaku7") = arraySpace(6)
                    detailRow.Item("Kingaku8") = arraySpace(7)
                    detailRow.Item("Kingaku9") = arraySpace(8)
                    detailRow.Item("Kingaku10") = arraySpace(9)
                    detailRow.Item("Kingaku11") = arraySpace(10)
                    detailRow.Item("Kingaku12") = arraySpace(11)

                End If

                ' A rate is computed for every non-Level9 row, and for the one Level9 row titled
                ' 直接工事費. Any other Level9 row gets an empty rate and sets adjustHasu.
                If dr.Item("KousyuNbr") <> DocumentPrintDefinition.KousyuLevelNumber.Level9 Or
                           (dr.Item("KousyuNbr") = DocumentPrintDefinition.KousyuLevelNumber.Level9 And dr.Item("Himoku1") = "直接工事費") Then

                    Dim rateText As String = String.Empty
                    Dim amountText As String = String.Empty

                    ' The rate always uses the raw amount from the input row, even when the
                    ' displayed digits came from MarumeKingaku.
                    If _workExpensesBasic(areaKey).FirstOrChange = 1 Then
                        ' On this path the amount text is not padded, so an empty amount is caught
                        ' by the check below. The padded texts on the other paths are trimmed there.
                        amountText = dr.Item("Kingaku2").ToString()
                    Else
                        If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                            amountText = New String(dr.Item("Kingaku1").ToString().PadLeft(12).ToCharArray())
                        Else
                            amountText = New String(dr.Item("Kingaku2").ToString().PadLeft(12).ToCharArray())
                        End If
                    End If

                    Dim amount As Decimal = 0.0
                    ' The text is converted to Decimal implicitly. An empty or all-space text
                    ' leaves the amount at 0, and text that is not numeric makes the conversion
                    ' throw.
                    If (Not amountText.ToString.Trim().Equals(String.Empty)) Then amount = amountText

                    ' The rate is the amount divided by the area's _workAllChoku total, times 100,
                    ' passed through RO with 3, formatted with two decimals and widened to
                    ' full-width characters. For example, 250000 against 1000000 gives 25, which
                    ' formats as 25.00 in full-width form.
                    rateText = StrConv(CDbl(OriginalFunctions.RO(((amount / _workAllChoku(areaKey)) * 100), 3)).ToString("##0.00"), VbStrConv.Wide, 0)

                    ' The rate is stored with a leading apostrophe before the full-width text.
                    detailRow.Item("Rate") = "'" + rateText.ToString()
                Else
                    ' From this row on, lower-level rows are dropped by the check near the top of
                    ' the loop.
                    detailRow.Item("Rate") = ""
                    adjustHasu = True
                End If

                ' Skipped rows never reach this point, because Continue For leaves before the row
                ' is added.
                tbl.Rows.Add(detailRow)

                index += 1

            Next

        Catch ex As Exception
            'ログ取得
            Logger.WriteError(ex)

            Throw ex
        End Try

    End Sub
#End Region

#Region "[Method]標準値のデータセレクト処理"
    ''' <summary>
    ''' 標準値のデータセレクト処理
    ''' </summary>
    Private Sub SelectStandardValue(ByVal reportCnt As Integer)

        ' This is reset before the tables are built, and it stays reset even if a later step
        ' fails.
        _initData.ChangeTableOfCommon = 0

        Try

            '帳票データテーブル作成
            reportData.Tables.Add(MakeStandardValueDataTitle(reportCnt))
            ' The title table is added first, then the detail table. Both go into reportData, so
            ' their names must not already be present there.
            reportData.Tables.Add(MakeStandardValueDetailDataMain(reportCnt))
            ' The footer step receives the whole reportData set and adds to it itself, after the
            ' title and detail tables are already in place.
            SetStandardValueDataFooter(reportData, reportCnt)

        Catch ex As Exception
            'ログ取得
            Logger.WriteError(ex)

            Throw ex
        End Try

    End Sub
#End Region

End Class
End Namespace
