' Copies the per-area amounts entered in the grid into shared work dictionaries, and builds the
' report tables for one area in reportData. SetDisplayToWork reads each grid column into
' _workExpensesBasic, _workAllChoku, _dispExpensesDirect and _dispExpensesCommon under the area's
' key, and also keeps running totals under "00". SetReportTable copies the per-area "_WK" tables
' into tables with the plain SetTableName names. For some _reportKbn values it rebuilds the
' prefecture table through SetReportTablePrefectures, which splits each amount into twelve
' character columns and works out a rate against the area's _workAllChoku value. SetDisplayToWork
' should run first, because it fills that value and makes sure the rate text box holds a number.
' SelectStandardValue adds the standard-value title, detail and footer data to the same
' reportData.
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.WorkData
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' Suffix of the source tables. They are looked up as SetTableName(n) &amp; "_WK" &amp;
    ''' areaCnt, so area 2 reads a name ending in "_WK2", and the copies are added back under
    ''' SetTableName(n) alone.
    ''' </summary>
    Private Const Temp As String = "_WK"

    ''' <summary>
    ''' 作業単位毎の単価率を反映させる
    ''' </summary>
    Private Sub SetDisplayToWork()
        '一時格納する領域数
        Dim workArea As Integer

        ' Each grid column is one area. Rows 0 to 3 hold selections whose Value is a code and
        ' whose FormattedValue is the shown text. Rows 4 to 24 hold amounts in a fixed order that
        ' the code below depends on.
        Dim sourceGridEx As DataGridView = Me.KoukuDataGridViewEx
        '作業単位GUID
        Dim areaKey As String = String.Empty
        '画面ループ合わせためサブカウント
        Dim subCnt As Integer = 0


        Try
            ' Number of grid columns to read. If it is 0, the loop never runs and every "00" total
            ' keeps the zero set just below.
            workArea = _workAreaCnt


            '直接作業に対するクリア
            _workAllChoku("00") = 0
            ' The "00" key holds the sum over all areas. It is cleared first because the loop adds
            ' into it with +=, so running this method again starts the totals fresh.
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

            '共通仮設作業に対するクリア
            _dispExpensesCommon("00", "20") = 0
            ' Same clearing for the common items; the "53" entry set inside the loop has no "00"
            ' total here.
            _dispExpensesCommon("00", "27") = 0
            _dispExpensesCommon("00", "25") = 0
            _dispExpensesCommon("00", "29") = 0
            _dispExpensesCommon("00", AllFTotalCode) = 0
            _dispExpensesCommon("00", "42") = 0
            _dispExpensesCommon("00", "44") = 0
            _dispExpensesCommon("00", "45") = 0
            _dispExpensesCommon("00", "49") = 0
            _dispExpensesCommon("00", "54") = 0

            '一時作業領域にそれぞれ画面から設定した内容を格納する
            '直接作業ワークを作る
            For cnt As Integer = 1 To workArea
                ' Builds the area key from cnt with ChangeStrings(cnt, 2); counting starts at 1,
                ' so "00" stays free for the totals.
                areaKey = CommonDocumentPrint.ChangeStrings(cnt, 2)
                ' Grid columns are zero-based while areas count from 1, so area 1 reads column 0.
                subCnt = cnt - 1
                '直接作業ワークを作る
                _workExpensesBasic(areaKey).AreaCode = CType(sourceGridEx.Rows(0).Cells(subCnt).Value, String)
                _workExpensesBasic(areaKey).Kousyu = CType(sourceGridEx.Rows(1).Cells(subCnt).Value, String)
                _workExpensesBasic(areaKey).AreaCorrection = CType(sourceGridEx.Rows(2).Cells(subCnt).Value, String)
                _workExpensesBasic(areaKey).ImageUp = CType(sourceGridEx.Rows(3).Cells(subCnt).Value, String)
                _workExpensesBasic(areaKey).AreaName = CType(sourceGridEx.Rows(0).Cells(subCnt).FormattedValue, String)
                _workExpensesBasic(areaKey).KousyuName = CType(sourceGridEx.Rows(1).Cells(subCnt).FormattedValue, String)
                _workExpensesBasic(areaKey).TikuHoseiName = CType(sourceGridEx.Rows(2).Cells(subCnt).FormattedValue, String)
                _workExpensesBasic(areaKey).ImageUpName = CType(sourceGridEx.Rows(3).Cells(subCnt).FormattedValue, String)

                ' The same rate goes to every area. If the text is empty or not numeric on the
                ' first area, the box is overwritten with "1.0", so later areas parse "1.0" and
                ' get 1.
                If Me.TankaRateTextBoxEx.TextLength > 0 AndAlso IsNumeric(Me.TankaRateTextBoxEx.Text) Then

                    _workExpensesBasic(areaKey).TankaHiritsu = Parse.ToDouble(Me.TankaRateTextBoxEx.Text, False)

                Else
                    '単価率に値がセットされていない場合は1を設定しておく
                    Me.TankaRateTextBoxEx.Text = "1.0"

                    _workExpensesBasic(areaKey).TankaHiritsu = 1
                End If

                ' The radio button sets the same 0 or 1 flag on every area for this pass.
                If Me.HalfRadioButtonEx.Checked Then
                    '半掛けを選択した時は「0」をセット
                    _workExpensesBasic(areaKey).ImageUpForWaterAndSewage = 0
                Else
                    '半掛けを選択しない時は「1」をセット(親エンティティと同じ処理にする)
                    _workExpensesBasic(areaKey).ImageUpForWaterAndSewage = 1
                End If

                '単価率を掛ける項目と掛けない項目があるためワークのフィールドで両方持つ
                '一時作業ワーク

                '直接作業
                _workAllChoku(areaKey) = sourceGridEx.Rows(4).Cells(subCnt).Value
                ' Item codes are not in grid row order: row 8 goes to "07" and rows 9 and 10 go to
                ' "05" and "06", so a change to the grid rows must be matched here. A cell that is
                ' Nothing converts to 0; text that is not numeric throws and reaches the Catch.
                _dispExpensesDirect(areaKey, "00") = CType(sourceGridEx.Rows(4).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "02") = CType(sourceGridEx.Rows(5).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "03") = CType(sourceGridEx.Rows(6).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "04") = CType(sourceGridEx.Rows(7).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "07") = CType(sourceGridEx.Rows(8).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "05") = CType(sourceGridEx.Rows(9).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "06") = CType(sourceGridEx.Rows(10).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "08") = CType(sourceGridEx.Rows(11).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "09") = CType(sourceGridEx.Rows(12).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "10") = CType(sourceGridEx.Rows(13).Cells(subCnt).Value, Decimal)
                _dispExpensesDirect(areaKey, "11") = CType(sourceGridEx.Rows(14).Cells(subCnt).Value, Decimal)

                _dispExpensesCommon(areaKey, "20") = CType(sourceGridEx.Rows(15).Cells(subCnt).Value, Decimal)
                _dispExpensesCommon(areaKey, "27") = CType(sourceGridEx.Rows(16).Cells(subCnt).Value, Decimal)
                _dispExpensesCommon(areaKey, "25") = CType(sourceGridEx.Rows(17).Cells(subCnt).Value, Decimal)
                _dispExpensesCommon(areaKey, "29") = CType(sourceGridEx.Rows(18).Cells(subCnt).Value, Decimal)
                _dispExpensesCommon(areaKey, AllFTotalCode) = CType(sourceGridEx.Rows(19).Cells(subCnt).Value, Decimal)
                _dispExpensesCommon(areaKey, "42") = CType(sourceGridEx.Rows(20).Cells(subCnt).Value, Decimal)
                _dispExpensesCommon(areaKey, "44") = CType(sourceGridEx.Rows(21).Cells(subCnt).Value, Decimal)
                ' "53" is a per-area copy of row 21's value, so the tab that reads "53" shows the
                ' same figure as "44".
                _dispExpensesCommon(areaKey, "53") = _dispExpensesCommon(areaKey, "44") ' 行21はDispKoukuTabが"53"から表示する
                _dispExpensesCommon(areaKey, "45") = CType(sourceGridEx.Rows(22).Cells(subCnt).Value, Decimal)
                _dispExpensesCommon(areaKey, "49") = CType(sourceGridEx.Rows(23).Cells(subCnt).Value, Decimal)
                _dispExpensesCommon(areaKey, "54") = CType(sourceGridEx.Rows(24).Cells(subCnt).Value, Decimal)

                ' Running total across areas. For example, row 4 values of 100 in area 1 and 250
                ' in area 2 leave "00" at 350.
                _workAllChoku("00") += _workAllChoku(areaKey)

                ' Each direct item is added into the "00" total with the same code, so the totals
                ' row mirrors the per-area rows.
                _dispExpensesDirect("00", "00") += _dispExpensesDirect(areaKey, "00")
                _dispExpensesDirect("00", "02") += _dispExpensesDirect(areaKey, "02")
                _dispExpensesDirect("00", "03") += _dispExpensesDirect(areaKey, "03")
                _dispExpensesDirect("00", "04") += _dispExpensesDirect(areaKey, "04")
                _dispExpensesDirect("00", "07") += _dispExpensesDirect(areaKey, "07")
                _dispExpensesDirect("00", "05") += _dispExpensesDirect(areaKey, "05")
                _dispExpensesDirect("00", "06") += _dispExpensesDirect(areaKey, "06")
                _dispExpensesDirect("00", "08") += _dispExpensesDirect(areaKey, "08")
                _dispExpensesDirect("00", "09") += _dispExpensesDirect(areaKey, "09")
                _dispExpensesDirect("00", "10") += _dispExpensesDirect(areaKey, "10")
                _dispExpensesDirect("00", "11") += _dispExpensesDirect(areaKey, "11")

                _dispExpensesCommon("00", "20") += _dispExpensesCommon(areaKey, "20")
                _dispExpensesCommon("00", "27") += _dispExpensesCommon(areaKey, "27")
                _dispExpensesCommon("00", "25") += _dispExpensesCommon(areaKey, "25")
                _dispExpensesCommon("00", "29") += _dispExpensesCommon(areaKey, "29")
                _dispExpensesCommon("00", AllFTotalCode) += _dispExpensesCommon(areaKey, AllFTotalCode)
                _dispExpensesCommon("00", "42") += _dispExpensesCommon(areaKey, "42")
                _dispExpensesCommon("00", "44") += _dispExpensesCommon(areaKey, "44")
                _dispExpensesCommon("00", "45") += _dispExpensesCommon(areaKey, "45")
                _dispExpensesCommon("00", "49") += _dispExpensesCommon(areaKey, "49")
                _dispExpensesCommon("00", "54") += _dispExpensesCommon(areaKey, "54")

            Next
        Catch exp As Exception
            ' Logs the error, then rethrows with Throw alone so the caller sees the first stack
            ' trace.
            Logger.WriteError(exp)
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' 帳票出力(工種ごと)直接・共通仮設分析表に設定するテーブル作成
    ''' </summary>
    ''' <param name="areaCnt"></param>
    ''' <remarks></remarks>
    Private Sub SetReportTable(ByVal areaCnt As Integer)
        ' Builds the report tables for one area. Tables.Add throws when reportData already holds a
        ' table with the same name, so plain-named tables left over from an earlier area must be
        ' gone before this runs.
        Try
            '触らないようにGridに表示されている項目のテーブルを作成
            Dim detailTbl As New DataTable(SetTableName(1))
            ' Table 1 is required: the name lookup gives Nothing when it is missing, and Clone
            ' then throws into the Catch.
            Dim dtl As DataTable = reportData.Tables(SetTableName(1) & Temp & areaCnt)
            ' Clone copies only the schema, so the table created on the line above is replaced.
            ' The rename drops the "_WK" suffix.
            detailTbl = dtl.Clone
            detailTbl.TableName = SetTableName(1)

            '直接作業費の行ごとにデータを入れていく
            For Each dr As DataRow In dtl.Rows
                detailTbl.NewRow()
                ' ImportRow copies each row's values into the empty clone.
                detailTbl.ImportRow(dr)
            Next

            reportData.Tables.Add(detailTbl)

            '都道府県の帳票データテーブル作成
            Dim prefecturesTbl As New DataTable(SetTableName(2))

            ' 直接作業費(共通仮設はSQLでとってきていたため作成しない)
            Dim examTableFuken = reportData.Tables(SetTableName(2) & Temp & areaCnt)

            'エリア名称ブレイクコードを作る
            CommonDocumentPrint.ChangeStrings(areaCnt, 2)

            ' Kinds 1 and 3 copy the prefecture rows as they are. Every other kind passes the
            ' still-empty table to SetReportTablePrefectures, which adds its own columns and
            ' computed rows.
            If _reportKbn = 3 Or _reportKbn = 1 Then
                '追加工事の時はそのままテーブルに入れる

                prefecturesTbl = examTableFuken.Clone
                prefecturesTbl.TableName = SetTableName(2)

                '行ごとにデータを入れていく
                For Each dr As DataRow In examTableFuken.Rows
                    prefecturesTbl.NewRow()
                    prefecturesTbl.ImportRow(dr)
                Next
            Else
                ''見積査定の時は率の計算を行う
                SetReportTablePrefectures(examTableFuken, areaCnt, prefecturesTbl)

            End If

            ' Added under the plain name, whichever branch filled it.
            reportData.Tables.Add(prefecturesTbl)

            Dim workTableOfCommonV As New DataTable(SetTableName(5))
            ' Tables 5 and 7 are optional: nothing is added when the area has no "_WK" version.
            Dim examOfCommonTyoryuyouV As DataTable = reportData.Tables(SetTableName(5) & Temp & areaCnt)
            If Not examOfCommonTyoryuyouV Is Nothing Then
                ' The end bound is read once when the loop starts, so the table added inside does
                ' not extend the loop. A copy is made only when the source sits at index 1 or
                ' later.
                For i As Integer = 1 To reportData.Tables.Count - 1
                    If examOfCommonTyoryuyouV.TableName = reportData.Tables(i).TableName Then
                        workTableOfCommonV = examOfCommonTyoryuyouV.Clone
                        workTableOfCommonV.TableName = SetTableName(5)

                        For Each dr As DataRow In examOfCommonTyoryuyouV.Rows
                            workTableOfCommonV.NewRow()
                            workTableOfCommonV.ImportRow(dr)
                        Next

                        reportData.Tables.Add(workTableOfCommonV)

                    End If
                Next
            End If

            ''ここは画面表示と異なる処理（６８－３）
            ''空行にしたりデータを追っていたりしているため
            Dim workTableOfCommonZ As New DataTable(SetTableName(7))
            ' Same optional copy as table 5, for table 7.
            Dim examOfCommonTyoryuyouZ As DataTable = reportData.Tables(SetTableName(7) & Temp & areaCnt)
            If Not examOfCommonTyoryuyouZ Is Nothing Then
                For i As Integer = 1 To reportData.Tables.Count - 1
                    If examOfCommonTyoryuyouZ.TableName = reportData.Tables(i).TableName Then
                        workTableOfCommonZ = examOfCommonTyoryuyouZ.Clone
                        workTableOfCommonZ.TableName = SetTableName(7)

                        For Each dr As DataRow In examOfCommonTyoryuyouZ.Rows
                            workTableOfCommonZ.NewRow()
                            workTableOfCommonZ.ImportRow(dr)
                        Next

                        reportData.Tables.Add(workTableOfCommonZ)

                    End If
                Next
            End If

            'ここまで

        Catch exp As Exception
            ' Logs and rethrows so the caller can stop building the report.
            Logger.WriteError(exp)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 都道府県の計算を行う
    ''' </summary>
    ''' <param name="inputTbl">計算に使われる行を含むテーブル</param>
    ''' <param name="areaCnt">計算を行う箇所を記憶する格納変数</param>
    ''' <param name="tbl">計算が終了した時に出力したい対象を記憶する格納変数</param>
    ''' <remarks></remarks>
    Private Sub SetReportTablePrefectures(ByVal inputTbl As DataTable, ByVal areaCnt As Integer, ByRef tbl As DataTable)
        '作業ブレイクコード
        Dim subKey As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        ''一式かどうかを表すフラグ
        Dim foundIssikiFlag As Boolean = False

        Dim workKubunCode As String = CommonDocumentPrint.ChangeStrings(_workExpensesBasic(subKey).WorkKubun, 2)

        ''工種表示する、仮設単価率が設定された時に
        If _workExpensesBasic(subKey).HasuAdjustment AndAlso
            CDbl(Me.TankaRateTextBoxEx.Text) = 1 AndAlso
                _workExpensesBasic(subKey).WorkKubun <> EstimateDivisions.Koushuhyo.ToString("D") Then

            If _workExpensesBasic(subKey).WorkKubun <> EstimateDivisions.KoushuDan.ToString("D") Then
            End If
        End If

        'テーブルにカラムを格納する
        Try

            ' The table passed in must not already have these columns, since adding a duplicate
            ' column name throws. Kingaku1 to Kingaku12 each hold one character of a 12-wide,
            ' right-aligned amount.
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

            'ここから都道府県の率の計算に入る
            For Each dr1Row As DataRow In inputTbl.Rows

                ' One output row per input row, except rows skipped by the check below.
                Dim newRow = tbl.NewRow

                Dim resultTanka As Decimal = 0
                Dim resultSyouhin As Decimal = 0
                ' "Nbr" of the input row, passed on to MarumeKingaku as a row number.
                Dim newKousyuNo As Integer = Parse.ToInteger(dr1Row.Item("Nbr"), False)

                '工種、費目名を設定する
                '表示する工種の幅を調整する
                If dr1Row.Item("KousyuNbr") = DocumentPrintDefinition.KousyuLevelNumber.Level9 Then
                    'インデントは最初の一行目だけいれる
                    newRow.Item("Indent") = dr1Row.Item("Indent")
                ElseIf foundIssikiFlag Then
                    ' After a level-9 row other than "直接工事費" has been written, every later row
                    ' that is not level 9 is skipped. For example, the sequence level 9 "直接工事費",
                    ' row A, another level-9 row, row B writes A and the second level-9 row, but
                    ' drops B.
                    Continue For
                Else

                    ' Rows that are not level 9 use their level number as the indent.
                    newRow.Item("Indent") = dr1Row.Item("KousyuNbr")
                End If

                newRow.Item("Himoku1") = dr1Row.Item("Himoku1")

                '仮設単価を掛けなくてはいけない
                '工種表示する、仮設単価率が設定された時に
                Dim PrintStr() As Char
                ' Only work kinds 2 and 3 with a rate of exactly 1 take the amount from
                ' MarumeKingaku, and only for rows that are not level 9. Every other case reads
                ' Kingaku1 or Kingaku2 straight from the input row.
                If _initData.WorkKubun = 3 OrElse _initData.WorkKubun = 2 Then

                    ' CDbl throws on text that is not numeric; SetDisplayToWork puts "1.0" in the
                    ' box in that case, so calling it first keeps this line valid.
                    If CDbl(Me.TankaRateTextBoxEx.Text) = 1 Then
                        If dr1Row.Item("KousyuNbr") <> DocumentPrintDefinition.KousyuLevelNumber.Level9 Then

                            '直接作業費の金額等算出
                            MarumeKingaku(inputTbl, Parse.ToInteger(dr1Row.Item("KousyuNbr"), False), newKousyuNo, subKey, resultTanka, resultSyouhin, 0)
                            '工種表示する、初回なら
                            If _workExpensesBasic(subKey).FirstOrChange = 1 Then
                                '値を十二桁に整形する
                                PrintStr = resultTanka.ToString().PadLeft(12).ToCharArray()
                            Else
                                ' MarumeKingaku receives resultTanka and resultSyouhin;
                                ' FirstOrChange = 1 prints the first, and any other value prints
                                ' the second.
                                PrintStr = resultSyouhin.ToString().PadLeft(12).ToCharArray()
                            End If
                        ElseIf _workExpensesBasic(subKey).FirstOrChange = 1 Then

                            ' Level-9 rows print the input row's Kingaku2 when FirstOrChange is 1.
                            PrintStr = dr1Row.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                        Else

                            ' Otherwise the combo box decides: KoujiKbn.first reads Kingaku1, and
                            ' any other selection reads Kingaku2.
                            If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                                PrintStr = dr1Row.Item("Kingaku1").ToString().PadLeft(12).ToCharArray()
                            Else
                                PrintStr = dr1Row.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                            End If
                        End If
                    Else
                        '工種表示する、初回なら
                        If _workExpensesBasic(subKey).FirstOrChange = 1 Then

                            ' Same choice of source column as the level-9 branch, used when the
                            ' rate is not 1.
                            PrintStr = dr1Row.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                        Else

                            If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                                PrintStr = dr1Row.Item("Kingaku1").ToString().PadLeft(12).ToCharArray()
                            Else
                                PrintStr = dr1Row.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()

                            End If
                        End If
                    End If
                Else
                    '工種表示する、初回なら
                    If _workExpensesBasic(subKey).FirstOrChange = 1 Then

                        ' Same choice again, for work kinds other than 2 and 3.
                        PrintStr = dr1Row.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()
                    Else

                        If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                            PrintStr = dr1Row.Item("Kingaku1").ToString().PadLeft(12).ToCharArray()
                        Else
                            PrintStr = dr1Row.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()

                        End If
                    End If
                End If

                ' PadLeft(12) makes the array at least 12 characters long, so indexes 0 to 11
                ' always exist. "12345" becomes seven spaces then the digits, filling Kingaku1 to
                ' Kingaku7 with spaces and Kingaku8 to Kingaku12 with 1 to 5.
                newRow.Item("Kingaku1") = PrintStr(0)
                newRow.Item("Kingaku2") = PrintStr(1)
                newRow.Item("Kingaku3") = PrintStr(2)
                newRow.Item("Kingaku4") = PrintStr(3)
                newRow.Item("Kingaku5") = PrintStr(4)
                newRow.Item("Kingaku6") = PrintStr(5)

                newRow.Item("Kingaku7") = PrintStr(6)
                newRow.Item("Kingaku8") = PrintStr(7)
                newRow.Item("Kingaku9") = PrintStr(8)
                newRow.Item("Kingaku10") = PrintStr(9)
                newRow.Item("Kingaku11") = PrintStr(10)
                newRow.Item("Kingaku12") = PrintStr(11)


                ' A rate is given to rows that are not level 9 and to the level-9 row named
                ' "直接工事費". Any other level-9 row gets a blank rate and turns on the skip flag.
                If dr1Row.Item("KousyuNbr") <> DocumentPrintDefinition.KousyuLevelNumber.Level9 Or (dr1Row.Item("KousyuNbr") = DocumentPrintDefinition.KousyuLevelNumber.Level9 And dr1Row.Item("Himoku1") = "直接工事費") Then
                    '率を全角に整形する
                    Dim strZeroPadKingaku As String = String.Empty
                    Dim numberKingaku As String = String.Empty

                    '工種表示する、初回なら
                    If _workExpensesBasic(subKey).FirstOrChange = 1 Then

                        ' The rate is always based on the input table's Kingaku columns, even
                        ' where the printed figure came from MarumeKingaku.
                        numberKingaku = dr1Row.Item("Kingaku2").ToString()
                    Else

                        If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                            numberKingaku = (New String(dr1Row.Item("Kingaku1").ToString().PadLeft(12).ToCharArray()))
                        Else
                            numberKingaku = (New String(dr1Row.Item("Kingaku2").ToString().PadLeft(12).ToCharArray()))
                        End If
                    End If

                    Dim dKingaku As Decimal = 0
                    ' A blank amount counts as 0; text that is not numeric makes the conversion
                    ' throw.
                    If Not numberKingaku.Trim().Equals(String.Empty) Then
                        dKingaku = CType(numberKingaku, Decimal)
                    End If

                    ' Rate = amount / the area's _workAllChoku value * 100, passed through RO with
                    ' 3, formatted "##0.00" and turned full-width. For example, 250 against 1000
                    ' gives 25, shown as a full-width "25.00".
                    strZeroPadKingaku = StrConv(CDbl(OriginalFunctions.RO(dKingaku / _workAllChoku(subKey) * 100, 3)).ToString("##0.00"), VbStrConv.Wide)
                    ' The rate text is stored with a single quote in front of the full-width
                    ' digits.
                    newRow.Item("Rate") = "'" & strZeroPadKingaku
                Else
                    newRow.Item("Rate") = ""
                    ' Turns on the skip of later rows that are not level 9; the current row is
                    ' still added.
                    foundIssikiFlag = True
                End If

                ' The row is added only here, after Indent, Himoku1, the twelve amount characters
                ' and Rate are all set.
                tbl.Rows.Add(newRow)
                newKousyuNo += 1
            Next
        Catch exp As Exception
            ' Logs and rethrows, so a failure on one row stops the whole table.
            Logger.WriteError(exp)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 標準単価の帳票データを追加する
    ''' </summary>
    ''' <param name="reportCnt"></param>
    ''' <remarks></remarks>
    Private Sub SelectStandardValue(ByVal reportCnt As Integer)

        ' Reset before the Try, so it is 0 even when building the tables fails.
        _initData.ChangeTableOfCommon = 0

        Try
            ' Order: title table, then main detail table, then SetStandardValueDataFooter works on
            ' reportData itself; both added tables follow the same duplicate-name rule as
            ' Tables.Add.
            reportData.Tables.Add(MakeStandardValueDataTitle(reportCnt))
            reportData.Tables.Add(MakeStandardValueDetailDataMain(reportCnt))
            '都道府県単価はパス
            SetStandardValueDataFooter(reportData, reportCnt)
        Catch exp As Exception
            ' The error is logged and then thrown again to the caller.
            Logger.WriteError(exp)
            Throw exp
        End Try

    End Sub

End Class
End Namespace
