' Builds the per-area work tables and direct construction cost totals that this form prints in its
' cost breakdown. The clear routines seed the shared keyed tables (_workAllChoku*, _dispExpenses*,
' _saveExpenses* and the hashtables passed in by reference) with zeros. SetChokuKeihiData and
' SetChokuKeihiFirstOrChange then overwrite or accumulate amounts in those tables, so the clears
' must run first. SetUchiwakeTotalData reads the area's "00" total from _dispExpensesDirect1/2,
' which SetChokuKeihiData writes, so that total must already be filled when the summary row is
' built. PickUpDataForPrefectures trims a row set in place to the KousyuNbr values allowed by the
' type-of-work combo box.
Imports Tortalix.Standard
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "変数・定数"
    '開始終了データ
    '帳票区分
    '直接工事費が存在するデータ行番号
    '計算用経費技術局集計項目
    '経費集計項目
    '集計項目一覧(数え)
    '共通仮設費対象者の直接工事費データテーブル
    '帳票出力用直接工事費データテーブル
    '表示用直接工事データテーブル
    '表示用共通仮設費データテーブル
    '必要経費データの基本情報
    '開始時のデータ行番号
    '終了時のデータ行番号
    '明細エリア行数
#End Region

    ''' <summary>
    ''' 一覧から都道府県ごとのデータを抜き出し
    ''' </summary>
    ''' <param name="data">取得データ</param>
    Private Sub PickUpDataForPrefectures(ByRef data As DataTable)
        'データの退避
        Dim sort() As System.Data.DataRow

        ' Rows are first sorted by Nbr, then filtered. The caller's table therefore comes back
        ' both filtered and in ascending Nbr order.
        Try

            'データをソート順に並び替える
            sort = CType(data.Select(Nothing, "Nbr ASC").Clone(), DataRow())
            Dim retData As New DataTable
            ' Clone copies only the schema and no rows, so retData starts empty but can take
            ' ImportRow of rows from data.
            retData = data.Clone

            'ソート順にデータをコピーする
            Dim r As DataRow
            ' The selected type of work fixes the KousyuNbr values that are kept: Kousyu1 keeps 0,
            ' 1 and 9, Kousyu2 keeps 0, 1, 2 and 9, and Kousyu3 keeps 0 to 3 and 9. For example,
            ' with Kousyu2 selected, rows with KousyuNbr 0, 2 and 6 give 0 and 2. If the selection
            ' matches none of the three, no row is kept and data ends up empty.
            For Each r In sort
                If Me.TypeOfWorkComboBoxEx.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu1 Then
                    If r("KousyuNbr") = 0 Then
                        If r("KousyuNbr").ToString = 0 Or r("KousyuNbr").ToString = 1 Or r("KousyuNbr").ToString = 9 Then
                            retData.ImportRow(r)
                        End If
                    Else
                        If r("KousyuNbr").ToString = 1 _
                            Or r("KousyuNbr").ToString = 9 Then
                            retData.ImportRow(r)
                        End If
                    End If
                End If
                If Me.TypeOfWorkComboBoxEx.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu2 Then
                    If r("KousyuNbr") = 0 Then
                        If r("KousyuNbr").ToString = 0 Or r("KousyuNbr").ToString = 1 _
                         Or r("KousyuNbr").ToString = 2 Or r("KousyuNbr").ToString = 9 Then
                            retData.ImportRow(r)
                        End If
                    Else
                        If r("KousyuNbr").ToString = 1 _
                         Or r("KousyuNbr").ToString = 2 Or r("KousyuNbr").ToString = 9 Then
                            retData.ImportRow(r)
                        End If
                    End If
                End If
                If Me.TypeOfWorkComboBoxEx.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu3 Then
                    If r("KousyuNbr") = 0 Then
                        If r("KousyuNbr").ToString = 0 Or r("KousyuNbr").ToString = 1 _
                         Or r("KousyuNbr").ToString = 2 Or r("KousyuNbr").ToString = 3 Or r("KousyuNbr").ToString = 9 Then
                            retData.ImportRow(r)
                        End If
                    Else
                        If r("KousyuNbr").ToString = 1 _
                         Or r("KousyuNbr").ToString = 2 Or r("KousyuNbr").ToString = 3 Or r("KousyuNbr").ToString = 9 Then
                            retData.ImportRow(r)
                        End If
                    End If

                End If
            Next


            'データ返却用の入れ物にデータを取り込む
            data.Clear()
            ' The same table object the caller passed is emptied and refilled from retData, so
            ' every other holder of that table sees the filtered rows.
            For Each metaData As DataRow In retData.Rows
                data.ImportRow(metaData)
            Next

        Catch ex As Exception
            ' The error is logged and rethrown, so the caller's own handler decides how to report
            ' it.
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#Region "内訳サマリ"
    ''' <summary>
    ''' 直接工事費印刷用直接工事費を取得(決算は第１表、２表)
    ''' </summary>
    ''' <param name="data">データ</param>
    ''' <param name="areaCnt">エリア数</param>
    Private Sub SetUchiwakeTotalData( _
                ByRef data As DataTable, _
                ByVal areaCnt As Integer)
        ' Adds one "直接工事費" summary row after the last breakdown-detail row and hands it on for the
        ' given area.
        Try

            '第二下請エリア数を取得
            'データの中から内訳明細のデータ行数の行番号を取得する
            Dim nbr = (
                    From row In data.Rows.Cast(Of DataRow)()
                    Where row("BreakdownDetailDataFlag") = 0
                    Select Parse.ToInteger(row("Nbr"), False)
                    ).Max()

            ' The query takes the largest Nbr among rows whose BreakdownDetailDataFlag is 0. Max
            ' throws on an empty sequence, so at least one such row must exist. The Select then
            ' fetches that row again by Nbr.
            Dim Datarows() As DataRow = data.Select(String.Format("Nbr={0}", nbr))
            ' The summary row is numbered one past this value. For example, if the last detail row
            ' has Nbr 42, the new row gets Nbr 43.
            Me._directConstructionDataCnt = Datarows(0)("Nbr")

            ' KousyuNbr 9 is in every kept set of PickUpDataForPrefectures, so this row survives
            ' any type-of-work filter. Volume1 "1" with unit "式" makes it a single lump-sum line.
            Dim detailEntity As New Entities.ConstructionDetailEntity With {
                .Indent = 1 _
                , .Nbr = Me._directConstructionDataCnt + 1 _
                , .KousyuNbr = 9 _
                , .Himoku1 = "直接工事費" _
                , .Himoku2 = String.Empty _
                , .Himoku3 = String.Empty _
                , .Volume1 = "1" _
                , .Tani = "式" _
                , .Tanka1 = String.Empty _
                , .Volume2 = String.Empty _
                , .Tanka2 = String.Empty _
                , .Kingaku2 = String.Empty _
                , .KeihiKbn = String.Empty
            }

            '帳票区分=4(工種横)の時は0
            If Me._reportKbn = 4 Then
                ' Report kind 4 prints the summary row without indentation. Every other kind keeps
                ' the indent of 1.
                detailEntity.Indent = 0
            End If

            '引数.請負区分と変更区分で集計金額が変わる
            Dim kingaku As String = String.Empty

            ' The area number is left-padded to two characters, so 3 becomes "03". A value of 100
            ' or more is left unchanged.
            Dim area As String = areaCnt.ToString.PadLeft(2, "0")
            ' Kingaku1 takes the area's direct total at column "00" of the first table.
            detailEntity.Kingaku1 = _dispExpensesDirect1.Item(area, "00")
            Me._dispExpensesDirect1.Item(area, "00") = detailEntity.Kingaku1

            ' Only when the form is in change mode does Kingaku2 get the second table's total.
            ' Otherwise Kingaku2 stays an empty string.
            If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                detailEntity.Kingaku1 = _dispExpensesDirect1.Item(area, "00")
                detailEntity.Kingaku2 = _dispExpensesDirect2.Item(area, "00")
            End If

            ' The finished row, the data table and the area number go to SetUchiwakeDetailData,
            ' which places the row.
            Me.SetUchiwakeDetailData(detailEntity, data, areaCnt)

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


#End Region

    ''' <summary>
    ''' 工事数(1～5)番号のデータの指定列の個人金額を取得
    ''' </summary>
    ''' <param name="data">データテーブル</param>
    ''' <param name="columnName">列名</param>
    ''' <returns>取得データ</returns>
    Private Function SetTotalKingaku(ByVal data As DataTable, ByVal columnName As String) As String
        ' Returns the named column from the first row that has the lowest KousyuNbr in the table,
        ' as a string. It returns an empty string when no row matches.
        Dim reValue As String = String.Empty

        Try
            Dim kousyuNbr As Integer = 0
            ' Min over an empty table, or over a column holding only nulls, gives a null result.
            ' In that case kousyuNbr stays 0.
            Dim minKousyu As Object = data.Compute(String.Format("Min({0})", "KousyuNbr"), String.Empty)
            If Not CommonFunctions.IsNull(minKousyu) Then
                kousyuNbr = CInt(minKousyu)
            End If

            ' With the fallback of 0 and no row holding KousyuNbr 0, the selection is empty and
            ' the empty string is returned.
            Dim totalKingakuRows As DataRow() = data.Select("KousyuNbr = " & kousyuNbr.ToString)
            If Not totalKingakuRows Is Nothing AndAlso totalKingakuRows.Count > 0 Then
                For Each _row As DataRow In totalKingakuRows
                    ' Only the first matching row counts. For example, with rows holding KousyuNbr
                    ' 2, 0 and 0 in that order, the value comes from the first 0 row.
                    reValue = _row(columnName).ToString
                    Exit For
                Next
            End If

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw
        End Try
        Return reValue
    End Function

    ''' <summary>
    ''' ワークテーブル初期化１
    ''' </summary>
    Private Sub ClearWorkTable1()
        ' Clearing before Add matters because Add would fail on a key that is already present.
        Try
            '経費の基本情報をクリアする
            Me._workExpensesBasic.Clear()
            ' Eleven entries are created, keyed by ChangeStrings for 0 to 10, each a new empty
            ' DocumentPrintEntity.
            For i As Integer = 0 To 10
                Dim addKey = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim workValue As New Entities.DocumentPrintEntity

                Me._workExpensesBasic.Add(addKey, workValue)
            Next

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            ' Unlike the other routines here, an error is shown on screen and not rethrown, so the
            ' caller carries on.
            ExceptionScreen.Display(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ワークテーブル初期化２
    ''' </summary>
    Private Sub ClearWorkTable2()
        Try

            '直接工事費データテーブルをクリアしキーの初期化
            Me._workAllChoku.Clear()

            '経費の直接工事費データテーブルをクリアしキーの初期化(第1~3表）
            Me._workExpensesDirect1.Clear()
            ' The hashtables are emptied before reseeding, so no key from an earlier run survives.
            Me._workExpensesCommon1.Clear()
            Me._workAllChoku1.Clear()

            Me._workExpensesDirect2.Clear()
            Me._workExpensesCommon2.Clear()
            Me._workAllChoku2.Clear()

            ' For each of the 11 area keys, the per-area totals are seeded with 0. The two-key
            ' direct and common tables are seeded too, so later reads by (area, column) find a
            ' value.
            For i As Integer = 0 To 10 '0から10（カラム数11個）
                Dim addKey As String = CommonDocumentPrint.ChangeStrings(i, 2)
                Me._workAllChoku.Item(addKey) = 0
                Me._workAllChoku1.Item(addKey) = 0
                Me._workAllChoku2.Item(addKey) = 0

                ' Direct columns 0 to 15 are seeded, 16 per area, in both the display and save
                ' tables for the first and second tables.
                For directCnt As Integer = 0 To 15
                    Dim _stringdirectCnt As String = CommonDocumentPrint.ChangeStrings(directCnt, 2)
                    Me._dispExpensesDirect1.Item(addKey, _stringdirectCnt) = 0
                    Me._dispExpensesDirect2.Item(addKey, _stringdirectCnt) = 0

                    Me._saveExpensesDirect1.Item(addKey, _stringdirectCnt) = 0
                    Me._saveExpensesDirect2.Item(addKey, _stringdirectCnt) = 0
                Next

                ' Common columns 20 to 35 are seeded. They match the "E" row range used in
                ' ClearCommonTemporaryConstruction.
                For commonCnt As Integer = 20 To 35
                    Dim _stringcommonCnt As String = CommonDocumentPrint.ChangeStrings(commonCnt, 2)
                    Me._dispExpensesCommon1.Item(addKey, _stringcommonCnt) = 0
                    Me._dispExpensesCommon2.Item(addKey, _stringcommonCnt) = 0

                    Me._saveExpensesCommon1.Item(addKey, _stringcommonCnt) = 0
                    Me._saveExpensesCommon2.Item(addKey, _stringcommonCnt) = 0
                Next

                Me._dispExpensesCommon1.Item(addKey, "20") = 0
                Me._dispExpensesCommon1.Item(addKey, "23") = 0
                Me._dispExpensesCommon1.Item(addKey, "24") = 0
                Me._dispExpensesCommon1.Item(addKey, "27") = 0
                Me._dispExpensesCommon1.Item(addKey, "25") = 0
                Me._dispExpensesCommon1.Item(addKey, "29") = 0

                Me._dispExpensesCommon2.Item(addKey, "20") = 0
                Me._dispExpensesCommon2.Item(addKey, "23") = 0
                Me._dispExpensesCommon2.Item(addKey, "24") = 0
                Me._dispExpensesCommon2.Item(addKey, "27") = 0
                Me._dispExpensesCommon2.Item(addKey, "25") = 0
                Me._dispExpensesCommon2.Item(addKey, "29") = 0

                ' A second run of common columns, 40 to 55, is seeded. It matches the "F" row
                ' range in ClearCommonTemporaryConstruction.
                For commonCnt As Integer = 40 To 55
                    Dim _stringcommonCnt As String = CommonDocumentPrint.ChangeStrings(commonCnt, 2)
                    Me._dispExpensesCommon1.Item(addKey, _stringcommonCnt) = 0
                    Me._dispExpensesCommon2.Item(addKey, _stringcommonCnt) = 0

                    Me._saveExpensesCommon1.Item(addKey, _stringcommonCnt) = 0
                    Me._saveExpensesCommon2.Item(addKey, _stringcommonCnt) = 0
                Next

                ' Key "14" lies outside both common ranges and is set only in the first tables.
                Me._dispExpensesCommon1.Item(addKey, "14") = 0
                Me._dispExpensesCommon2.Item(addKey, "54") = 0

                Me._saveExpensesCommon1.Item(addKey, "14") = 0
                Me._saveExpensesCommon2.Item(addKey, "54") = 0
            Next

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 表示用データテーブルの初期化
    ''' </summary>
    Private Sub ClearDispTable()
        ' Seeds the single display tables for the 11 area keys. Direct uses columns 04 to 14 and
        ' 25, and common uses 15 to 24.
        Try
            For i As Integer = 0 To 10
                Dim addKey As String = CommonDocumentPrint.ChangeStrings(i, 2)

                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(4, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(5, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(6, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(7, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(8, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(9, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(10, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(11, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(12, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(13, 2)) = 0
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(14, 2)) = 0
                ' Key 25 lies outside the 4 to 14 run above.
                Me._dispExpensesDirect.Item(addKey, CommonDocumentPrint.ChangeStrings(25, 2)) = 0

                ' The common display columns are 15 to 24, ten keys per area.
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(15, 2)) = 0
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(16, 2)) = 0
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(17, 2)) = 0
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(18, 2)) = 0
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(19, 2)) = 0
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(20, 2)) = 0
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(21, 2)) = 0
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(22, 2)) = 0
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(23, 2)) = 0
                Me._dispExpensesCommon.Item(addKey, CommonDocumentPrint.ChangeStrings(24, 2)) = 0
            Next
        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Zeroes the direct and common temporary-cost tables passed in, choosing the layout by
    ''' ChangeTableOfCommon. A value of 1 seeds the single-key hashtables, and 2 seeds the two-key
    ''' Dic3 tables. Any other value leaves every table untouched.
    ''' </summary>
    Private Sub ClearCommonTemporaryConstruction(
                    ByRef directConstructionCosts As Hashtable _
                  , ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal) _
                  , ByRef reportDirectConstructionCosts As Hashtable _
                  , ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal) _
                  )
        Try
            '表示変更区分＝１の場合
            If Me._initData.ChangeTableOfCommon = 1 Then

                'キーの初期化
                '直接工事費テーブル
                For Each key As String In Me._calckeihiList.CalcKeihi.Keys
                    ' Calculation keys are stored with a "D" prefix, the same form
                    ' SetChokuKeihiFirstOrChange reads and writes. "99" is seeded beside them.
                    directConstructionCosts.Item("D" & key) = 0
                Next
                directConstructionCosts.Item("99") = 0

                '帳票出力用直接工事費テーブル
                For Each key As String In Me._keihiList.Keihi.Keys
                    ' The report table uses the bare Keihi keys plus "99" and the columns 0 to 15,
                    ' so it covers the same range as the direct display columns.
                    reportDirectConstructionCosts.Item(key) = 0
                Next
                reportDirectConstructionCosts.Item("99") = 0

                Dim key_B As String
                For i As Integer = 0 To 15
                    key_B = CommonDocumentPrint.ChangeStrings(i, 2)
                    reportDirectConstructionCosts.Item(key_B) = 0
                Next
            End If

            '表示変更区分＝２の場合はテーブル一括クリア
            If Me._initData.ChangeTableOfCommon = 2 Then
                ' Each _himokuList.n key becomes a row, with a column for every calculation key
                ' plus "00".
                For Each key As KeyValuePair(Of String, String) In Me._himokuList.n
                    '直接工事費テーブル
                    For Each key2 As String In Me._calckeihiList.CalcKeihi.Keys
                        commonTemporaryConstruction.Item(key.Key, key2) = 0

                    Next
                    commonTemporaryConstruction.Item(key.Key, "00") = 0
                Next

                For Each key As KeyValuePair(Of String, String) In Me._himokuList.n
                    '帳票出力用直接工事費テーブル
                    For Each key3 As String In Me._keihiList.Keihi.Keys
                        reportCommonTemporaryConstruction.Item(key.Key, key3) = 0
                    Next
                Next

                Dim key_E As String
                For i As Integer = 20 To 35
                    key_E = CommonDocumentPrint.ChangeStrings(i, 2)
                    ' Rows "E" and "F" hold columns 20 to 35 and 40 to 55, the same ranges seeded
                    ' in ClearWorkTable2.
                    reportCommonTemporaryConstruction.Item("E", key_E) = 0
                Next

                Dim key_F As String
                For i As Integer = 40 To 55
                    key_F = CommonDocumentPrint.ChangeStrings(i, 2)
                    reportCommonTemporaryConstruction.Item("F", key_F) = 0
                Next
            End If
        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 直接経費対象者データの直接工事費をテーブル情報に設定する
    ''' </summary>
    ''' <param name="data">データテーブル</param>
    ''' <param name="areaCnt">第二下請のエリア数</param>
    Private Sub SetChokuKeihiData(ByVal data As DataTable, ByVal areaCnt As Integer)
        ' Fills the keyed direct-cost tables, then stores the area's overall direct total in the
        ' report, display and work tables.
        Try
            '表示コード区分＝第1だったら下請になってないデータ(「0」(第１表))
            If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                ' Both branches pass kbn 2, so SetChokuKeihiFirstOrChange reads SumKingaku2 here.
                ' Only the target tables differ between first and change mode.
                SetChokuKeihiFirstOrChange(2, Me._directConstructionCosts1, data)
                SetReportChokuKeihiFirstOrChange(2, Me._reportDirectConstructionCosts1, data)
            Else
                SetChokuKeihiFirstOrChange(2, Me._directConstructionCosts2, data)
                SetReportChokuKeihiFirstOrChange(2, Me._reportDirectConstructionCosts2, data)
            End If

            '出力する工事数の行(KousyuNbr=5)がない場合は変更前の下請(KousyuNbr=0～5)を
            Dim coutDispSet As Integer = 0

            coutDispSet = 0

            ' Finds the smallest KousyuNbr from 0 to 5 that has rows. For example, if only 2 and 3
            ' are present, the loop stops at 2.
            Do
                '出力する工事数の行が無し=0
                Dim KousyuNbr As String = String.Format("{0}={1}", "KousyuNbr", coutDispSet.ToString)
                Dim rows() As DataRow = data.Select(KousyuNbr)

                If Not CommonFunctions.IsNull(rows) AndAlso rows.Count > 0 Then
                    Exit Do
                End If

                coutDispSet += 1

            Loop Until coutDispSet > 5

            ' When nothing from 0 to 5 is found, the loop leaves the counter at 6, and it falls
            ' back to 0. The sums below then match no rows and become 0.
            If coutDispSet > 5 Then
                coutDispSet = 0

            End If
            Dim columnKingaku1 As Object = Nothing
            Dim columnKingaku2 As Object = Nothing
            Dim commonTemporaryConstructionCriteria As String = "KousyuNbr = " & coutDispSet.ToString
            Dim areaStr As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

            ' In first mode, only SumKingaku2 is summed, and it goes into the first tables. In
            ' change mode, SumKingaku1 fills the first tables and SumKingaku2 fills the second
            ' tables.
            If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                '第一
                columnKingaku1 = data.Compute("Sum(SumKingaku2)", commonTemporaryConstructionCriteria)
                ' Compute returns DBNull when no row matches the criteria, so the value is
                ' replaced with 0D before it is stored.
                If CommonFunctions.IsNull(columnKingaku1) Then columnKingaku1 = 0D
                Me._reportDirectConstructionCosts1.Item("00") = columnKingaku1
                Me._dispExpensesDirect1.Item(areaStr, "00") = CType(columnKingaku1, Decimal)
                Me._workAllChoku1.Item(areaStr) = columnKingaku1
            Else
                columnKingaku1 = data.Compute("Sum(SumKingaku1)", commonTemporaryConstructionCriteria)
                If CommonFunctions.IsNull(columnKingaku1) Then columnKingaku1 = 0D
                Me._reportDirectConstructionCosts1.Item("00") = columnKingaku1
                Me._dispExpensesDirect1.Item(areaStr, "00") = CType(columnKingaku1, Decimal)
                Me._workAllChoku1.Item(areaStr) = columnKingaku1

                '第二
                columnKingaku2 = data.Compute("Sum(SumKingaku2)", commonTemporaryConstructionCriteria)
                If CommonFunctions.IsNull(columnKingaku2) Then columnKingaku2 = 0D
                Me._reportDirectConstructionCosts2.Item("00") = columnKingaku2
                Me._dispExpensesDirect2.Item(areaStr, "00") = CType(columnKingaku2, Decimal)

                Me._workAllChoku2.Item(areaStr) = columnKingaku2
            End If

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 第1表・第2表、直接工事費をテーブル情報に設定する
    ''' </summary>
    ''' <param name="kbn">テーブルの区分</param>
    ''' <param name="directConstructionCosts">格納するテーブル</param>
    ''' <param name="data">取得データ</param>
    Private Sub SetChokuKeihiFirstOrChange(
                 ByVal kbn As Integer _
                , ByRef directConstructionCosts As Hashtable _
                , ByVal data As DataTable)
        ' Accumulates the "D"-prefixed cost keys from rows within the current Nbr range, then
        ' rounds every key.
        Try
            Dim kingaku As String = String.Empty
            ' A kbn of 1 reads SumKingaku1. Any other value reads SumKingaku2.
            If kbn = 1 Then
                '第１表
                kingaku = "SumKingaku1"
            Else
                '第２表
                kingaku = "SumKingaku2"
            End If

            ' Only rows with KousyuNbr 6 feed the keyed totals in the first pass.
            Dim directConstructionTargetDataRows() As DataRow = data.Select("KousyuNbr=" & 6)

            Dim calcDirectTaxationWorkTable As New Hashtable '工種別課税集計
            Dim calcDirectTaxationSaveTable As Hashtable = CommonDocumentPrint.MakeExpensesSaveTable()


            For Each targetRow As DataRow In directConstructionTargetDataRows

                ' Rows count only when nbr lies between _minDataNbr and _maxDataNbr inclusive, so
                ' both bounds must be set before the call.
                If targetRow("nbr") >= Me._minDataNbr And targetRow("nbr") <= Me._maxDataNbr Then
                    ' Each row's KeihiKbn, amount and BreakdownDetailDataFlag go to
                    ' CalcDirectExpensesCosts together with the target table.
                    CommonDocumentPrint.CalcDirectExpensesCosts(directConstructionCosts, Parse.ToString(targetRow("KeihiKbn"), False), Parse.ToDecimal(targetRow(kingaku), False), Parse.ToInteger(targetRow("BreakdownDetailDataFlag"), False))
                End If


            Next

            '労務費の丸めは再集計内で行う
            If Me._initData.WorkKubun = 3.0 Then

                ' With WorkKubun 3, "D11" is rebuilt from the KousyuNbr 3 rows. It is reset to 0
                ' first, which discards whatever the first pass placed there. Each row's amount is
                ' rounded by LandMarume before it is added.
                Dim calcDetailLandRows() As DataRow = data.Select("KousyuNbr=" & 3)
                directConstructionCosts.Item("D11") = 0

                For Each landRow As DataRow In calcDetailLandRows
                    If landRow("nbr") >= _minDataNbr And landRow("nbr") <= _maxDataNbr Then
                        ' This reads the same column that kbn selected for the
                        ' other keys.
                        directConstructionCosts.Item("D11") += CommonDocumentPrint.LandMarume(Me._initData.WorkKubun, CType(landRow(kingaku), Decimal))
                    End If
                Next

                ' Every "D" key then goes through LandMarume, which includes D11 again if it is
                ' one of the CalcKeihi keys.
                For Each key As String In Me._calckeihiList.CalcKeihi.Keys
                    directConstructionCosts.Item("D" & key) = CommonDocumentPrint.LandMarume(Me._initData.WorkKubun, CType(directConstructionCosts.Item("D" & key), Decimal))
                Next
            Else
                '工種毎の再集計
                For Each key As String In Me._calckeihiList.CalcKeihi.Keys
                    ' Otherwise Int drops the fraction toward negative infinity, so 1234.7 becomes
                    ' 1234 and -1.5 becomes -2.
                    directConstructionCosts.Item("D" & key) = Int(directConstructionCosts.Item("D" & key))
                Next
            End If

        Catch ex As Exception
            Logging.Logger.WriteError(ex)
            Throw
        End Try

    End Sub

End Class
End Namespace
