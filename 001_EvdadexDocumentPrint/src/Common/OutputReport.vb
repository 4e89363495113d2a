Imports System.IO
Imports ClosedXML.Excel

Namespace Global.Evdadex.Common.DocumentPrint

    ''' <summary>
    ''' 帳票出力（テンプレートのConfigシートに従ってDataSetをExcelに書き出す）
    ''' </summary>
    ''' <remarks>
    ''' Configシート：1行目は見出し、2行目以降1行が1項目。
    '''   A:テーブル名  B:列名  C:シート名  D:セル（A1形式）またはヘッダー/フッターの位置  E:明細（1=行を繰り返す）
    ''' ・明細でないテーブルは1行目（複数シート出力では k 番目の行）の値をセルに書く。
    ''' ・明細のテーブルはDで示す行から下へ1行ずつ書き、行が足りない分は書式ごと行を挿入する。
    ''' ・Dに HeaderLeft / HeaderCenter / HeaderRight / FooterLeft / FooterCenter / FooterRight を
    '''   書いた項目はページのヘッダー/フッターに書く。列 font・fontSize は書体、page(True)はページ番号、
    '''   Adjust はそのまま末尾に付ける。
    ''' ・複数シート出力では、一覧（例 "T_DETAILS0"）の1件ごとに、Config の "T_DETAILS" が置かれた
    '''   シートを写してそのシートに書き、写し元のシートは最後に消す。同じ種類の k 件目には
    '''   "T_HEADER" 等の k 行目を書く。
    ''' ・書くテーブルが1つも無いシートとConfigシートは出力から消す（データのシートは少なくとも1つ残す）。
    ''' ・先頭が ' の文字列はその印を除いて文字列として書く。
    ''' </remarks>
    Public Class OutputReport

        ''' <summary>ヘッダー/フッターの位置</summary>
        Private Shared ReadOnly HeaderFooterPositions As String() = {"HeaderLeft", "HeaderCenter", "HeaderRight", "FooterLeft", "FooterCenter", "FooterRight"}

        ''' <summary>
        ''' Configの1項目
        ''' </summary>
        Private Class ConfigItem
            Public TableName As String
            Public ColumnName As String
            Public SheetName As String
            Public Address As String
            Public Repeat As Boolean
        End Class

        ''' <summary>Configの項目（Configの順）</summary>
        Private _config As New List(Of ConfigItem)

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' テンプレートのConfigシートを読む
        ''' </summary>
        ''' <param name="templateFileName">テンプレートファイル</param>
        ''' <param name="configSheetName">Configシート名</param>
        Public Sub ReadConfig(ByVal templateFileName As String, ByVal configSheetName As String)
            _config.Clear()
            Using book As New XLWorkbook(templateFileName)
                Dim sheet As IXLWorksheet = book.Worksheet(configSheetName)
                Dim lastRow As Integer = sheet.LastRowUsed().RowNumber()
                For rowNumber As Integer = 2 To lastRow
                    Dim row As IXLRow = sheet.Row(rowNumber)
                    If row.Cell(1).GetString().Trim() = String.Empty Then Continue For
                    Dim repeat As String = row.Cell(5).GetString().Trim()
                    _config.Add(New ConfigItem With {
                        .TableName = row.Cell(1).GetString().Trim(),
                        .ColumnName = row.Cell(2).GetString().Trim(),
                        .SheetName = row.Cell(3).GetString().Trim(),
                        .Address = row.Cell(4).GetString().Trim(),
                        .Repeat = (repeat = "1" OrElse repeat.ToUpper() = "Y" OrElse repeat.ToUpper() = "TRUE")})
                Next
            End Using
        End Sub

        ''' <summary>
        ''' テンプレートを写して帳票を作成する
        ''' </summary>
        ''' <param name="data">帳票データ</param>
        ''' <param name="outputFileName">出力ファイル</param>
        ''' <param name="templateFileName">テンプレートファイル</param>
        ''' <param name="list">複数シート出力する明細テーブル名（作成順）</param>
        ''' <param name="multiOutput">複数シート出力</param>
        Public Sub MultiExecuteWrite(ByVal data As DataSet, ByVal outputFileName As String, ByVal templateFileName As String, ByVal list As ArrayList, ByVal multiOutput As Boolean)
            ' The template is first copied over any existing output file, and the workbook is then
            ' opened from that copy, so the template itself is never modified and the book is
            ' saved back to the output path.
            File.Copy(templateFileName, outputFileName, True)
            Using book As New XLWorkbook(outputFileName)
                ' Names of the sheets to delete before saving: the source sheets that were copied
                ' for multi-sheet output, the sources whose detail table is absent from the data,
                ' and possibly the empty sheets.
                Dim patternSheets As New List(Of String)

                ' 複数シート出力：一覧の明細テーブルごとにシートを写して書く
                If multiOutput AndAlso list IsNot Nothing Then
                    Dim counts As New Dictionary(Of String, Integer)
                    For Each entry As Object In list
                        Dim detailName As String = CStr(entry)
                        ' Trailing digits are stripped to find the Config table name, e.g.
                        ' "T_DETAILS0" gives "T_DETAILS", and the text before the last underscore
                        ' becomes the kind, here "T"; a name with no underscore gives an empty
                        ' kind.
                        Dim baseName As String = detailName.TrimEnd("0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c)
                        Dim kind As String = baseName.Substring(0, Math.Max(baseName.LastIndexOf("_"), 0))
                        ' The first Config item with that table name decides which source sheet is
                        ' copied; entries with no Config item or no matching DataTable are
                        ' skipped.
                        Dim patternItem As ConfigItem = _config.FirstOrDefault(Function(c) c.TableName = baseName)
                        If patternItem Is Nothing OrElse Not data.Tables.Contains(detailName) Then Continue For
                        If Not patternSheets.Contains(patternItem.SheetName) Then patternSheets.Add(patternItem.SheetName)
                        Dim index As Integer = 0
                        ' Copies are numbered per kind. TryGetValue leaves index at 0 for a new
                        ' kind, so the first "T" entry becomes sheet "T_1" and is written with row
                        ' index 0, and the second becomes "T_2" with row index 1.
                        counts.TryGetValue(kind, index)
                        counts(kind) = index + 1
                        Dim sheet As IXLWorksheet = book.Worksheet(patternItem.SheetName).CopyTo(String.Format("{0}_{1}", kind, index + 1))
                        Dim tables As New Dictionary(Of String, DataTable)
                        ' On the copy, the Config table name of the detail is fed from the
                        ' numbered DataTable, while the other tables on the same source sheet are
                        ' fed under their own names.
                        For Each item As ConfigItem In _config.Where(Function(c) c.SheetName = patternItem.SheetName)
                            If item.TableName = baseName Then
                                tables(item.TableName) = data.Tables(detailName)
                            ElseIf data.Tables.Contains(item.TableName) Then
                                tables(item.TableName) = data.Tables(item.TableName)
                            End If
                        Next
                        ' index selects which row of the non-detail tables fills this copy; GetRow
                        ' falls back to row 0 when a table has fewer rows.
                        WriteSheet(sheet, patternItem.SheetName, tables, index)
                    Next
                    ' 明細テーブルが一覧に1件も無い写し元も消す
                    For Each item As ConfigItem In _config.Where(Function(c) c.Repeat AndAlso Not data.Tables.Contains(c.TableName))
                        If Not patternSheets.Contains(item.SheetName) Then patternSheets.Add(item.SheetName)
                    Next
                End If

                ' 一覧に無いテーブルはConfigのシートにそのまま書く（書くテーブルが1つも無いシートは消す）
                Dim emptySheets As New List(Of String)
                ' Each Config sheet is visited once, in Config order; copied sources are skipped
                ' because their data already went to the copies.
                For Each sheetName As String In _config.Select(Function(c) c.SheetName).Distinct().ToList()
                    If patternSheets.Contains(sheetName) Then Continue For
                    Dim tables As New Dictionary(Of String, DataTable)
                    For Each item As ConfigItem In _config.Where(Function(c) c.SheetName = sheetName)
                        If data.Tables.Contains(item.TableName) Then tables(item.TableName) = data.Tables(item.TableName)
                    Next
                    If tables.Count = 0 Then
                        emptySheets.Add(sheetName)
                    Else
                        ' Non-copied sheets use row index 0, so non-detail tables contribute their
                        ' first row.
                        WriteSheet(book.Worksheet(sheetName), sheetName, tables, 0)
                    End If
                Next
                ' Empty sheets are deleted only if more than one sheet would remain after removing
                ' them and the source sheets; e.g. with 4 sheets, 1 source and 2 empty, 4 is not
                ' greater than 4, so the empty sheets are kept.
                If book.Worksheets.Count > patternSheets.Count + emptySheets.Count + 1 Then patternSheets.AddRange(emptySheets)

                For Each sheetName As String In patternSheets
                    book.Worksheet(sheetName).Delete()
                Next
                Dim configSheet As IXLWorksheet = Nothing
                ' The Config sheet is looked up by the literal name "Config"; TryGetWorksheet
                ' avoids an error when the book has none.
                If book.TryGetWorksheet("Config", configSheet) Then configSheet.Delete()
                book.Save()
            End Using
        End Sub

        ''' <summary>
        ''' 1シート分を書く
        ''' </summary>
        ''' <param name="sheet">書くシート</param>
        ''' <param name="configSheetName">Configのシート名</param>
        ''' <param name="tables">Configのテーブル名とデータ</param>
        ''' <param name="rowIndex">明細でないテーブルから使う行</param>
        Private Sub WriteSheet(ByVal sheet As IXLWorksheet, ByVal configSheetName As String, ByVal tables As Dictionary(Of String, DataTable), ByVal rowIndex As Integer)
            ' Only items for this Config sheet whose table was supplied are written, so the
            ' lookups into tables below always find their key.
            Dim items As List(Of ConfigItem) = _config.Where(Function(c) c.SheetName = configSheetName AndAlso tables.ContainsKey(c.TableName)).ToList()

            ' ヘッダー/フッター
            For Each position As String In HeaderFooterPositions
                Dim pos As String = position
                Dim hfItems As List(Of ConfigItem) = items.Where(Function(c) String.Equals(c.Address, pos, StringComparison.OrdinalIgnoreCase)).ToList()
                ' Positions with no items are not touched, so their text from the template stays
                ' in place.
                If hfItems.Count > 0 Then WriteHeaderFooter(sheet, pos, hfItems, tables, rowIndex)
            Next

            ' 明細でない項目
            For Each item As ConfigItem In items.Where(Function(c) Not c.Repeat AndAlso Not IsHeaderFooter(c.Address))
                ' Non-detail values come from row rowIndex, or from row 0 if the table is shorter;
                ' an empty table or a missing column leaves the cell as it is in the template.
                Dim row As DataRow = GetRow(tables(item.TableName), rowIndex)
                If row IsNot Nothing AndAlso row.Table.Columns.Contains(item.ColumnName) Then
                    SetCellValue(sheet.Cell(item.Address), row(item.ColumnName))
                End If
            Next

            ' 明細：下のものから書く（行の挿入で上の明細の位置がずれないように）
            Dim detailTables = items.Where(Function(c) c.Repeat AndAlso Not IsHeaderFooter(c.Address)).GroupBy(Function(c) c.TableName).
                OrderByDescending(Function(g) g.Min(Function(c) sheet.Cell(c.Address).Address.RowNumber)).ToList()
            For Each detail In detailTables
                Dim table As DataTable = tables(detail.Key)
                ' firstRow is the topmost row among the table's items and is the row that gets
                ' duplicated.
                Dim firstRow As Integer = detail.Min(Function(c) sheet.Cell(c.Address).Address.RowNumber)
                If table.Rows.Count > 1 Then
                    ' For 3 data rows starting at row 10, 2 rows are inserted below it and row 10
                    ' is copied into rows 11 and 12, so the new rows carry its formatting; a table
                    ' with one row or none inserts nothing.
                    sheet.Row(firstRow).InsertRowsBelow(table.Rows.Count - 1)
                    For offset As Integer = 1 To table.Rows.Count - 1
                        sheet.Row(firstRow).CopyTo(sheet.Row(firstRow + offset))
                    Next
                End If
                For index As Integer = 0 To table.Rows.Count - 1
                    For Each item As ConfigItem In detail
                        If Not table.Columns.Contains(item.ColumnName) Then Continue For
                        Dim cell As IXLCell = sheet.Cell(item.Address)
                        ' Each item writes at its own template row plus the data row index, so
                        ' items placed on different template rows each move down from their own
                        ' start.
                        SetCellValue(sheet.Cell(cell.Address.RowNumber + index, cell.Address.ColumnNumber), table.Rows(index)(item.ColumnName))
                    Next
                Next
            Next
        End Sub

        ''' <summary>
        ''' ページのヘッダー/フッターを書く
        ''' </summary>
        Private Sub WriteHeaderFooter(ByVal sheet As IXLWorksheet, ByVal position As String, ByVal items As List(Of ConfigItem), ByVal tables As Dictionary(Of String, DataTable), ByVal rowIndex As Integer)
            ' Any position not starting with "Header" goes to the footer, and any that ends in
            ' neither "Left" nor "Center" goes to the right part.
            Dim headerFooter As IXLHeaderFooter = If(position.StartsWith("Header"), sheet.PageSetup.Header, sheet.PageSetup.Footer)
            Dim part As IXLHFItem
            If position.EndsWith("Left") Then
                part = headerFooter.Left
            ElseIf position.EndsWith("Center") Then
                part = headerFooter.Center
            Else
                part = headerFooter.Right
            End If

            Dim fontName As String = Nothing
            Dim fontSize As Double = 0
            Dim page As Boolean = False
            Dim adjust As String = String.Empty
            Dim texts As New List(Of String)
            For Each item As ConfigItem In items
                Dim row As DataRow = GetRow(tables(item.TableName), rowIndex)
                ' Items whose table has no usable row, whose column is missing, or whose value is
                ' DBNull contribute nothing.
                If row Is Nothing OrElse Not row.Table.Columns.Contains(item.ColumnName) OrElse IsDBNull(row(item.ColumnName)) Then Continue For
                Dim value As String = row(item.ColumnName).ToString()
                ' The column names font, fontSize, page and Adjust are matched case-insensitively
                ' and set formatting or extras; every other column is treated as text.
                Select Case item.ColumnName.ToLower()
                    Case "font"
                        fontName = value
                    Case "fontsize"
                        ' If the value does not parse, TryParse sets fontSize to 0, so no size is
                        ' applied.
                        Double.TryParse(value, fontSize)
                    Case "page"
                        ' CBool takes the raw value, so a value that cannot be converted to
                        ' Boolean throws here.
                        page = CBool(row(item.ColumnName))
                    Case "adjust"
                        adjust = value
                    Case Else
                        If value.StartsWith("'") Then value = value.Substring(1)
                        ' Several text columns at the same position are joined with single spaces
                        ' in Config order; empty values are dropped.
                        If value <> String.Empty Then texts.Add(value)
                End Select
            Next

            ' Clearing the part replaces whatever the template had at this position instead of
            ' appending to it.
            part.Clear()
            Dim pieces As New List(Of IXLRichString)
            ' The pieces are added in a fixed order: text, then the page number, then the Adjust
            ' text, and the font settings below apply to each of them.
            If texts.Count > 0 Then pieces.Add(part.AddText(String.Join(" ", texts)))
            If page Then pieces.Add(part.AddText(XLHFPredefinedText.PageNumber))
            If adjust <> String.Empty Then pieces.Add(part.AddText(adjust))
            For Each piece As IXLRichString In pieces
                If Not String.IsNullOrEmpty(fontName) Then piece.SetFontName(fontName)
                If fontSize > 0 Then piece.SetFontSize(fontSize)
            Next
        End Sub

        ''' <summary>
        ''' ヘッダー/フッターの位置か
        ''' </summary>
        Private Shared Function IsHeaderFooter(ByVal address As String) As Boolean
            ' The comparison ignores case, so "headerleft" in Config counts as a header position,
            ' just as in WriteSheet.
            Return HeaderFooterPositions.Any(Function(p) String.Equals(p, address, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>
        ''' 使う行（無ければ1行目、それも無ければNothing）
        ''' </summary>
        Private Shared Function GetRow(ByVal table As DataTable, ByVal rowIndex As Integer) As DataRow
            ' For example, rowIndex 2 on a table with 1 row returns row 0, and on an empty table
            ' it returns Nothing.
            If table.Rows.Count > rowIndex Then Return table.Rows(rowIndex)
            If table.Rows.Count > 0 Then Return table.Rows(0)
            Return Nothing
        End Function

        ''' <summary>
        ''' セルに値を書く（文字列は作られたとおりの文字列として書く。先頭の ' は印として除く）
        ''' </summary>
        Private Shared Sub SetCellValue(ByVal cell As IXLCell, ByVal value As Object)
            ' Nothing and DBNull clear the cell to an empty string instead of leaving the template
            ' value.
            If value Is Nothing OrElse IsDBNull(value) Then
                cell.Value = String.Empty
            ElseIf TypeOf value Is String Then
                cell.SetValue(Of String)(If(CStr(value).StartsWith("'"), CStr(value).Substring(1), CStr(value)))
                ' The cell is forced to Text, so strings such as "007" or "1-2" are not
                ' reinterpreted as numbers or dates.
                cell.DataType = XLDataType.Text
            Else
                ' Values that are not strings, such as numbers and dates, are assigned as they
                ' are, and ClosedXML stores them with their own type.
                cell.Value = value
            End If
        End Sub

        ''' <summary>
        ''' 作成した帳票を開く（xdg-open があればそれで開き、無ければ何もしない）
        ''' </summary>
        ''' <param name="fileName">帳票ファイル</param>
        Public Shared Sub FileOpen(ByVal fileName As String)
            Dim paths As String = Environment.GetEnvironmentVariable("PATH")
            If String.IsNullOrEmpty(paths) Then Return
            ' The PATH folders are searched in order, and the first one containing an xdg-open
            ' file is used; if none has it, the method returns without doing anything.
            For Each folder As String In paths.Split(Path.PathSeparator)
                Dim opener As String = Path.Combine(folder, "xdg-open")
                If File.Exists(opener) Then
                    ' The file name is wrapped in double quotes so that paths with spaces reach
                    ' xdg-open as one argument; the process is started without waiting for it.
                    Process.Start(New ProcessStartInfo(opener, """" & fileName & """") With {.UseShellExecute = False})
                    Return
                End If
            Next
        End Sub

    End Class

End Namespace
