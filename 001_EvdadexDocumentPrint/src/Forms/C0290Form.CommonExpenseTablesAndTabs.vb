' Fills cost tables for the print report and the on-screen tabs, then shows those tables in text
' boxes and a grid. Each Set method copies amounts from a dictionary keyed by group code and item
' code into one area row of a table. The area row key is the area number padded to two digits, and
' each method adds the same amounts into that table's "00" row, which holds the total over all
' areas. The display methods read the "00" rows for the summary text boxes and the per-area rows
' for the grid columns, so the Set calls for every area have to run before DispKoukuTabInit. None
' of these methods clears the "00" rows.
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.Util
Imports Evdadex.Operation
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging

Imports Tortalix.Standard.BaseClass.Forms
Imports Evdadex.Common.DocumentPrint

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "private変数"

#End Region

#Region "定数"

#End Region

#Region "レポート作成：作成した実動原価・作成した請負原価から、帳票用のデータを取り出すメソッドです"

    ''' <summary>
    ''' 実動原価データを帳票出力用に変換します
    ''' </summary>
    ''' <param name="areaCnt">1から数字を入れてください</param>
    ''' <param name="ReportCommonTemporaryConstruction">作成した請負原価</param>
    ''' <remarks>帳票出力するデータの作成を行います</remarks>
    Private Sub SetReportDispExpensesTableCommonS1(areaCnt As Integer,
                                                       ReportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))
        ' Area 3 becomes "03" and area 12 stays "12"; PadLeft only pads, so 123 becomes "123".
        ' Area 0 would become "00", which is the totals row itself.
        Dim areaKey = areaCnt.ToString.PadLeft(2, "0"c)

        ' If a read or write throws partway, the area cells already set stay set and no totals
        ' have been added for this call yet, because all totals come after all the copies.
        Try
            '【S】実動【実動】
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(15, 2)) = ReportCommonTemporaryConstruction("E", "20")  '人件費
            ' Here the row keys come from CommonDocumentPrint.ChangeStrings with arguments 15
            ' through 24 and 2, not from literal codes, and the source item codes ("07", "05",
            ' "09", "02", "13", and ("8","14")) differ from those the other Set methods read.
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(16, 2)) = ReportCommonTemporaryConstruction("E", "07")  '運賃
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(17, 2)) = ReportCommonTemporaryConstruction("E", "05")  '事業場内間接費
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(18, 2)) = ReportCommonTemporaryConstruction("E", "09")  '上記に対する消費税額
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(19, 2)) = ReportCommonTemporaryConstruction("F", "40")  '委託契約料金(前払い)
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(20, 2)) = ReportCommonTemporaryConstruction("F", "02")  '処分費
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(21, 2)) = ReportCommonTemporaryConstruction("F", "13")  '運賃
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(22, 2)) = ReportCommonTemporaryConstruction("F", "05")  '事業場内費用(計上)
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(23, 2)) = ReportCommonTemporaryConstruction("F", "09")  '外注に対する消費税額(計上)
            _dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(24, 2)) = ReportCommonTemporaryConstruction("8", "14")  'その他（外注以外の固定）

            '【T】集計【実動 + 間接】
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(15, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(15, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(15, 2)))
            ' The running total from this method goes into the "00" row of _dispExpensesCommonT1,
            ' not into _dispExpensesCommonS1. It uses the same ChangeStrings keys as the area row
            ' just written, so each total lines up with its area cell.
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(16, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(16, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(16, 2)))
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(17, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(17, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(17, 2)))
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(18, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(18, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(18, 2)))
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(19, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(19, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(19, 2)))
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(20, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(20, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(20, 2)))
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(21, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(21, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(21, 2)))
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(22, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(22, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(22, 2)))
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(23, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(23, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(23, 2)))
            _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(24, 2)) = _dispExpensesCommonT1("00", CommonDocumentPrint.ChangeStrings(24, 2)) + (_dispExpensesCommonS1(areaKey, CommonDocumentPrint.ChangeStrings(24, 2)))

        Catch ex As Exception
            ' The error is logged and then thrown again, so the caller still sees the failure and
            ' no caller gets a half-filled table reported as success.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 実動原価データを帳票出力用に変換します
    ''' </summary>
    ''' <param name="areaCnt">1から数字を入れてください</param>
    ''' <param name="ReportCommonTemporaryConstruction">作成した請負原価</param>
    ''' <remarks>帳票出力するデータの作成を行います</remarks>
    Private Sub SetDispExpensesTableCommonT1(areaCnt As Integer,
                                                       ReportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))
        ' Same two-digit area key as the other Set methods, so the same area number maps to the
        ' same row in every table.
        Dim areaKey = areaCnt.ToString.PadLeft(2, "0"c)

        Try

            ' Area cells are assigned with "=", while the "00" totals below use "+". Running this
            ' method twice for the same area replaces the area cell but counts it twice in the
            ' total.
            _dispExpensesCommonT1(areaKey, "20") = ReportCommonTemporaryConstruction("E", "20")  '人件費
            _dispExpensesCommonT1(areaKey, "27") = ReportCommonTemporaryConstruction("E", "27")  '運賃
            _dispExpensesCommonT1(areaKey, "25") = ReportCommonTemporaryConstruction("E", "25")  '事業場内間接費
            _dispExpensesCommonT1(areaKey, "29") = ReportCommonTemporaryConstruction("E", "29")  '上記に対する消費税額

            _dispExpensesCommonT1(areaKey, "40") = ReportCommonTemporaryConstruction("F", "40")  '委託契約料金(前払い)
            _dispExpensesCommonT1(areaKey, "42") = ReportCommonTemporaryConstruction("F", "42")  '処分費
            _dispExpensesCommonT1(areaKey, "53") = ReportCommonTemporaryConstruction("F", "53")  '運賃
            _dispExpensesCommonT1(areaKey, "45") = ReportCommonTemporaryConstruction("F", "45")  '事業場内費用(計上)
            _dispExpensesCommonT1(areaKey, "49") = ReportCommonTemporaryConstruction("F", "49")  '外注に対する消費税額(計上)

            ' Row key "14" is filled from group "8", item "00", not from an item "14".
            ' SetDispExpensesTableCommonT2 and SetDispExpensesTableCommonS1 use the same mapping.
            _dispExpensesCommonT1(areaKey, "14") = ReportCommonTemporaryConstruction("8", "00")  'その他（外注以外の固定）

            ' Worked example: if ("E","20") is 1,000 for area 1 and 2,500 for area 2, and the "00"
            ' cell starts at 0, the total goes 0 → 1,000 → 3,500. Running area 1 again gives
            ' 4,500.
            _dispExpensesCommonT1("00", "20") = _dispExpensesCommonT1("00", "20") + (_dispExpensesCommonT1(areaKey, "20"))
            _dispExpensesCommonT1("00", "27") = _dispExpensesCommonT1("00", "27") + (_dispExpensesCommonT1(areaKey, "27"))
            _dispExpensesCommonT1("00", "25") = _dispExpensesCommonT1("00", "25") + (_dispExpensesCommonT1(areaKey, "25"))
            _dispExpensesCommonT1("00", "29") = _dispExpensesCommonT1("00", "29") + (_dispExpensesCommonT1(areaKey, "29"))
            _dispExpensesCommonT1("00", "40") = _dispExpensesCommonT1("00", "40") + (_dispExpensesCommonT1(areaKey, "40"))
            _dispExpensesCommonT1("00", "42") = _dispExpensesCommonT1("00", "42") + (_dispExpensesCommonT1(areaKey, "42"))
            _dispExpensesCommonT1("00", "53") = _dispExpensesCommonT1("00", "53") + (_dispExpensesCommonT1(areaKey, "53"))
            _dispExpensesCommonT1("00", "45") = _dispExpensesCommonT1("00", "45") + (_dispExpensesCommonT1(areaKey, "45"))
            _dispExpensesCommonT1("00", "49") = _dispExpensesCommonT1("00", "49") + (_dispExpensesCommonT1(areaKey, "49"))

            _dispExpensesCommonT1("00", "14") = _dispExpensesCommonT1("00", "14") + (_dispExpensesCommonT1(areaKey, "14"))
        Catch ex As Exception
            ' Logged and thrown again, as in the other Set methods, so the caller decides what to
            ' do with a partly filled table.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 作成した請負原価を詳細帳票表示用に変換します
    ''' </summary>
    ''' <param name="areaCnt">1～を入れてください</param>
    ''' <param name="ReportCommonTemporaryConstruction">作成した請負原価</param>
    Private Sub SetDispExpensesTableCommonT2(areaCnt As Integer,
                                                ReportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))

        ' Two-digit key as elsewhere. The rows of _dispExpensesCommonT2 written here are what
        ' DispKoukuTab shows in grid rows 15 to 24, and the "00" row is what DispAllTab shows in
        ' the summary boxes.
        Dim areaKey = areaCnt.ToString.PadLeft(2, "0"c)

        Try

            ' Each key on the left equals the item code read on the right, so a new item needs a
            ' matching source code, a grid row in DispKoukuTab and a text box in DispAllTab.
            _dispExpensesCommonT2(areaKey, "20") = ReportCommonTemporaryConstruction("E", "20")  '人件費
            _dispExpensesCommonT2(areaKey, "27") = ReportCommonTemporaryConstruction("E", "27")  '運賃
            _dispExpensesCommonT2(areaKey, "25") = ReportCommonTemporaryConstruction("E", "25")  '事業場内間接費
            _dispExpensesCommonT2(areaKey, "29") = ReportCommonTemporaryConstruction("E", "29")  '上記に対する消費税額

            _dispExpensesCommonT2(areaKey, "40") = ReportCommonTemporaryConstruction("F", "40")  '委託契約料金(前払い)
            _dispExpensesCommonT2(areaKey, "42") = ReportCommonTemporaryConstruction("F", "42")  '処分費
            _dispExpensesCommonT2(areaKey, "53") = ReportCommonTemporaryConstruction("F", "53")  '運賃
            _dispExpensesCommonT2(areaKey, "45") = ReportCommonTemporaryConstruction("F", "45")  '事業場内費用(計上)
            _dispExpensesCommonT2(areaKey, "49") = ReportCommonTemporaryConstruction("F", "49")  '外注に対する消費税額(計上)

            ' As in SetDispExpensesTableCommonT1, key "14" takes group "8", item "00". It feeds
            ' the "一括計上" grid row and text box.
            _dispExpensesCommonT2(areaKey, "14") = ReportCommonTemporaryConstruction("8", "00")  'その他（外注以外の固定）

            ' Totals are added in the same key order as the copies above. The "00" row only gives
            ' the sum over areas if each area is passed exactly once.
            _dispExpensesCommonT2("00", "20") = _dispExpensesCommonT2("00", "20") + (_dispExpensesCommonT2(areaKey, "20"))
            _dispExpensesCommonT2("00", "27") = _dispExpensesCommonT2("00", "27") + (_dispExpensesCommonT2(areaKey, "27"))
            _dispExpensesCommonT2("00", "25") = _dispExpensesCommonT2("00", "25") + (_dispExpensesCommonT2(areaKey, "25"))
            _dispExpensesCommonT2("00", "29") = _dispExpensesCommonT2("00", "29") + (_dispExpensesCommonT2(areaKey, "29"))
            _dispExpensesCommonT2("00", "40") = _dispExpensesCommonT2("00", "40") + (_dispExpensesCommonT2(areaKey, "40"))
            _dispExpensesCommonT2("00", "42") = _dispExpensesCommonT2("00", "42") + (_dispExpensesCommonT2(areaKey, "42"))
            _dispExpensesCommonT2("00", "53") = _dispExpensesCommonT2("00", "53") + (_dispExpensesCommonT2(areaKey, "53"))
            _dispExpensesCommonT2("00", "45") = _dispExpensesCommonT2("00", "45") + (_dispExpensesCommonT2(areaKey, "45"))
            _dispExpensesCommonT2("00", "49") = _dispExpensesCommonT2("00", "49") + (_dispExpensesCommonT2(areaKey, "49"))

            _dispExpensesCommonT2("00", "14") = _dispExpensesCommonT2("00", "14") + (_dispExpensesCommonT2(areaKey, "14"))

        Catch ex As Exception
            ' An exception is logged and thrown again. Area cells written before the failure keep
            ' their new values.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' 実動原価データを帳票出力用に変換します
    ''' </summary>
    ''' <param name="areaCnt">1から数字を入れてください</param>
    ''' <param name="ReportCommonTemporaryConstruction">作成した請負原価</param>
    ''' <remarks>帳票出力するデータの作成を行います</remarks>
    Private Sub SetDispExpensesTableCommonS1(areaCnt As Integer,
                                                ReportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))
        ' Same two-digit area key as the other Set methods. This method writes only to
        ' _dispExpensesCommonS1 and keeps its totals in that table's own "00" row.
        Dim areaKey = areaCnt.ToString.PadLeft(2, "0"c)

        Try
            '【S】実動【実動】
            _dispExpensesCommonS1(areaKey, "20") = ReportCommonTemporaryConstruction("E", "20")  '人件費
            ' Literal keys here match SetDispExpensesTableCommonT1 and T2, unlike
            ' SetReportDispExpensesTableCommonS1, which keys the same table through ChangeStrings.
            _dispExpensesCommonS1(areaKey, "27") = ReportCommonTemporaryConstruction("E", "27")  '運賃
            _dispExpensesCommonS1(areaKey, "25") = ReportCommonTemporaryConstruction("E", "25")  '事業場内間接費
            _dispExpensesCommonS1(areaKey, "29") = ReportCommonTemporaryConstruction("E", "29")  '上記に対する消費税額
            _dispExpensesCommonS1(areaKey, "40") = ReportCommonTemporaryConstruction("F", "40")  '委託契約料金(前払い)
            _dispExpensesCommonS1(areaKey, "42") = ReportCommonTemporaryConstruction("F", "42")  '処分費
            _dispExpensesCommonS1(areaKey, "53") = ReportCommonTemporaryConstruction("F", "53")  '運賃
            _dispExpensesCommonS1(areaKey, "45") = ReportCommonTemporaryConstruction("F", "45")  '事業場内費用(計上)
            _dispExpensesCommonS1(areaKey, "49") = ReportCommonTemporaryConstruction("F", "49")  '外注に対する消費税額(計上)
            ' Again key "14" comes from group "8", item "00".
            _dispExpensesCommonS1(areaKey, "14") = ReportCommonTemporaryConstruction("8", "00")  'その他（外注以外の固定）

            ' These totals add into _dispExpensesCommonS1's own "00" row.
            ' SetReportDispExpensesTableCommonS1 instead adds into _dispExpensesCommonT1, so the
            ' two S1 methods leave totals in different tables.
            _dispExpensesCommonS1("00", "20") = _dispExpensesCommonS1("00", "20") + (_dispExpensesCommonS1(areaKey, "20"))
            _dispExpensesCommonS1("00", "27") = _dispExpensesCommonS1("00", "27") + (_dispExpensesCommonS1(areaKey, "27"))
            _dispExpensesCommonS1("00", "25") = _dispExpensesCommonS1("00", "25") + (_dispExpensesCommonS1(areaKey, "25"))
            _dispExpensesCommonS1("00", "29") = _dispExpensesCommonS1("00", "29") + (_dispExpensesCommonS1(areaKey, "29"))
            _dispExpensesCommonS1("00", "40") = _dispExpensesCommonS1("00", "40") + (_dispExpensesCommonS1(areaKey, "40"))
            _dispExpensesCommonS1("00", "42") = _dispExpensesCommonS1("00", "42") + (_dispExpensesCommonS1(areaKey, "42"))
            _dispExpensesCommonS1("00", "53") = _dispExpensesCommonS1("00", "53") + (_dispExpensesCommonS1(areaKey, "53"))
            _dispExpensesCommonS1("00", "45") = _dispExpensesCommonS1("00", "45") + (_dispExpensesCommonS1(areaKey, "45"))
            _dispExpensesCommonS1("00", "49") = _dispExpensesCommonS1("00", "49") + (_dispExpensesCommonS1(areaKey, "49"))
            _dispExpensesCommonS1("00", "14") = _dispExpensesCommonS1("00", "14") + (_dispExpensesCommonS1(areaKey, "14"))


        Catch ex As Exception
            ' Logged, then thrown again to the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

#Region "表示用メソッド"

    ''' <summary>
    ''' タブの項目に値を表示するメソッド
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispAllTab()
        ' All summary boxes read the "00" (all-areas) row, so the Set methods must already have
        ' summed every area before this runs.
        Try
            'Tabの右側（4の部分）の表示
            ChokuKouHiTextBoxEx.Text = _dispExpensesDirectT2("00", "00").ToString("#,0") '直接経費（工費）
            ChokuShobunTextBoxEx.Text = _dispExpensesDirectT2("00", "02").ToString("#,0") '直接経費（処分費） 
            ChokuKyotuKasetuGaiTextBoxEx.Text = _dispExpensesDirectT2("00", "03").ToString("#,0") '直接経費（共通仮設費（率分）） 
            ChokuKyotuGenbaGaiTextBoxEx.Text = _dispExpensesDirectT2("00", "04").ToString("#,0") '直接経費（共通現場費（率分）） 
            ' Keys are not read in numeric order: "07" (運賃) comes before "05" (計上). DispKoukuTab
            ' uses the same order for grid rows 8 and 9.
            ChokuGenIppanGaiTextBoxEx.Text = _dispExpensesDirectT2("00", "07").ToString("#,0") '直接経費（運賃）
            ChokuKeihiGaiTextBoxEx.Text = _dispExpensesDirectT2("00", "05").ToString("#,0") '直接経費（計上）
            ChokuKanzaiHiTextBoxEx.Text = _dispExpensesDirectT2("00", "06").ToString("#,0") '直接経費（間接費）
            ChokuMushoKashiKikaiHyoukaTextBoxEx.Text = _dispExpensesDirectT2("00", "08").ToString("#,0") '直接経費（無償貸与機械評価）
            ChokuShikyuhinHiTextBoxEx.Text = _dispExpensesDirectT2("00", "09").ToString("#,0") '直接経費（支給品費）
            ChokuShikyuhinHiKounyuTextBoxEx.Text = _dispExpensesDirectT2("00", "10").ToString("#,0") '直接経費（支給品費（購入））
            ChokuShikyuhinHiKanzaiTextBoxEx.Text = _dispExpensesDirectT2("00", "11").ToString("#,0") '直接経費（支給品費（間接））

            ' From here on, values come from the totals row of _dispExpensesCommonT2, which
            ' SetDispExpensesTableCommonT2 builds area by area.
            JigyoSonshituBoushiShisetuHiTextBoxEx.Text = _dispExpensesCommonT2("00", "20").ToString("#,0") '実動原価（人件費）
            JigyoGenIppanGaiTextBoxEx.Text = _dispExpensesCommonT2("00", "27").ToString("#,0") '実動原価（運賃）
            JigyoKeihiGaiTextBoxEx.Text = _dispExpensesCommonT2("00", "25").ToString("#,0") '実動原価（事業場内）
            JigyoSikyuTextBoxEx.Text = _dispExpensesCommonT2("00", "29").ToString("#,0") '実動原価（上記に対する消費税）
            OtherSummaryTextBoxEx.Text = _dispExpensesCommonT2("00", "40").ToString("#,0") 'その他（前払い）
            OtherShobunHiTextBoxEx.Text = _dispExpensesCommonT2("00", "42").ToString("#,0") 'その他（処分費）
            OtherGenbaKanriHiTextBoxEx.Text = _dispExpensesCommonT2("00", "53").ToString("#,0") 'その他（現場管理費） 書込みキー "53"（グリッド21行と同じ）
            OtherKeihiGaiTextBoxEx.Text = _dispExpensesCommonT2("00", "45").ToString("#,0") 'その他（計上）
            OtherShikyuHinHiTextBoxEx.Text = _dispExpensesCommonT2("00", "49").ToString("#,0") 'その他（支給品費）
            ' Key "14" holds the amount taken from group "8", item "00". The label text for this
            ' box is chosen in SettingGappeiConstractionData.
            OtherIkkatuKeijyoTextBoxEx.Text = _dispExpensesCommonT2("00", "14").ToString("#,0") 'その他（一括計上）

        Catch ex As Exception
            ' A failure on any box leaves the earlier boxes updated and is thrown again after
            ' logging.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Tab項目の表示を行うメソッド
    ''' </summary>
    ''' <param name="workAreaCnt">1から数字を入れてください</param>
    ''' <remarks></remarks>
    Private Sub DispKoukuTab(workAreaCnt As Integer)
        ' Writes one area into one grid column: area 1 goes to column 0 and area n to column n −
        ' 1. The grid needs at least that many columns and 25 rows, indices 0 to 24.
        Try
            ' _eventFlg is True for the whole block of grid cell writes and set back to False
            ' after the last one.
            _eventFlg = True

            ' Builds the same two-digit key the Set methods used, so column n − 1 shows the rows
            ' written for area n in _workExpensesBasic, _dispExpensesDirectT2 and
            ' _dispExpensesCommonT2.
            Dim workKey = workAreaCnt.ToString.PadLeft(2, "0"c)

            '工区
            KoukuDataGridViewEx.Rows(0).Cells(workAreaCnt - 1).Value = _workExpensesBasic(workKey).AreaName
            '工種
            KoukuDataGridViewEx.Rows(1).Cells(workAreaCnt - 1).Value = _workExpensesBasic(workKey).Kousyu
            'A工区補正
            KoukuDataGridViewEx.Rows(2).Cells(workAreaCnt - 1).Value = _workExpensesBasic(workKey).AreaCorrection
            'Ｄ上昇率
            KoukuDataGridViewEx.Rows(3).Cells(workAreaCnt - 1).Value = _workExpensesBasic(workKey).ImageUp

            '直接経費項目
            '   金額
            '**********************
            ' C/G実動原価から計上
            '**********************
            '直接経費（工費）
            KoukuDataGridViewEx.Rows(4).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "00")
            '直接経費（処分費）
            KoukuDataGridViewEx.Rows(5).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "02")
            '直接経費（共通仮設費（率分））
            KoukuDataGridViewEx.Rows(6).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "03")
            '直接経費（共通現場費（率分））
            KoukuDataGridViewEx.Rows(7).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "04")
            '直接経費（運賃）
            KoukuDataGridViewEx.Rows(8).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "07")
            '直接経費（計上）
            KoukuDataGridViewEx.Rows(9).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "05")
            '直接経費（間接費）
            KoukuDataGridViewEx.Rows(10).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "06")
            '直接経費（無償貸与機械評価）
            KoukuDataGridViewEx.Rows(11).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "08")
            '直接経費（支給品費）
            KoukuDataGridViewEx.Rows(12).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "09")
            '直接経費（支給品購入費）
            KoukuDataGridViewEx.Rows(13).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "10")
            '直接経費（支給品間接）
            KoukuDataGridViewEx.Rows(14).Cells(workAreaCnt - 1).Value = _dispExpensesDirectT2(workKey, "11")

            'C/G工費項目
            '   金額
            '**********************
            ' C/G実動原価から再計算
            '**********************
            '実動原価（人件費）
            KoukuDataGridViewEx.Rows(15).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "20")
            '実動原価（運賃）
            KoukuDataGridViewEx.Rows(16).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "27")
            '実動原価（事業場内）
            KoukuDataGridViewEx.Rows(17).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "25")
            '実動原価（上記に対する消費税）
            KoukuDataGridViewEx.Rows(18).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "29")

            'その他項目
            '   金額
            '**********************
            ' C/G実動原価から再計算
            '**********************
            'その他（前払い）
            KoukuDataGridViewEx.Rows(19).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "40")
            'その他（処分費）
            KoukuDataGridViewEx.Rows(20).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "42")
            'その他（運賃）
            KoukuDataGridViewEx.Rows(21).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "53")
            'その他（計上）
            KoukuDataGridViewEx.Rows(22).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "45")
            'その他（支給品費）
            KoukuDataGridViewEx.Rows(23).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "49")

            '固定項目
            '   金額
            '**********************
            ' C/G実動原価から再計算
            '**********************
            'その他（一括計上）
            KoukuDataGridViewEx.Rows(24).Cells(workAreaCnt - 1).Value = _dispExpensesCommonT2(workKey, "14")

            ' Only reached when every cell write above succeeded.
            _eventFlg = False

        Catch ex As Exception
            ' Logged and thrown again. Cells already written in this column keep their new values.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 画面に表示する項目を設定するメソッド
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispKoukuTabInit(Optional ByVal areaCnt As Integer = 10)
        ' Refreshes the whole screen: first the all-area summary boxes, then one grid column per
        ' area.
        Try
            ' Summaries come first and only read the "00" rows, so they do not depend on the grid
            ' loop below.
            DispAllTab()

            ' Areas run from 1 up to areaCnt, 10 by default. An areaCnt of 0 or less skips the
            ' loop and updates only the summary boxes.
            For workAreaCnt As Integer = 1 To areaCnt
                DispKoukuTab(workAreaCnt)
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub


