' Builds the data tables for a printed estimate report and adds them to reportData.
' SelectStandardValue first sets _initData.ChangeTableOfCommon to 0, then adds a title table and a
' detail table to reportData in that order, and finally passes reportData to
' SetStandardValueDataFooter. MakeStandardValueDataTitle builds the title table as a single row of
' header strings read from _workExpensesBasic, which it looks up by two-digit string keys. Page 1
' shows a combined column plus sections "01" to "05", and any other page shows sections "06" to
' "10". Both methods log an exception and then rethrow it.
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' データ設定
    ''' </summary>
    ''' <param name="reportCnt">帳票枚数</param>
    Private Sub SelectStandardValue(reportCnt As Integer)
        'データテーブル変更用
        _initData.ChangeTableOfCommon = 0

        ' Tables.Add on a DataSet throws when a table with the same name is already present. The
        ' title table's name includes reportCnt, so each report page gets its own title table.
        Try
            '①帳票設定テーブル1を生成
            reportData.Tables.Add(MakeStandardValueDataTitle(reportCnt))
            '②帳票設定テーブル2を生成
            reportData.Tables.Add(MakeStandardValueDetailDataMain(reportCnt))

            '帳票の内容に応じたデータテーブルの設定
            SetStandardValueDataFooter(reportData, reportCnt)


        Catch ex As Exception
            ' If the detail step fails, the title table added just before it stays in reportData,
            ' because nothing here removes it.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' タイトルデータテーブル生成
    ''' </summary>
    ''' <param name="index">ループインデックス</param>
    ''' <returns>タイトルデータテーブル情報</returns>
    Private Function MakeStandardValueDataTitle(index As Integer) As DataTable

        'タイトル情報テーブル生成
        Dim ret As New DataTable(SetTableName(1) & Temp & index)

        '既に作成されているテーブルは削除
        RemoveTable(ret.TableName)

        ' Every group below has six columns with suffixes 0 to 5, one per report slot. On page 1,
        ' slot 0 is the combined column, and on later pages it stays blank.
        Try
            'ヘッダ項目情報生成
            ret.Columns.Add("Title", GetType(String))
            ' Tousyo holds the change-count caption that is built from KaisuTextBoxEx.
            ret.Columns.Add("Tousyo", GetType(String))
            ' KojiNo is filled with the construction number with an apostrophe in front of it, so
            ' the stored text starts with ' even when the number is empty.
            ret.Columns.Add("KojiNo", GetType(String))
            ret.Columns.Add("KojiName", GetType(String))
            ret.Columns.Add("KojiBasho", GetType(String))
            ' Title0 to Title5 are the headings of the six slots.
            ret.Columns.Add("Title0", GetType(String))
            ret.Columns.Add("Title1", GetType(String))
            ret.Columns.Add("Title2", GetType(String))
            ret.Columns.Add("Title3", GetType(String))
            ret.Columns.Add("Title4", GetType(String))
            ret.Columns.Add("Title5", GetType(String))
            ' Area, Kousyu, AreaHosei and ImageUp each take the matching name property of the
            ' section entry that is mapped to that slot.
            ret.Columns.Add("Area0", GetType(String))
            ret.Columns.Add("Area1", GetType(String))
            ret.Columns.Add("Area2", GetType(String))
            ret.Columns.Add("Area3", GetType(String))
            ret.Columns.Add("Area4", GetType(String))
            ret.Columns.Add("Area5", GetType(String))
            ret.Columns.Add("Kousyu0", GetType(String))
            ret.Columns.Add("Kousyu1", GetType(String))
            ret.Columns.Add("Kousyu2", GetType(String))
            ret.Columns.Add("Kousyu3", GetType(String))
            ret.Columns.Add("Kousyu4", GetType(String))
            ret.Columns.Add("Kousyu5", GetType(String))
            ret.Columns.Add("AreaHosei0", GetType(String))
            ret.Columns.Add("AreaHosei1", GetType(String))
            ret.Columns.Add("AreaHosei2", GetType(String))
            ret.Columns.Add("AreaHosei3", GetType(String))
            ret.Columns.Add("AreaHosei4", GetType(String))
            ret.Columns.Add("AreaHosei5", GetType(String))
            ret.Columns.Add("ImageUp0", GetType(String))
            ret.Columns.Add("ImageUp1", GetType(String))
            ret.Columns.Add("ImageUp2", GetType(String))
            ret.Columns.Add("ImageUp3", GetType(String))
            ret.Columns.Add("ImageUp4", GetType(String))
            ret.Columns.Add("ImageUp5", GetType(String))

            'データ情報生成
            'ヘッダ情報
            Dim tempDataTitle As DataRow = ret.NewRow()
            ' When index is 1, slots 1 to 5 take keys "01" to "05". Any other value, including 0
            ' or 3, takes the Else branch and reads keys "06" to "10". So this table covers at
            ' most ten sections, split over two page layouts.
            If index = 1 Then
                'ページタイトル
                tempDataTitle.Item("Title") = "点 在 積 算 書（一般管理費のみ合算）"
                ' StrConv with VbStrConv.Wide turns half-width characters into full-width ones.
                ' For example, an input of "12" gives "（第１２回変更）".
                tempDataTitle.Item("Tousyo") = "（第" & StrConv(KaisuTextBoxEx.Text, VbStrConv.Wide) & "回変更）"
                '工事番号
                tempDataTitle.Item("KojiNo") = "'" & _workExpensesBasic("00").ConstructionNumber
                '工事名
                tempDataTitle.Item("KojiName") = _workExpensesBasic("00").KojiName
                ' The number, name and place always come from key "00", on both branches.
                tempDataTitle.Item("KojiBasho") = _workExpensesBasic("00").KojiPlace
                ' Only the first page labels slot 0 as the combined estimate.
                tempDataTitle.Item("Title0") = "合併積算"
                tempDataTitle.Item("Title1") = "１工区"
                tempDataTitle.Item("Title2") = "２工区"
                tempDataTitle.Item("Title3") = "３工区"
                tempDataTitle.Item("Title4") = "４工区"
                tempDataTitle.Item("Title5") = "５工区"
                ' Slot 0 gets a heading but no section details, so its four detail fields are set
                ' to empty strings.
                tempDataTitle.Item("Area0") = ""
                tempDataTitle.Item("Kousyu0") = ""
                tempDataTitle.Item("AreaHosei0") = ""
                tempDataTitle.Item("ImageUp0") = ""
                ' On page 1, slot n reads key "0n". For example, slot 3 reads "03".
                tempDataTitle.Item("Area1") = _workExpensesBasic("01").AreaName
                tempDataTitle.Item("Kousyu1") = _workExpensesBasic("01").KousyuName
                tempDataTitle.Item("AreaHosei1") = _workExpensesBasic("01").TikuHoseiName
                tempDataTitle.Item("ImageUp1") = _workExpensesBasic("01").ImageUpName
                tempDataTitle.Item("Area2") = _workExpensesBasic("02").AreaName
                tempDataTitle.Item("Kousyu2") = _workExpensesBasic("02").KousyuName
                tempDataTitle.Item("AreaHosei2") = _workExpensesBasic("02").TikuHoseiName
                tempDataTitle.Item("ImageUp2") = _workExpensesBasic("02").ImageUpName
                tempDataTitle.Item("Area3") = _workExpensesBasic("03").AreaName
                tempDataTitle.Item("Kousyu3") = _workExpensesBasic("03").KousyuName
                tempDataTitle.Item("AreaHosei3") = _workExpensesBasic("03").TikuHoseiName
                tempDataTitle.Item("ImageUp3") = _workExpensesBasic("03").ImageUpName
                tempDataTitle.Item("Area4") = _workExpensesBasic("04").AreaName
                tempDataTitle.Item("Kousyu4") = _workExpensesBasic("04").KousyuName
                tempDataTitle.Item("AreaHosei4") = _workExpensesBasic("04").TikuHoseiName
                tempDataTitle.Item("ImageUp4") = _workExpensesBasic("04").ImageUpName
                tempDataTitle.Item("Area5") = _workExpensesBasic("05").AreaName
                tempDataTitle.Item("Kousyu5") = _workExpensesBasic("05").KousyuName
                tempDataTitle.Item("AreaHosei5") = _workExpensesBasic("05").TikuHoseiName
                tempDataTitle.Item("ImageUp5") = _workExpensesBasic("05").ImageUpName
            Else
                'ページタイトル
                tempDataTitle.Item("Title") = "合 併 工 事 積 算 書"
                ' The header fields are built the same way as on page 1. Only the page title and
                ' the range of sections differ.
                tempDataTitle.Item("Tousyo") = "（第" & StrConv(KaisuTextBoxEx.Text, VbStrConv.Wide) & "回変更）"
                '工事番号
                tempDataTitle.Item("KojiNo") = "'" & _workExpensesBasic("00").ConstructionNumber
                '工事名
                tempDataTitle.Item("KojiName") = _workExpensesBasic("00").KojiName
                tempDataTitle.Item("KojiBasho") = _workExpensesBasic("00").KojiPlace
                ' On later pages, slot 0 has no heading.
                tempDataTitle.Item("Title0") = ""
                tempDataTitle.Item("Title1") = "６工区"
                tempDataTitle.Item("Title2") = "７工区"
                tempDataTitle.Item("Title3") = "８工区"
                tempDataTitle.Item("Title4") = "９工区"
                tempDataTitle.Item("Title5") = "１０工区"
                tempDataTitle.Item("Area0") = ""
                tempDataTitle.Item("Kousyu0") = ""
                tempDataTitle.Item("AreaHosei0") = ""
                tempDataTitle.Item("ImageUp0") = ""
                ' On this page, slot n reads the key of section n + 5. For example, slot 1 reads
                ' "06" and slot 5 reads "10".
                tempDataTitle.Item("Area1") = _workExpensesBasic("06").AreaName
                tempDataTitle.Item("Kousyu1") = _workExpensesBasic("06").KousyuName
                tempDataTitle.Item("AreaHosei1") = _workExpensesBasic("06").TikuHoseiName
                tempDataTitle.Item("ImageUp1") = _workExpensesBasic("06").ImageUpName
                tempDataTitle.Item("Area2") = _workExpensesBasic("07").AreaName
                tempDataTitle.Item("Kousyu2") = _workExpensesBasic("07").KousyuName
                tempDataTitle.Item("AreaHosei2") = _workExpensesBasic("07").TikuHoseiName
                tempDataTitle.Item("ImageUp2") = _workExpensesBasic("07").ImageUpName
                tempDataTitle.Item("Area3") = _workExpensesBasic("08").AreaName
                tempDataTitle.Item("Kousyu3") = _workExpensesBasic("08").KousyuName
                tempDataTitle.Item("AreaHosei3") = _workExpensesBasic("08").TikuHoseiName
                tempDataTitle.Item("ImageUp3") = _workExpensesBasic("08").ImageUpName
                tempDataTitle.Item("Area4") = _workExpensesBasic("09").AreaName
                tempDataTitle.Item("Kousyu4") = _workExpensesBasic("09").KousyuName
                tempDataTitle.Item("AreaHosei4") = _workExpensesBasic("09").TikuHoseiName
                tempDataTitle.Item("ImageUp4") = _workExpensesBasic("09").ImageUpName
                tempDataTitle.Item("Area5") = _workExpensesBasic("10").AreaName
                tempDataTitle.Item("Kousyu5") = _workExpensesBasic("10").KousyuName
                tempDataTitle.Item("AreaHosei5") = _workExpensesBasic("10").TikuHoseiName
                tempDataTitle.Item("ImageUp5") = _workExpensesBasic("10").ImageUpName
            End If

            ' Only one row is ever added, so the title table always holds exactly one row.
            ret.Rows.Add(tempDataTitle)

        Catch ex As Exception
            ' The exception goes up to SelectStandardValue, whose own Catch logs it again before
            ' rethrowing.
            Logger.WriteError(ex)
            Throw ex
        End Try


        ' The table is returned without being attached to any DataSet. SelectStandardValue is the
        ' method that adds it to reportData.
        Return ret
    End Function

End Class
End Namespace
