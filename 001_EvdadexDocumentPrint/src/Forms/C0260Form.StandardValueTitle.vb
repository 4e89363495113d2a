' Builds the single-row title table for a two-page printout listing up to ten work sections, plus
' one combined column on the first page. MakeStandardValueDataTitle fills it from two shared
' sources: the form's FirstOrChangeComboBoxEx and KaisuTextBoxEx controls, and the
' _workExpensesBasic collection keyed by two-digit strings. Key "00" supplies the project header,
' and keys "01" to "10" supply the per-section names. The caller passes index 1 for the first page
' and any other value for the second. Each page gets its own table name, built from that index.
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports System.Data
Imports System.Drawing.Printing
Imports Evdadex.Common.CodeString
Imports Evdadex.Common.DatabaseAccess
Imports Evdadex.Common.MessageString
Imports Tortalix.Standard.Data
Imports Evdadex.Common.DocumentPrint.SubForms
Imports Evdadex.Common.SubForms
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Entities
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Tortalix.Standard

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' Returns a new table with 35 string columns and exactly one row. Columns with suffixes 0 to 5
    ''' are six side-by-side slots on the page, and each slot carries a title, area, kousyu, area
    ''' correction and image-up name.
    ''' </summary>
    Private Function MakeStandardValueDataTitle(ByVal index As Integer) As DataTable
        ' The index is appended to the name, so the first and second pages get different table
        ' names. That name is passed to RemoveTable before any column is added.
        Dim dt As New DataTable(SetTableName(1) & Temp & index)
        RemoveTable(dt.TableName)
        Try
            dt.Columns.Add("Title", GetType(String))
            dt.Columns.Add("Tousyo", GetType(String))
            dt.Columns.Add("KojiNo", GetType(String))
            dt.Columns.Add("KojiName", GetType(String))
            dt.Columns.Add("KojiBasho", GetType(String))
            dt.Columns.Add("Title0", GetType(String))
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
            ' Every value goes into this one row. The row is only attached to the table once all
            ' fields are set.
            Dim dr As DataRow = dt.NewRow()
            ' Only index 1 produces the first page. Any other value, including 0 or 3, produces
            ' the sections 6 to 10 page.
            If index = 1 Then
                dr("Title") = "点 在 積 算 書（一般管理費のみ合算）"
                ' Any SelectedValue other than KoujiKbn.first is treated as a change, and the
                ' revision count is then read from KaisuTextBoxEx.
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                    dr("Tousyo") = "(当 初)"
                Else
                    ' StrConv with Wide converts the count to full-width characters to match the
                    ' surrounding text. For example, "2" becomes "２", giving "第２回変更".
                    dr("Tousyo") = String.Format("第{0}回変更", StrConv(KaisuTextBoxEx.Text, VbStrConv.Wide))
                End If
                ' The project number, name and place always come from the "00" entry, on both
                ' pages. A single quote is prepended to the number, so the stored text always
                ' starts with that character.
                dr("KojiNo") = "'" & _workExpensesBasic.Item("00").ConstructionNumber
                dr("KojiName") = _workExpensesBasic.Item("00").KojiName
                dr("KojiBasho") = _workExpensesBasic.Item("00").KojiPlace
                dr("Title0") = "合併積算"
                dr("Title1") = "１工区"
                dr("Title2") = "２工区"
                dr("Title3") = "３工区"
                dr("Title4") = "４工区"
                dr("Title5") = "５工区"
                ' Slot 0 carries only a label on the first page. Its area, kousyu, correction and
                ' image fields stay blank because the combined column has no single section behind
                ' it.
                dr("Area0") = ""
                dr("Kousyu0") = ""
                dr("AreaHosei0") = ""
                dr("ImageUp0") = ""
                ' On the first page, slot n reads key "0n", so slots 1 to 5 show sections "01" to
                ' "05".
                dr("Area1") = _workExpensesBasic.Item("01").AreaName
                dr("Kousyu1") = _workExpensesBasic.Item("01").KousyuName
                dr("AreaHosei1") = _workExpensesBasic.Item("01").TikuHoseiName
                dr("ImageUp1") = _workExpensesBasic.Item("01").ImageUpName
                dr("Area2") = _workExpensesBasic.Item("02").AreaName
                dr("Kousyu2") = _workExpensesBasic.Item("02").KousyuName
                dr("AreaHosei2") = _workExpensesBasic.Item("02").TikuHoseiName
                dr("ImageUp2") = _workExpensesBasic.Item("02").ImageUpName
                dr("Area3") = _workExpensesBasic.Item("03").AreaName
                dr("Kousyu3") = _workExpensesBasic.Item("03").KousyuName
                dr("AreaHosei3") = _workExpensesBasic.Item("03").TikuHoseiName
                dr("ImageUp3") = _workExpensesBasic.Item("03").ImageUpName
                dr("Area4") = _workExpensesBasic.Item("04").AreaName
                dr("Kousyu4") = _workExpensesBasic.Item("04").KousyuName
                dr("AreaHosei4") = _workExpensesBasic.Item("04").TikuHoseiName
                dr("ImageUp4") = _workExpensesBasic.Item("04").ImageUpName
                dr("Area5") = _workExpensesBasic.Item("05").AreaName
                dr("Kousyu5") = _workExpensesBasic.Item("05").KousyuName
                dr("AreaHosei5") = _workExpensesBasic.Item("05").TikuHoseiName
                dr("ImageUp5") = _workExpensesBasic.Item("05").ImageUpName
            Else
                dr("Title") = "点 在 積 算 書（一般管理費のみ合算）"
                dr("Tousyo") = If(FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first, "(当 初)", String.Format("第{0}回変更", StrConv(KaisuTextBoxEx.Text, VbStrConv.Wide))) ' 1頁目と同じ表題・当初/変更
                dr("KojiNo") = "'" & _workExpensesBasic.Item("00").ConstructionNumber
                dr("KojiName") = _workExpensesBasic.Item("00").KojiName
                dr("KojiBasho") = _workExpensesBasic.Item("00").KojiPlace

                ' The second page has no combined column, so slot 0's title is blank along with
                ' its data fields.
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
                ' On the second page, slot n reads the key for section n + 5. For example, slot 1
                ' reads "06" and slot 5 reads "10", matching the 6 to 10 titles above.
                dr("Area1") = _workExpensesBasic.Item("06").AreaName
                dr("Kousyu1") = _workExpensesBasic.Item("06").KousyuName
                dr("AreaHosei1") = _workExpensesBasic.Item("06").TikuHoseiName
                dr("ImageUp1") = _workExpensesBasic.Item("06").ImageUpName
                dr("Area2") = _workExpensesBasic.Item("07").AreaName
                dr("Kousyu2") = _workExpensesBasic.Item("07").KousyuName
                dr("AreaHosei2") = _workExpensesBasic.Item("07").TikuHoseiName
                dr("ImageUp2") = _workExpensesBasic.Item("07").ImageUpName
                dr("Area3") = _workExpensesBasic.Item("08").AreaName
                dr("Kousyu3") = _workExpensesBasic.Item("08").KousyuName
                dr("AreaHosei3") = _workExpensesBasic.Item("08").TikuHoseiName
                dr("ImageUp3") = _workExpensesBasic.Item("08").ImageUpName
                dr("Area4") = _workExpensesBasic.Item("09").AreaName
                dr("Kousyu4") = _workExpensesBasic.Item("09").KousyuName
                dr("AreaHosei4") = _workExpensesBasic.Item("09").TikuHoseiName
                dr("ImageUp4") = _workExpensesBasic.Item("09").ImageUpName
                dr("Area5") = _workExpensesBasic.Item("10").AreaName
                dr("Kousyu5") = _workExpensesBasic.Item("10").KousyuName
                dr("AreaHosei5") = _workExpensesBasic.Item("10").TikuHoseiName
                dr("ImageUp5") = _workExpensesBasic.Item("10").ImageUpName

            End If
            dt.Rows.Add(dr)
        Catch ex As Exception
            ' A failure anywhere, including a missing key in _workExpensesBasic, is logged and
            ' then rethrown. The caller therefore gets the exception instead of a partly filled
            ' table.
            Logger.WriteError(ex)
            Throw ex
        End Try
        ' On success, the table holds the one completed row.
        Return dt
    End Function

End Class
End Namespace