#End Region

#Region "情報の設定"

    ''' <summary>
    ''' 画面に情報を表示する
    ''' 実行時に、画面上で取得と考慮できるようする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SettingGappeiConstractionData()
        ' Sets screen labels and the default radio choice. Its labels depend on the value of
        ' HatKikanComboBoxEx, so it must run after that combo box has a selection.
        Try
            ' Called before the labels are set. If it throws, no label is changed and the error is
            ' logged and thrown again.
            GetUserMasterDataMail()

            ' Only the value "01" picks the 業務委託料 labels. Any other value picks 一括計上価格. Both
            ' labels always get the same text, so the tab box and the other label stay consistent.
            If Me.HatKikanComboBoxEx.SelectedValue = "01" Then '外注先
                Me.OtherIkkatuKeijyoLabelEx.Text = "業務委託料"
                Me.CpcGItakuLabelEx.Text = "業務委託料"
            Else
                Me.OtherIkkatuKeijyoLabelEx.Text = "一括計上価格"
                Me.CpcGItakuLabelEx.Text = "一括計上価格"
            End If

            ' Setting Checked to True on a WinForms radio button unchecks the other auto-check
            ' radio buttons in the same container, so this picks the default choice in that group.
            FormatRadioButtonEx1.Checked = True

        Catch ex As Exception
            ' Logged, then thrown again so the caller knows the screen setup did not finish.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

End Class
End Namespace
