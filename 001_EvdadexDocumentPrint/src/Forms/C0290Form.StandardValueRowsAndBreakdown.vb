' Builds the DataTables for a printed breakdown report in the shared reportData DataSet, and
' formats standard-value rows for display. SelectUchiwakeReportMain runs
' SelectDirectConstructionCostsReport twice for the same area, first with
' _initData.ChangeTableOfCommon set to 2 and then to 1. Each pass adds a title table, a detail
' table and a footer. Every builder calls RemoveTable before its table is added, so DataTables.Add
' does not meet an existing name. ReplaceToWork and ReplaceToWorkForReport zero line-keyed
' collections and then fill them from per-area amounts. SortUchiwakeData and
' PickUpDataForPrefectures rebuild a table's rows in Nbr order, and the second of these also
' filters the rows.
Imports Evdadex.Common.ApplicationConst
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' Returns False only when workCnt is strictly less than edit: workCnt 3 with edit 5 gives
    ''' False, and 5 with 5 gives True.
    ''' </summary>
    Private Function CheckWorkCount(ByVal workCnt As Integer, ByVal edit As Integer) As Boolean
        Try
            If workCnt < edit Then
                Return False
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The footer table is named from SetTableName(5), Temp and reportCnt, so each report count
    ''' gets its own table: reportCnt 3 gives a name ending in "3".
    ''' </summary>
    Private Sub SetStandardValueDataFooter(ByRef data As System.Data.DataSet, ByVal reportCnt As Integer)
        Try
            Dim table As New System.Data.DataTable(SetTableName(5) & Temp & reportCnt)

            ' Removes any table with this name from reportData first, because adding a second
            ' table with the same name to a DataSet raises an exception.
            RemoveTable(table.TableName)

            ' The table is added to data only when MakeReportDataFooterLeft returns True;
            ' otherwise it is dropped and nothing is added.
            If MakeReportDataFooterLeft(table) = True Then
                data.Tables.Add(table)
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Turns a raw rate string into display text for one of a fixed set of expense codes, and
    ''' returns an empty string when there is no rate.
    ''' </summary>
    Private Function ChangeStandardValueRateForDisplay(ByVal hosei As String, ByVal expensesName As String) As String
        Dim rateString As String = System.String.Empty

        Try
            ' In VB, the = comparison treats Nothing as equal to String.Empty, so both Nothing and
            ' "" skip formatting and return "".
            If Not (hosei = String.Empty OrElse hosei.ToString.Length = 0) Then
                Select Case expensesName
                    ' For codes 15, 8, 1, 3, 5 and 16 the value goes through CDec and gets two
                    ' decimals plus " %", so "12" becomes "12.00 %". A non-numeric value makes
                    ' CDec throw, and the catch logs and rethrows it.
                    Case "15"
                        rateString = CDec(hosei).ToString("#0.00") & " %"
                    Case "8"
                        rateString = CDec(hosei).ToString("#0.00") & " %"
                    Case "1"
                        rateString = CDec(hosei).ToString("#0.00") & " %"
                    Case "3"
                        rateString = CDec(hosei).ToString("#0.00") & " %"
                    Case "5"
                        rateString = CDec(hosei).ToString("#0.00") & " %"
                    Case "16"
                        rateString = CDec(hosei).ToString("#0.00") & " %"
                    ' Any other code returns the input text unchanged, with no numeric check.
                    Case Else
                        rateString = hosei
                End Select
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return rateString
    End Function

    ''' <summary>
    ''' Appends one row to data holding Himoku1, Himoku2 and six rate and amount pairs (suffixes 00
    ''' to 05), with Indent fixed at 0. The table must already have all of these columns, or the row
    ''' indexer throws.
    ''' </summary>
    Private Sub SetStandardValueDetailData(ByVal ent As MergerEstimateEntity, ByRef data As System.Data.DataTable, ByVal expensesName As Integer)
        Dim dataRow As System.Data.DataRow

        dataRow = data.NewRow
        Try
            dataRow("Indent") = 0
            dataRow("Himoku1") = ent.Himoku1
            dataRow("Himoku2") = ent.Himoku2
            ' expensesName is an Integer here and is converted to its string form for the String
            ' parameter, so 8 is matched as "8".
            dataRow("Hiritsu00") = ChangeStandardValueRateForDisplay(ent.Hiritsu00, expensesName)
            ' Amounts pass through ChangeDbNull, so a missing amount is stored as an empty string
            ' rather than left unset.
            dataRow("Kingaku00") = ChangeDbNull(ent.Kingaku00)
            dataRow("Hiritsu01") = ChangeStandardValueRateForDisplay(ent.Hiritsu01, expensesName)
            dataRow("Kingaku01") = ChangeDbNull(ent.Kingaku01)
            dataRow("Hiritsu02") = ChangeStandardValueRateForDisplay(ent.Hiritsu02, expensesName)
            dataRow("Kingaku02") = ChangeDbNull(ent.Kingaku02)
            dataRow("Hiritsu03") = ChangeStandardValueRateForDisplay(ent.Hiritsu03, expensesName)
            dataRow("Kingaku03") = ChangeDbNull(ent.Kingaku03)
            dataRow("Hiritsu04") = ChangeStandardValueRateForDisplay(ent.Hiritsu04, expensesName)
            dataRow("Kingaku04") = ChangeDbNull(ent.Kingaku04)
            dataRow("Hiritsu05") = ChangeStandardValueRateForDisplay(ent.Hiritsu05, expensesName)
            dataRow("Kingaku05") = ChangeDbNull(ent.Kingaku05)

            ' The row is added only after every field is set, so a failure part way through leaves
            ' data without a partial row.
            data.Rows.Add(dataRow)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Maps Nothing to an empty string and returns any other input as it is, including "".
    ''' </summary>
    Private Function ChangeDbNull(ByVal inputStr As String) As String
        Dim outputStr As String = String.Empty

        Try
            If inputStr Is Nothing Then
                outputStr = ""
            Else
                outputStr = inputStr
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return outputStr
    End Function

#Region "内訳書を作成する"

    ''' <summary>
    ''' 内訳書を作成する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectUchiwakeReportMain(ByVal areaCnt As Integer, ByVal maxCnt As Integer)
        ' Only ArgumentException is logged here; any other exception propagates to the caller
        ' without being logged at this level.
        Try
            Console.WriteLine("共通仮設費 内訳書データ　費目データ作成　Start")
            _initData.ChangeTableOfCommon = 2   '共通仮設費の内訳書計算

            ' The same routine runs in both passes. The flag value set just before each call
            ' decides, inside MakeUchiwakeDataDetail, whether totals, extra rows and sorting are
            ' applied.
            SelectDirectConstructionCostsReport(areaCnt, maxCnt)
            Console.WriteLine("共通仮設費 内訳書データ　費目データ作成　End")

            Console.WriteLine("直接工事費 内訳書データ　費目データ作成　Start")
            _initData.ChangeTableOfCommon = 1   '直接工事費の内訳書計算

            ' This second pass runs with flag value 1, the only value for which
            ' MakeUchiwakeDataDetail adds totals and extra rows and sorts the table.
            SelectDirectConstructionCostsReport(areaCnt, maxCnt)
            Console.WriteLine("直接工事費 内訳書データ　費目データ作成　End")

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 直接工事費の内訳書を作成する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectDirectConstructionCostsReport(ByVal areaCnt As Integer, ByVal maxCnt As Integer)
        ' Builds the report in a fixed order: the title table, then the detail table, then the
        ' footer. The footer routine receives reportData and adds its own table.
        Try
            reportData.Tables.Add(MakeUchiwakeDataTitle(areaCnt))                   '内訳書データタイトル
            reportData.Tables.Add(MakeUchiwakeDataDetail(areaCnt, maxCnt))     '内訳書データ明細(工種)
            SetUchiwakeDataFooter(reportData, areaCnt)      '内訳書データフッタ

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 内訳書テーブル内のデータ削除
    ''' </summary>
    ''' <param name="tableName"></param>
    ''' <remarks></remarks>
    Private Sub RemoveTable(ByVal tableName As String)
        Try
            ' Linear search by exact table name; when nothing matches, the collection is left
            ' untouched.
            For i As Integer = 0 To reportData.Tables.Count - 1
                If reportData.Tables(i).TableName = tableName Then
                    reportData.Tables.Remove(tableName)
                    ' Leaves the loop right after removing, because the removal shrinks the
                    ' collection and continuing would index past its new end.
                    Exit For
                End If
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 内訳書タイトル部分のデータを作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeUchiwakeDataTitle(ByVal areaCnt As Integer) As System.Data.DataTable

        CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        Dim tableName As String = SetTableName(1) & Temp & areaCnt
        RemoveTable(tableName)
        ' The title table holds a single row of nine string columns filled from the form's current
        ' control values.
        Dim table As New System.Data.DataTable(tableName)
        Try
            table.Columns.Add("Atena", GetType(String))
            table.Columns.Add("Atena1", GetType(String))
            table.Columns.Add("Address", GetType(String))
            table.Columns.Add("Address1", GetType(String))
            table.Columns.Add("Name", GetType(String))
            table.Columns.Add("Name1", GetType(String))
            table.Columns.Add("KojiName", GetType(String))
            table.Columns.Add("Tousyo", GetType(String))
            table.Columns.Add("FirstOrChange", GetType(String))
            Dim row As System.Data.DataRow = table.NewRow
            row("Atena") = Atena0ComboBoxEx.Text
            row("Atena1") = Atena1ComboBoxEx.Text
            row("Address") = TraderAdrsTextBoxEx.Text
            row("Address1") = TraderNameTextBoxEx.Text
            row("KojiName") = _workExpensesBasic("00").KojiName
            ' The revision count is turned into full-width characters and wrapped in the label
            ' text: a count of "2" becomes "（第２回変更）".
            row("Tousyo") = "（第" & StrConv(KaisuTextBoxEx.Text, VbStrConv.Wide) & "回変更）"
            row("FirstOrChange") = "上段：当初　下段：変更"
            row("Name") = DaihyoKatagakiComboBoxEx.Text
            row("Name1") = OwnerNameTextBoxEx.Text

            table.Rows.Add(row)
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return table
    End Function


    ''' <summary>
    ''' 内訳書データ明細(工種)を作成する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeUchiwakeDataDetail(ByVal areaCnt As Integer, ByVal maxCnt As Integer) As System.Data.DataTable
        Dim dataForDirectConstruction As System.Data.DataTable = Nothing
        CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        Dim tableName As String = SetTableName(2) & Temp & areaCnt
        RemoveTable(tableName)
        Dim table As New System.Data.DataTable(tableName)

        Try
            '出力項目の初期化
            SetUchiwakeDataColumn(table)
            ' KojiNbrLabelEx2 holds a comma-separated list, and areaCnt is a 1-based index into
            ' it: areaCnt 2 picks the second entry. An areaCnt past the end throws and is logged
            ' and rethrown below.
            Dim aryStr As String() = KojiNbrLabelEx2.Text.ToString.Split(","c)
            _initData.ConstructionNumber = aryStr(areaCnt - 1).ToString
            ' ConstructionNumber is assigned before the two data calls that follow.
            dataForDirectConstruction = GetDetailData()
            GetConstractionData()
            ' When GetDetailData returns Nothing or an empty table, the method returns a table
            ' that has only columns and no rows.
            If Not dataForDirectConstruction Is Nothing AndAlso dataForDirectConstruction.Rows.Count > 0 Then
                'データの計算
                RecalculationUchiwakeDetailData(table, dataForDirectConstruction, areaCnt)
                ' Totals, the extra rows and sorting are applied only when ChangeTableOfCommon is
                ' 1; with 2, the table holds only what the recalculation step wrote.
                If _initData.ChangeTableOfCommon = 1 Then
                    SetUchiwakeTotalData(table, areaCnt)

                    '内訳書データ作成（普通作業員行以外の項目）
                    MakeUchiwakeDataNormalIndustrialSpecies(table, areaCnt, maxCnt)

                    'データのソート
                    SortUchiwakeData(table)
                End If
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            ' A bare Throw rethrows with the original stack trace, unlike the Throw ex used
            ' elsewhere in this class.
            Throw
        End Try

        Return table
    End Function

#Region "諸経費データ取得"
    ''' <summary>
    ''' 諸経費データを内訳書の欄に置き換える
    ''' </summary>
    ''' <param name="directConstructionCosts"></param>
    ''' <param name="commonTemporaryConstruction"></param>
    ''' <remarks></remarks>
    Private Sub ReplaceToWork(ByVal areaCnt As Integer, ByRef directConstructionCosts As Hashtable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), ByVal workAllChoku As Hashtable, ByVal workExpensesDirect As Dic3(Of String, String, Decimal), ByVal workExpensesCommon As Dic3(Of String, String, Decimal))
        ' Every lookup below uses this area key as its first index, so all the values come from
        ' the single area selected by areaCnt.
        Dim areaKey As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        Try
            ' Sets every line key listed in _calckeihiList.CalcKeihi to 0 under a "D" prefix, so
            ' any line not assigned below still reads as zero.
            For Each lineKey As String In _calckeihiList.CalcKeihi.Keys
                directConstructionCosts("D" & lineKey) = 0   '直工費
            Next

            Dim himoku As New DocumentPrintDefinition.Himoku
            '初期化
            For Each lineKey As String In _calckeihiList.CalcKeihi.Keys
                commonTemporaryConstruction("E", lineKey) = 0
                commonTemporaryConstruction("F", lineKey) = 0
            Next

            '直接工事費項目
            directConstructionCosts("D11") = workExpensesDirect(areaKey, "00")
            ' Key "99" has no D prefix, yet it gets the same value as D11, which is code 00 for
            ' the area.
            directConstructionCosts("99") = workExpensesDirect(areaKey, "00")
            directConstructionCosts("D2") = workExpensesDirect(areaKey, "02")
            ' D3 and D4 sum the same six codes (03, 04, 05, 10, 11, 15), so they always hold equal
            ' values.
            directConstructionCosts("D3") = workExpensesDirect(areaKey, "03") + workExpensesDirect(areaKey, "04") + workExpensesDirect(areaKey, "05") + workExpensesDirect(areaKey, "10") + workExpensesDirect(areaKey, "11") + workExpensesDirect(areaKey, "15")
            directConstructionCosts("D4") = workExpensesDirect(areaKey, "03") + workExpensesDirect(areaKey, "04") + workExpensesDirect(areaKey, "05") + workExpensesDirect(areaKey, "10") + workExpensesDirect(areaKey, "11") + workExpensesDirect(areaKey, "15")
            directConstructionCosts("D5") = workExpensesDirect(areaKey, "04") + workExpensesDirect(areaKey, "07") + workExpensesDirect(areaKey, "05") + workExpensesDirect(areaKey, "15")
            directConstructionCosts("D6") = workExpensesDirect(areaKey, "07") + workExpensesDirect(areaKey, "05") + workExpensesDirect(areaKey, "08") + workExpensesDirect(areaKey, "09") + workExpensesDirect(areaKey, "10") + workExpensesDirect(areaKey, "11")
            directConstructionCosts("D7") = workExpensesDirect(areaKey, "06")
            ' D8 sums codes 08, 09, 10, 11 and 15: with 100 on code 08, 50 on code 10 and zero on
            ' the rest, D8 is 150.
            directConstructionCosts("D8") = workExpensesDirect(areaKey, "08") + workExpensesDirect(areaKey, "09") + workExpensesDirect(areaKey, "10") + workExpensesDirect(areaKey, "11") + workExpensesDirect(areaKey, "15")

            '共通仮設費項目
            commonTemporaryConstruction("E", "11") = workExpensesCommon(areaKey, "20")
            commonTemporaryConstruction("E", "2") = 0
            commonTemporaryConstruction("E", "3") = 0
            ' E 3 ends as the sum of common codes 23, 24 and 25; the 0 written on the line before
            ' it is overwritten.
            commonTemporaryConstruction("E", "3") = workExpensesCommon(areaKey, "23") + workExpensesCommon(areaKey, "24") + workExpensesCommon(areaKey, "25")
            commonTemporaryConstruction("E", "4") = 0
            commonTemporaryConstruction("E", "5") = workExpensesCommon(areaKey, "24") + workExpensesCommon(areaKey, "27") + workExpensesCommon(areaKey, "25")
            commonTemporaryConstruction("E", "6") = workExpensesCommon(areaKey, "27") + workExpensesCommon(areaKey, "25") + workExpensesCommon(areaKey, "28") + workExpensesCommon(areaKey, "29")
            commonTemporaryConstruction("E", "7") = 0
            ' E 8 sums codes 28 and 29, and E 6 adds codes 25 and 27 to that same pair: with 28 =
            ' 100 and 29 = 50, E 8 is 150 and E 6 is at least 150.
            commonTemporaryConstruction("E", "8") = workExpensesCommon(areaKey, "28") + workExpensesCommon(areaKey, "29")

            ' F 11 is read through the AllFTotalCode key rather than a literal code, and the
            ' remaining F lines use the 4x codes.
            commonTemporaryConstruction("F", "11") = workExpensesCommon(areaKey, AllFTotalCode)
            commonTemporaryConstruction("F", "2") = workExpensesCommon(areaKey, "42")
            commonTemporaryConstruction("F", "5") = workExpensesCommon(areaKey, "45") + workExpensesCommon(areaKey, "44") + workExpensesCommon(areaKey, "47")
            commonTemporaryConstruction("F", "6") = workExpensesCommon(areaKey, "47") + workExpensesCommon(areaKey, "45") + workExpensesCommon(areaKey, "48") + workExpensesCommon(areaKey, "49")
            commonTemporaryConstruction("F", "7") = 0
            commonTemporaryConstruction("F", "8") = workExpensesCommon(areaKey, "48") + workExpensesCommon(areaKey, "49")


        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
#End Region

#Region "データ読込み"
    ''' <summary>
    ''' データを内訳書の欄に置き換える
    ''' </summary>
    ''' <param name="reportDirectConstructionCosts"></param>
    ''' <param name="reportCommonTemporaryConstruction"></param>
    ''' <remarks></remarks>
    Private Sub ReplaceToWorkForReport(ByVal areaCnt As Integer, ByRef reportDirectConstructionCosts As Hashtable, ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))
        Dim areaKey As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        Try
            ' Zeroes every key listed in _keihiList.Keihi, so direct lines with no source below
            ' still read as zero.
            For Each lineKey As String In _keihiList.Keihi.Keys
                reportDirectConstructionCosts(lineKey) = 0   '直工費
            Next

            Dim himoku As New DocumentPrintDefinition.Himoku

            ' Zeroes every pair of a himoku.n key and a Keihi key before the few pairs below are
            ' filled.
            For Each lineKey As KeyValuePair(Of String, String) In himoku.n
                For Each lineKey2 As String In _keihiList.Keihi.Keys
                    reportCommonTemporaryConstruction(lineKey.Key, lineKey2) = 0    '共仮員労務費'共仮機械損料(繰り入れ率）
                Next
            Next

            '直接工事費項目
            reportDirectConstructionCosts("00") = _workExpensesDirectT1(areaKey, "4")
            reportDirectConstructionCosts("02") = _workExpensesDirectT1(areaKey, "5")
            reportDirectConstructionCosts("03") = _workExpensesDirectT1(areaKey, "6")
            reportDirectConstructionCosts("04") = _workExpensesDirectT1(areaKey, "7")
            reportDirectConstructionCosts("07") = _workExpensesDirectT1(areaKey, "8")
            reportDirectConstructionCosts("05") = _workExpensesDirectT1(areaKey, "9")
            reportDirectConstructionCosts("06") = _workExpensesDirectT1(areaKey, "10")
            reportDirectConstructionCosts("08") = _workExpensesDirectT1(areaKey, "11")
            reportDirectConstructionCosts("09") = _workExpensesDirectT1(areaKey, "12")
            reportDirectConstructionCosts("10") = _workExpensesDirectT1(areaKey, "13")
            reportDirectConstructionCosts("11") = _workExpensesDirectT1(areaKey, "14")

            '共通仮設費項目
            reportCommonTemporaryConstruction("6", "00") = _workExpensesCommonT1(areaKey, "15")
            ' Common rows 6, 1 and 8 are filled from columns 15 to 24; every other row and line
            ' pair keeps the zero set above.
            reportCommonTemporaryConstruction("6", "07") = _workExpensesCommonT1(areaKey, "16")
            reportCommonTemporaryConstruction("6", "05") = _workExpensesCommonT1(areaKey, "17")
            reportCommonTemporaryConstruction("6", "09") = _workExpensesCommonT1(areaKey, "18")
            reportCommonTemporaryConstruction("1", "00") = _workExpensesCommonT1(areaKey, "19")
            reportCommonTemporaryConstruction("1", "02") = _workExpensesCommonT1(areaKey, "20")
            reportCommonTemporaryConstruction("1", "07") = _workExpensesCommonT1(areaKey, "21")
            reportCommonTemporaryConstruction("1", "05") = _workExpensesCommonT1(areaKey, "22")
            reportCommonTemporaryConstruction("1", "09") = _workExpensesCommonT1(areaKey, "23")
            reportCommonTemporaryConstruction("8", "00") = _workExpensesCommonT1(areaKey, "24")
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' 内訳書データを並び替え
    ''' </summary>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Private Sub SortUchiwakeData(ByRef data As System.Data.DataTable)
        Try
            'ソート前の行をコピー
            Dim sort As System.Data.DataTable
            ' Select with no filter and the sort "Nbr ASC" returns all rows ordered by Nbr. The
            ' table must have an Nbr column.
            Dim rows() As System.Data.DataRow = CType(data.Select(Nothing, "Nbr ASC").Clone, System.Data.DataRow())

            'ソート後の行をImport
            sort = New System.Data.DataTable
            ' Clone copies only the schema, so the sorted rows are imported into an empty table
            ' with the same columns.
            sort = data.Clone
            For Each dr As System.Data.DataRow In rows
                sort.ImportRow(dr)
            Next
            ' data is cleared only after its rows have been copied into sort, so the values
            ' survive the clear.
            data.Clear()

            'ソート後の行を元に戻す
            For Each row As System.Data.DataRow In sort.Rows
                ' Imports the rows back in Nbr order; ImportRow copies each row's values and state
                ' into data.
                data.ImportRow(row)
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 都道府県データ選択
    ''' </summary>
    ''' <param name="data"></param>
    Private Sub PickUpDataForPrefectures(ByRef data As System.Data.DataTable)

        Try
            'ソート前の行をコピー
            Dim rows() As System.Data.DataRow = CType(data.Select(Nothing, "Nbr ASC").Clone, System.Data.DataRow())

            'ソート後の行をImport
            Dim sort As System.Data.DataTable = New System.Data.DataTable
            ' Uses the same copy, clear and re-import pattern as SortUchiwakeData, but only rows
            ' that pass the filter below are copied.
            sort = data.Clone
            ' For each row, the kept KousyuNbr values depend on the selected work type: Kousyu1
            ' keeps 0, 1 and 9; Kousyu2 keeps 0, 1, 2 and 9; Kousyu3 keeps 0 to 3 and 9. A row
            ' with KousyuNbr 2 is dropped under Kousyu1 and kept under Kousyu2.
            For Each dr As System.Data.DataRow In rows
                ' The inner zero check only decides whether 0 is also in the accepted list; either
                ' branch ends up testing the same set of values.
                If TypeOfWorkComboBoxEx.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu1 Then
                    If dr("KousyuNbr") = 0 Then
                        If dr("KousyuNbr").ToString = 0 Or dr("KousyuNbr").ToString = 1 Or dr("KousyuNbr").ToString = 9 Then
                            sort.ImportRow(dr)
                        End If
                    Else
                        If dr("KousyuNbr").ToString = 1 Or dr("KousyuNbr").ToString = 9 Then
                            sort.ImportRow(dr)
                        End If
                    End If
                End If
                If TypeOfWorkComboBoxEx.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu2 Then
                    If dr("KousyuNbr") = 0 Then
                        If dr("KousyuNbr").ToString = 0 Or dr("KousyuNbr").ToString = 1 Or dr("KousyuNbr").ToString = 2 Or dr("KousyuNbr").ToString = 9 Then
                            sort.ImportRow(dr)
                        End If
                    Else
                        If dr("KousyuNbr").ToString = 1 Or dr("KousyuNbr").ToString = 2 Or dr("KousyuNbr").ToString = 9 Then
                            sort.ImportRow(dr)
                        End If
                    End If
                End If
                If TypeOfWorkComboBoxEx.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu3 Then
                    If dr("KousyuNbr") = 0 Then
                        If dr("KousyuNbr").ToString = 0 Or dr("KousyuNbr").ToString = 1 Or dr("KousyuNbr").ToString = 2 Or dr("KousyuNbr").ToString = 3 Or dr("KousyuNbr").ToString = 9 Then
                            sort.ImportRow(dr)
                        End If
                    Else
                        If dr("KousyuNbr").ToString = 1 Or dr("KousyuNbr").ToString = 2 Or dr("KousyuNbr").ToString = 3 Or dr("KousyuNbr").ToString = 9 Then
                            sort.ImportRow(dr)
                        End If
                    End If
                End If
            Next
            ' If the selected value matches none of the three work types, sort is still empty
            ' here, so data ends with no rows.
            data.Clear()

            'ソート後の行を元に戻す
            For Each row As System.Data.DataRow In sort.Rows
                ' Only the filtered rows, in Nbr order, are written back into the cleared table.
                data.ImportRow(row)
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

End Class
End Namespace
