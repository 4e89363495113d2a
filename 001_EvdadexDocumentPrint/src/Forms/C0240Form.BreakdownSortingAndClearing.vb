' Reorders and filters the breakdown DataTable in place, builds the 直接工事費 total line, and prepares
' the form's shared amount tables for printing. The sort and filter methods copy the wanted rows
' into a schema clone, clear the caller's table, and import the copies back, so the same table
' object comes out changed. The Clear methods reset per-area tables for areas 0 to 10 and reset
' selected item keys to 0. The SetChokuKeihi and SetKasetuKeihi methods then pass KousyuNbr 6
' rows' amounts to CommonDocumentPrint calculations, and key "99" is added to on top of its
' current value, so the clearing has to happen before these calls.
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation
Imports Tortalix.Standard
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Definition

Namespace Forms
    Partial Public Class C0240Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "private property"

#End Region
#Region " Windows フォーム デザイナーで必要です。 "
#End Region

#Region " 部分クラスのメソッド "

        ''' <summary>
        ''' 「内訳書抽出」で使用されるテーブルのデータを並び替える
        ''' </summary>
        ''' <param name="data">データ</param>
        ''' <remarks></remarks>
        Private Sub SortUchiwakeData(ByRef data As DataTable)
            ' Sorts the caller's table in place by ascending Nbr; the table object is kept and
            ' only its rows are replaced, so the ByRef parameter is never given a new table.
            Try
                ' Select with no filter returns every row in Nbr order, but the array still refers
                ' to rows owned by data.
                Dim sortData() As DataRow = data.Select(Nothing, "Nbr ASC").Clone()
                Dim newData As New DataTable
                ' Clone gives an empty table with the same columns, used to hold copies of the row
                ' values while data is cleared.
                newData = data.Clone
                For Each row In sortData
                    newData.ImportRow(row)
                Next

                ' Clear removes the original rows, so the sorted copies are imported back from
                ' newData and not from sortData. Example: rows with Nbr 3, 1, 2 come back as 1, 2,
                ' 3.
                data.Clear()
                For Each ncr In newData.Rows
                    data.ImportRow(ncr)
                Next
            Catch ex As Exception
                ' Errors are logged and then rethrown, so the caller still sees the failure.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 設定した県名工種を抽出します。
        ''' </summary>
        ''' <param name="data"></param><remarks></remarks>
        Private Sub PickUpDataForPrefectures(ByRef data As DataTable)
            ' Keeps only the rows that fit the work-type count chosen in TypeOfWorkComboBoxEx, and
            ' writes them back into data in ascending Nbr order using the same copy, clear and
            ' import steps as SortUchiwakeData.
            Try
                Dim sortData() As DataRow = data.Select(Nothing, "Nbr ASC").Clone()
                Dim newData As New DataTable
                newData = data.Clone
                ' The three checks below are separate Ifs, and each runs when its EnHasu value
                ' equals the selection. If the selection matches none of them, no row is kept and
                ' data ends up empty.
                For Each row In sortData
                    '工事項目数が３のとき
                    If TypeOfWorkComboBoxEx.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu1 Then
                        ' For Kousyu1, rows with KousyuNbr 0, 1 or 9 are kept.
                        If row("KousyuNbr") = 0 Then
                            If (row("KousyuNbr").ToString() = 0 Or row("KousyuNbr").ToString() = 1 Or row("KousyuNbr").ToString() = 9) Then
                                newData.ImportRow(row)
                            End If
                        Else
                            If (row("KousyuNbr").ToString() = 1 Or row("KousyuNbr").ToString() = 9) Then
                                newData.ImportRow(row)
                            End If
                        End If
                    End If
                    '工事項目数が4のとき
                    If TypeOfWorkComboBoxEx.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu2 Then
                        ' For Kousyu2, 2 is added to the kept set, giving 0, 1, 2 and 9.
                        If row("KousyuNbr") = 0 Then
                            If (row("KousyuNbr").ToString() = 0 Or row("KousyuNbr").ToString() = 1 Or row("KousyuNbr").ToString() = 2 Or row("KousyuNbr").ToString() = 9) Then
                                newData.ImportRow(row)
                            End If
                        Else
                            If (row("KousyuNbr").ToString() = 1 Or row("KousyuNbr").ToString() = 2 Or row("KousyuNbr").ToString() = 9) Then
                                newData.ImportRow(row)
                            End If
                        End If
                    End If
                    '工事項目数が5のとき
                    If TypeOfWorkComboBoxEx.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu3 Then
                        ' For Kousyu3, 0, 1, 2, 3 and 9 are kept. Example: rows with KousyuNbr 0,
                        ' 1, 2, 3, 6, 9 lose only the row with 6.
                        If row("KousyuNbr") = 0 Then
                            If (row("KousyuNbr").ToString() = 0 Or row("KousyuNbr").ToString() = 1 Or row("KousyuNbr").ToString() = 2 Or row("KousyuNbr").ToString() = 3 Or row("KousyuNbr").ToString() = 9) Then
                                newData.ImportRow(row)
                            End If
                        Else
                            If (row("KousyuNbr").ToString() = 1 Or row("KousyuNbr").ToString() = 2 Or row("KousyuNbr").ToString() = 3 Or row("KousyuNbr").ToString() = 9) Then
                                newData.ImportRow(row)
                            End If
                        End If
                    End If
                Next
                ' The table is cleared and refilled only after every row has been checked.
                data.Clear()
                For Each ncr In newData.Rows
                    data.ImportRow(ncr)
                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' 内訳書抽出に内訳書集計の値を追加する
        ''' </summary>
        ''' <param name="data">内訳書抽出データ</param>
        ''' <remarks></remarks>
        Private Sub SetUchiwakeTotalData(ByRef data As DataTable, ByVal areaCnt As Integer)
            ' Builds the 直接工事費 total line for one area and passes it, together with data and
            ' areaCnt, to SetUchiwakeDetailData.
            Try
                ' Only rows with BreakdownDetailDataFlag 0 count toward the highest Nbr. If there
                ' are none, Max on the empty sequence throws, and the exception is logged and
                ' rethrown.
                Dim query = From row As DataRow In data.Rows Where row("BreakdownDetailDataFlag") = 0
                Dim maxNbr = query.Select(Function(row) Parse.ToInteger(row("Nbr"), False)).Max()

                ' The matching row's Nbr goes into the shared field _directConstructionDataCnt,
                ' and the new line's Nbr is one more. Example: flag-0 rows numbered 1 to 12 give
                ' 12, so the total line gets Nbr 13.
                Dim dr As DataRow() = data.Select(String.Format("Nbr={0}", maxNbr))
                _directConstructionDataCnt = CType(dr(0)("Nbr"), Integer)
                ' KousyuNbr 9 is among the numbers that PickUpDataForPrefectures keeps for each of
                ' its three selections. The quantity is 1 with unit 式, and the other text fields
                ' start empty.
                Dim uchiwake As DocumentPrint.Entities.ConstructionDetailEntity = New DocumentPrint.Entities.ConstructionDetailEntity With {
                    .Indent = 1,
                    .Nbr = _directConstructionDataCnt + 1,
                    .KousyuNbr = 9,
                    .Himoku1 = "直接工事費",
                    .Himoku2 = "",
                    .Himoku3 = "",
                    .Volume1 = 1,
                    .Tani = "式",
                    .Tanka1 = "",
                    .Volume2 = "",
                    .Tanka2 = "",
                    .Kingaku2 = "",
                    .KeihiKbn = ""
                }

                ' Report type 4 prints this line with no indent.
                If _reportKbn = 4 Then
                    uchiwake.Indent = 0
                End If

                Dim areaName As String = String.Empty
                ' Two-digit area key for the display tables; for example, areaCnt 3 gives "03".
                Dim areaString As String = areaCnt.ToString.PadLeft(2, "0"c)
                Dim kousyuNbr As Integer = CInt(_workExpensesBasic(CommonDocumentPrint.ChangeStrings(areaCnt, 2)).FirstOrChange.ToString())
                ' Both amounts are read from item "00" of this area in _dispExpensesDirect1 and
                ' _dispExpensesDirect2, so those tables must already hold the area's totals.
                uchiwake.Kingaku1 = _dispExpensesDirect1(areaString, "00")
                uchiwake.Kingaku2 = _dispExpensesDirect2(areaString, "00")
                SetUchiwakeDetailData(uchiwake, data, areaCnt)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 内訳書データの合計を返します
        ''' </summary>
        ''' <param name="data">内訳書データ</param>
        ''' <param name="columnName">"Kingaku1"</param>
        ''' <returns>合計</returns>
        ''' <remarks></remarks>
        Private Function SetTotalKingaku(data As DataTable, columnName As String) As String

            ' Returns the text of columnName from the rows with the smallest KousyuNbr, or an
            ' empty string when no row matches.
            Dim kingaku = ""
            Try
                Dim kousyuNbr As Integer = 0

                ' Compute takes the minimum KousyuNbr over all rows; when it yields no value, for
                ' example on an empty table, kousyuNbr stays 0.
                Dim resultNbr As Object = data.Compute(String.Format("Min({0})", "KousyuNbr"), String.Empty)
                If Not CommonFunctions.IsNull(resultNbr) Then
                    kousyuNbr = resultNbr
                End If
                Dim dr As DataRow() = data.Select("KousyuNbr = " + kousyuNbr.ToString())
                If dr IsNot Nothing AndAlso dr.Count > 0 Then
                    ' Each matching row overwrites kingaku, so the last row in Select's order
                    ' wins. Example: KousyuNbr values 0, 0, 1, 9 return the amount of the second
                    ' row with 0.
                    For Each row As DataRow In dr
                        kingaku = row(columnName).ToString()
                    Next
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                ' Throw with no argument rethrows after logging and keeps the original stack
                ' trace.
                Throw
            End Try
            Return kingaku
        End Function
        ''' <summary>
        ''' 内訳書用工事項目数設定テーブルをクリアする
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearWorkTable1()
            ' Rebuilds _workExpensesBasic with a new DocumentPrintEntity for each area key from 0
            ' to 10.
            Try
                _workExpensesBasic.Clear()
                ' Add is called right after Clear, so each of the 11 keys is inserted exactly
                ' once.
                For idx As Integer = 0 To 10
                    Dim key As String = CommonDocumentPrint.ChangeStrings(idx, 2)
                    Dim value As New DocumentPrint.Entities.DocumentPrintEntity
                    _workExpensesBasic.Add(key, value)

                Next
            Catch ex As Exception
                ' Unlike the other methods here, this one shows a failure on ExceptionScreen and
                ' does not rethrow it, so the caller carries on.
                Logger.WriteError(ex)
                ExceptionScreen.Display(ex)
            End Try
        End Sub

        ''' <summary>
        ''' 費目工事項目別金額設定テーブルをクリアする
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearWorkTable2()
            ' Resets the per-area work and display amount tables to 0 for areas 0 to 10 before
            ' amounts are gathered again.
            Try
                '作業テーブル用テーブルを初期化
                _workAllChoku.Clear()
                _workExpensesDirect1.Clear()
                _workExpensesCommon1.Clear()
                _workAllChoku1.Clear()

                _workExpensesDirect2.Clear()
                _workExpensesCommon2.Clear()
                _workAllChoku2.Clear()

                For idx As Integer = 0 To 10
                    Dim key As String = CommonDocumentPrint.ChangeStrings(idx, 2)
                    _workAllChoku(key) = 0
                    _workAllChoku1(key) = 0
                    _workAllChoku2(key) = 0
                    ' The _dispExpensesDirect1/2 and _dispExpensesCommon1/2 tables are not cleared
                    ' first, so any item key outside the ranges set here keeps its old value.
                    For itemIdx As Integer = 0 To 15
                        Dim keyItem As String = CommonDocumentPrint.ChangeStrings(itemIdx, 2)
                        _dispExpensesDirect1(key, keyItem) = 0
                        _dispExpensesDirect2(key, keyItem) = 0
                    Next
                    ' Common items come in two ranges, 20 to 35 and 40 to 55.
                    For itemIdx As Integer = 20 To 35
                        Dim keyItem As String = CommonDocumentPrint.ChangeStrings(itemIdx, 2)
                        _dispExpensesCommon1(key, keyItem) = 0
                        _dispExpensesCommon2(key, keyItem) = 0
                    Next
                    For itemIdx As Integer = 40 To 55
                        Dim keyItem As String = CommonDocumentPrint.ChangeStrings(itemIdx, 2)
                        _dispExpensesCommon1(key, keyItem) = 0
                        _dispExpensesCommon2(key, keyItem) = 0
                    Next
                    '前払い金
                    _dispExpensesCommon1(key, "14") = 0
                    ' The prepayment item "14" in _dispExpensesCommon1 lies outside both common
                    ' ranges, so it is zeroed separately.
                    _dispExpensesCommon2(key, "54") = 0
                Next

                '作業テーブルをクリアする
                _workExpensesDirect2.Clear()
                _workExpensesCommon2.Clear()
                _workAllChoku2.Clear()
                ' After this loop, _workAllChoku2 holds keys for areas 0 to 10, all set to 0; Add
                ' cannot hit a duplicate because the table was just emptied.
                For idx As Integer = 0 To 10
                    Dim key As String = CommonDocumentPrint.ChangeStrings(idx, 2)
                    _workAllChoku2.Add(key, 0)
                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub


        ''' <summary>
        '''   表示用経費の値を初期化する
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearDispTable()

            ' Zeroes _dispExpensesDirect items 4 to 14 and _dispExpensesCommon items 15 to 24 for
            ' areas 0 to 10.
            Try
                _dispExpensesDirect.Clear()
                _dispExpensesCommon.Clear()
                ' _workAllChoku1 is emptied and not refilled here. In this file only
                ' ClearWorkTable2 gives it keys again, so calling this method after
                ' ClearWorkTable2 leaves it empty.
                _workAllChoku1.Clear()

                ' Clear runs first, so after the loop these two tables hold only the keys set
                ' below.
                For dspKousyuNo As Integer = 0 To 10
                    Dim dspKey1 As String = CommonDocumentPrint.ChangeStrings(dspKousyuNo, 2)
                    '直接工事費
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(4, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(5, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(6, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(7, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(8, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(9, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(10, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(11, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(12, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(13, 2)) = 0
                    _dispExpensesDirect(dspKey1, CommonDocumentPrint.ChangeStrings(14, 2)) = 0
                    '共通仮設費
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(15, 2)) = 0
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(16, 2)) = 0
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(17, 2)) = 0
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(18, 2)) = 0
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(19, 2)) = 0
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(20, 2)) = 0
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(21, 2)) = 0
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(22, 2)) = 0
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(23, 2)) = 0
                    _dispExpensesCommon(dspKey1, CommonDocumentPrint.ChangeStrings(24, 2)) = 0
                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub


        Private Sub ClearCommonTemporaryConstruction(ByRef directConstructionCosts As Hashtable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal),
                                                     ByRef reportDirectConstructionCosts As Hashtable, ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))
            ' Zeroes one pair of cost tables chosen by _initData.ChangeTableOfCommon: 1 picks the
            ' direct tables and 2 picks the common temporary ones. Any other value changes
            ' nothing.
            Try
                If _initData.ChangeTableOfCommon = 1 Then

                    ' Calculation keys get a "D" prefix here, while the report table below uses
                    ' the _keihiList keys without a prefix. Key "99" is reset in both tables.
                    For Each key As String In _calckeihiList.CalcKeihi.Keys
                        directConstructionCosts("D" & key) = 0
                    Next
                    directConstructionCosts("99") = 0

                    For Each key As String In _keihiList.Keihi.Keys
                        reportDirectConstructionCosts(key) = 0
                    Next
                    reportDirectConstructionCosts("99") = 0

                    '端数行クリア
                    For idx As Integer = 0 To 15
                        ' Fraction rows 0 to 15 of the report table are reset as well; setting a
                        ' value through the Hashtable indexer adds any key that is missing.
                        Dim key As String = CommonDocumentPrint.ChangeStrings(idx, 2)
                        reportDirectConstructionCosts(key) = 0
                    Next
                End If

                If _initData.ChangeTableOfCommon = 2 Then
                    ' For each himoku key in _himokuList, every calculation key plus item "00" is
                    ' set to 0.
                    For Each kvp As KeyValuePair(Of String, String) In _himokuList.n
                        For Each key As String In _calckeihiList.CalcKeihi.Keys
                            commonTemporaryConstruction(kvp.Key, key) = 0
                        Next
                        commonTemporaryConstruction(kvp.Key, "00") = 0
                    Next
                    ' Group F's total sits under himoku "F", item AllFTotalCode.
                    commonTemporaryConstruction("F", AllFTotalCode) = 0

                    ' In the report table, each pair of himoku key and keihi key is set to 0.
                    For Each kvp As KeyValuePair(Of String, String) In _himokuList.n
                        For Each key As String In _keihiList.Keihi.Keys
                            reportCommonTemporaryConstruction(kvp.Key, key) = 0
                        Next
                    Next

                    '端数行クリア
                    For idx As Integer = 20 To 35
                        ' Fraction rows 20 to 35 sit under himoku "E", and rows 40 to 55 sit under
                        ' "F".
                        Dim key As String = CommonDocumentPrint.ChangeStrings(idx, 2)
                        reportCommonTemporaryConstruction("E", key) = 0
                    Next
                    '端数行クリア
                    For idx As Integer = 40 To 55
                        Dim key As String = CommonDocumentPrint.ChangeStrings(idx, 2)
                        reportCommonTemporaryConstruction("F", key) = 0
                    Next
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 直接経費の内訳データセット
        ''' </summary>
        ''' <param name="data">直接経費の内訳データ</param>
        ''' <param name="workArea"></param>
        ''' <remarks></remarks>
        Private Sub SetChokuKeihiData(ByVal data As DataTable, ByVal workArea As Integer)
            ' Picks the first-time or change tables from FirstOrChangeComboBoxEx. The first value
            ' uses the tables ending in 1 and column SumKingaku1; any other value uses the tables
            ' ending in 2 and SumKingaku2.
            Try
                '第一回目の場合
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                    ' The calculation table and the report table are both filled from the same
                    ' rows.
                    SetChokuKeihiFirstOrChange(1, _directConstructionCosts1, data)
                    SetReportChokuKeihiFirstOrChange(1, _reportDirectConstructionCosts1, data)

                Else
                    '第二回めの場合
                    SetChokuKeihiFirstOrChange(2, _directConstructionCosts2, data)
                    SetReportChokuKeihiFirstOrChange(2, _reportDirectConstructionCosts2, data)
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        Private Sub SetChokuKeihiFirstOrChange(kbn As Integer, ByRef directConstructionCosts As Hashtable, ByVal data As DataTable)
            ' Only rows with KousyuNbr 6 are read. Each one passes its KeihiKbn, amount and
            ' BreakdownDetailDataFlag to CalcDirectExpensesCosts together with
            ' directConstructionCosts.
            Try
                Dim sumKingaku As String = String.Empty
                If kbn = 1 Then
                    sumKingaku = "SumKingaku1"
                Else
                    sumKingaku = "SumKingaku2"
                End If

                '直接工事費
                Dim drYosanBody As DataRow() = data.Select("KousyuNbr=" & 6)
                Dim chokuKeihiData As New Hashtable
                ' The save table is prepared before any row is passed on.
                CommonDocumentPrint.MakeExpensesSaveTable()

                For Each dr As DataRow In drYosanBody
                    CommonDocumentPrint.CalcDirectExpensesCosts(directConstructionCosts, Parse.ToString(dr("KeihiKbn"), False), Parse.ToDecimal(dr(sumKingaku), False), Parse.ToInteger(dr("BreakdownDetailDataFlag"), False))
                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        Private Sub SetReportChokuKeihiFirstOrChange(kbn As Integer, ByRef reportDirectConstructionCosts As Hashtable, ByVal data As DataTable)
            ' Passes rows to CalcReportDirectExpensesCosts in the same way as
            ' SetChokuKeihiFirstOrChange does for its own table. It then adds the rows with the
            ' smallest KousyuNbr to key "99".
            Try
                Dim sumKingaku As String = String.Empty
                If kbn = 1 Then
                    sumKingaku = "SumKingaku1"
                Else
                    sumKingaku = "SumKingaku2"
                End If

                '直接工事費
                Dim drYosanBody As DataRow() = data.Select("KousyuNbr=" & 6)
                Dim chokuKeihiData As New Hashtable
                CommonDocumentPrint.MakeReportExpensesSaveTable()

                For Each dr As DataRow In drYosanBody
                    CommonDocumentPrint.CalcReportDirectExpensesCosts(reportDirectConstructionCosts, Parse.ToString(dr("KeihiKbn"), False), Parse.ToDecimal(dr(sumKingaku), False), Parse.ToInteger(dr("BreakdownDetailDataFlag"), False))
                Next
                Dim kousyuNbr As Integer = 0
                ' Finds the smallest KousyuNbr in the same way as SetTotalKingaku, falling back to
                ' 0.
                Dim resultNbr As Object = data.Compute(String.Format("Min({0})", "KousyuNbr"), String.Empty)
                If Not CommonFunctions.IsNull(resultNbr) Then
                    kousyuNbr = resultNbr
                End If
                Dim da As DataRow() = data.Select("KousyuNbr = " + kousyuNbr.ToString())
                ' Unlike SetTotalKingaku, this sums every matching row into "99" on top of its
                ' current value. ClearCommonTemporaryConstruction sets "99" to 0 when
                ' ChangeTableOfCommon is 1. Example: two rows with SumKingaku1 1000 and 250 add
                ' 1250. A blank amount makes CDec throw, and the error is logged and rethrown.
                For Each da2 As DataRow In da
                    reportDirectConstructionCosts("99") += CDec(da2(sumKingaku).ToString)
                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 共通仮設費の内訳データセット
        ''' </summary>
        ''' <param name="data">内訳データ</param>
        ''' <param name="commonTemporaryConstruction"></param>
        ''' <param name="workArea"></param>
        ''' <remarks></remarks>
        Private Sub SetKasetuKeihiData(koujiKbn As String, ByVal data As DataTable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), _
                                       ByVal workArea As Integer)
            ' Walks data in its current row order. KousyuNbr 1 rows act as headings, KousyuNbr 6
            ' rows are amounts under the latest heading, and other rows are skipped. The result
            ' therefore depends on each heading coming before its rows.
            Try
                ' The himoku lookup uses this new Himoku instance and not the form's _himokuList.
                Dim himokuList As New Evdadex.DocumentPrint.Definition.DocumentPrintDefinition.Himoku

                Dim c11Str As String = String.Empty
                Dim sumKingakuStr As String = String.Empty

                ' Amounts come from SumKingaku1 when koujiKbn equals the first-time value as text,
                ' and from SumKingaku2 otherwise.
                If koujiKbn = CStr(DocumentPrintDefinition.KoujiKbn.first) Then
                    sumKingakuStr = "SumKingaku1"
                Else
                    sumKingakuStr = "SumKingaku2"
                End If

                For Each row As DataRow In data.Rows
                    Dim kousyuNbr As String = row("KousyuNbr").ToString()

                    Select Case kousyuNbr
                        Case "1"
                            Dim himoku As String = row("Himoku1").ToString()
                            ' c11Str becomes the key of the first entry whose value equals
                            ' Himoku1, or "8" for 業務委託料 once the loop reaches key "8". A heading
                            ' with no match leaves c11Str unchanged, so its rows go under the
                            ' previous heading.
                            For Each p1 As KeyValuePair(Of String, String) In himokuList.n
                                If p1.Value = himoku Or (p1.Key = "8" And himoku = "業務委託料") Then
                                    c11Str = p1.Key
                                    Exit For
                                End If
                            Next
                            ' Either spelling of the business-loss heading sets key "6" and
                            ' overrides the lookup.
                            If himoku = "事業損失施設防止費" Or himoku = "事業損失防止施設費" Then
                                c11Str = "6"
                            End If
                        Case "6"
                            ' Key "6" sends the amount to the business-loss calculation; every
                            ' other key goes to CalcKasetsuExpensesCosts. Example: a heading
                            ' 事業損失防止施設費 followed by two KousyuNbr 6 rows sends both rows to the
                            ' business-loss call with "6".
                            If c11Str = "6" Then '事業損失施設防止費(6)の場合
                                CommonDocumentPrint.CalcKasetsuBussinessLossExpensesCosts(commonTemporaryConstruction, row("KeihiKbn").ToString(), CDec(row(sumKingakuStr).ToString), c11Str)
                            Else
                                CommonDocumentPrint.CalcKasetsuExpensesCosts(commonTemporaryConstruction, row("KeihiKbn").ToString(), CDec(row(sumKingakuStr).ToString), c11Str)
                            End If

                    End Select
                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
#End Region
    End Class


End Namespace
