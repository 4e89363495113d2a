' Builds a single-row DataTable holding the heading and column titles for one page of a combined
' construction estimate that covers up to ten work sections. The index argument picks the page: 1
' fills a combined column plus sections one to five, and any other value fills sections six to
' ten. Page-wide heading fields always come from the _workExpensesBasic entry keyed "00", while
' each section column reads the entry keyed by that section's two-digit number. The
' initial-or-change label reads FirstOrChangeComboBoxEx and KaisuTextBoxEx, so those controls must
' already hold the intended values when this runs.
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' Returns the filled table. On any exception the error is logged and rethrown, so the caller
    ''' never receives a partly built table.
    ''' </summary>
    Private Function MakeStandardValueDataTitle(ByVal index As Integer) As DataTable
        ' The table name is SetTableName(1), then Temp, then the index, so each page gets its own
        ' name. For example, index 2 gives a name ending in 2.
        Dim dt As New DataTable(SetTableName(1) & Temp & index)
        RemoveTable(dt.TableName)
        Try
            'データテープルにヘッダー情報の列を追加
            dt.Columns.Add("Title", GetType(String))
            ' Title, Tousyo, KojiNo, KojiName and KojiBasho are page-wide values. Every column is
            ' String-typed, so each value below is stored as text.
            dt.Columns.Add("Tousyo", GetType(String))
            dt.Columns.Add("KojiNo", GetType(String))
            dt.Columns.Add("KojiName", GetType(String))
            dt.Columns.Add("KojiBasho", GetType(String))
            'データテープルに列を追加
            dt.Columns.Add("Title0", GetType(String))
            ' The remaining columns form five groups of six: Title, Area, Kousyu, AreaHosei and
            ' ImageUp. Suffix 0 is the leftmost slot, and suffixes 1 to 5 are the five sections
            ' shown on the page.
            dt.Columns.Add("Title1", GetType(String))
            dt.Columns.Add("Title2", GetType(String))
            dt.Columns.Add("Title3", GetType(String))
            dt.Columns.Add("Title4", GetType(String))
            dt.Columns.Add("Title5", GetType(String))
            dt.Columns.Add("Area0", GetType(String))
            dt.Columns.Add("Area1", GetType(String))
            dt.Columns.Add("Area2", GetType(String))
            dt.Columns.Add("Area3", GetType(String))
            dt.Columns.Add("Area4", GetType(String))
            dt.Columns.Add("Area5", GetType(String))
            dt.Columns.Add("Kousyu0", GetType(String))
            dt.Columns.Add("Kousyu1", GetType(String))
            dt.Columns.Add("Kousyu2", GetType(String))
            dt.Columns.Add("Kousyu3", GetType(String))
            dt.Columns.Add("Kousyu4", GetType(String))
            dt.Columns.Add("Kousyu5", GetType(String))
            dt.Columns.Add("AreaHosei0", GetType(String))
            dt.Columns.Add("AreaHosei1", GetType(String))
            dt.Columns.Add("AreaHosei2", GetType(String))
            dt.Columns.Add("AreaHosei3", GetType(String))
            dt.Columns.Add("AreaHosei4", GetType(String))
            dt.Columns.Add("AreaHosei5", GetType(String))
            dt.Columns.Add("ImageUp0", GetType(String))
            dt.Columns.Add("ImageUp1", GetType(String))
            dt.Columns.Add("ImageUp2", GetType(String))
            dt.Columns.Add("ImageUp3", GetType(String))
            dt.Columns.Add("ImageUp4", GetType(String))
            dt.Columns.Add("ImageUp5", GetType(String))


            'データテープルに外枠を設定する
            Dim dr As DataRow = dt.NewRow()

            ' Only the value 1 selects the first page. Any other index, such as 0, 2 or 3, falls
            ' through to the Else branch for sections six to ten.
            If index = 1 Then
                dr("Title") = "合 併 工 事 積 算 書"
                ' When the selection equals KoujiKbn.first, the label is the fixed initial text.
                ' Otherwise the count in KaisuTextBoxEx is converted to full-width characters, so
                ' "3" becomes "第３回変更" and "12" becomes "第１２回変更".
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                    dr("Tousyo") = "(当 初)"
                Else
                    dr("Tousyo") = $"第{StrConv(KaisuTextBoxEx.Text, vbWide, 0)}回変更"
                End If
                ' The leading single quote is stored as part of the string, so KojiNo always
                ' starts with ' followed by the construction number.
                dr("KojiNo") = "'" & _workExpensesBasic("00").ConstructionNumber
                dr("KojiName") = _workExpensesBasic("00").KojiName
                dr("KojiBasho") = _workExpensesBasic("00").KojiPlace

                dr("Title0") = "合併積算"
                dr("Title1") = "１工区"
                dr("Title2") = "２工区"
                dr("Title3") = "３工区"
                dr("Title4") = "４工区"
                dr("Title5") = "５工区"

                ' On the first page, slot 0 is the combined-estimate column. It has a title, but
                ' its four detail fields stay empty.
                dr("Area0") = ""
                dr("Kousyu0") = ""
                dr("AreaHosei0") = ""
                dr("ImageUp0") = ""

                ' Slots 1 to 5 read entries "01" to "05". Each entry supplies the area, kousyu,
                ' TikuHosei and ImageUp names for its column.
                dr("Area1") = _workExpensesBasic("01").AreaName
                dr("Kousyu1") = _workExpensesBasic("01").KousyuName
                dr("AreaHosei1") = _workExpensesBasic("01").TikuHoseiName
                dr("ImageUp1") = _workExpensesBasic("01").ImageUpName

                dr("Area2") = _workExpensesBasic("02").AreaName
                dr("Kousyu2") = _workExpensesBasic("02").KousyuName
                dr("AreaHosei2") = _workExpensesBasic("02").TikuHoseiName
                dr("ImageUp2") = _workExpensesBasic("02").ImageUpName

                dr("Area3") = _workExpensesBasic("03").AreaName
                dr("Kousyu3") = _workExpensesBasic("03").KousyuName
                dr("AreaHosei3") = _workExpensesBasic("03").TikuHoseiName
                dr("ImageUp3") = _workExpensesBasic("03").ImageUpName

                dr("Area4") = _workExpensesBasic("04").AreaName
                dr("Kousyu4") = _workExpensesBasic("04").KousyuName
                dr("AreaHosei4") = _workExpensesBasic("04").TikuHoseiName
                dr("ImageUp4") = _workExpensesBasic("04").ImageUpName

                dr("Area5") = _workExpensesBasic("05").AreaName
                dr("Kousyu5") = _workExpensesBasic("05").KousyuName
                dr("AreaHosei5") = _workExpensesBasic("05").TikuHoseiName
                dr("ImageUp5") = _workExpensesBasic("05").ImageUpName

            Else
                dr("Title") = "合 併 工 事 積 算 書"
                ' This applies the same label rule as the first page, so both pages carry an
                ' identical heading.
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                    dr("Tousyo") = "(当 初)"
                Else
                    dr("Tousyo") = $"第{StrConv(KaisuTextBoxEx.Text, vbWide, 0)}回変更"
                End If

                dr("KojiNo") = "'" & _workExpensesBasic("00").ConstructionNumber
                dr("KojiName") = _workExpensesBasic("00").KojiName
                dr("KojiBasho") = _workExpensesBasic("00").KojiPlace

                ' On this page slot 0 has neither a title nor details, which leaves the leftmost
                ' column blank.
                dr("Title0") = ""
                dr("Title1") = "６工区"
                dr("Title2") = "７工区"
                dr("Title3") = "８工区"
                dr("Title4") = "９工区"
                dr("Title5") = "１０工区"

                dr("Area0") = ""
                dr("Kousyu0") = ""
                dr("AreaHosei0") = ""
                dr("ImageUp0") = ""

                ' The slots are shifted by five and read entries "06" to "10". The key for section
                ' ten is the two-digit string "10".
                dr("Area1") = _workExpensesBasic("06").AreaName
                dr("Kousyu1") = _workExpensesBasic("06").KousyuName
                dr("AreaHosei1") = _workExpensesBasic("06").TikuHoseiName
                dr("ImageUp1") = _workExpensesBasic("06").ImageUpName

                dr("Area2") = _workExpensesBasic("07").AreaName
                dr("Kousyu2") = _workExpensesBasic("07").KousyuName
                dr("AreaHosei2") = _workExpensesBasic("07").TikuHoseiName
                dr("ImageUp2") = _workExpensesBasic("07").ImageUpName

                dr("Area3") = _workExpensesBasic("08").AreaName
                dr("Kousyu3") = _workExpensesBasic("08").KousyuName
                dr("AreaHosei3") = _workExpensesBasic("08").TikuHoseiName
                dr("ImageUp3") = _workExpensesBasic("08").ImageUpName

                dr("Area4") = _workExpensesBasic("09").AreaName
                dr("Kousyu4") = _workExpensesBasic("09").KousyuName
                dr("AreaHosei4") = _workExpensesBasic("09").TikuHoseiName
                dr("ImageUp4") = _workExpensesBasic("09").ImageUpName

                dr("Area5") = _workExpensesBasic("10").AreaName
                dr("Kousyu5") = _workExpensesBasic("10").KousyuName
                dr("AreaHosei5") = _workExpensesBasic("10").TikuHoseiName
                dr("ImageUp5") = _workExpensesBasic("10").ImageUpName
            End If

            ' Exactly one row is added, so a successful call returns a table with one row.
            dt.Rows.Add(dr)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return dt
    End Function

End Class
End Namespace
