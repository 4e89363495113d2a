' Builds the data tables for the breakdown report (内訳書) and writes them to an Excel file through a
' template. SetUchiwakeDetailData adds one detail row per entity.
' RecalculationUchiwakeDetailWorkData then reprices the Level6 rows and rolls the amounts up into
' the rows above them, working from the bottom of the table. Separate builders create the one-row
' header and footer tables. WriteReportData refuses to write while a window titled with the output
' file name is open, then hands the field reportData to MakeExcelReport. Shared form state such as
' _initData, _workExpensesBasic and the rate and first/change controls decides which columns are
' filled and how.
Imports Tortalix.Standard.Entities
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities


Imports Evdadex.Common
Imports Evdadex.Operation.Libraries
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.DataOperators.DocumentPrintDataOperator
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.DocumentPrint

Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports Evdadex.DocumentPrint.Utility

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "内訳書"
    ''' <summary>
    ''' 内訳書作成時の明細行データセット
    ''' </summary>
    ''' <param name="ent">工事内訳内容データ</param>
    ''' <param name="data">帳票格納データテーブル</param>
    ''' <param name="areaCnt">作業工種数</param>
    Private Sub SetUchiwakeDetailData(ByVal ent As ConstructionDetailEntity, ByRef data As DataTable, ByVal areaCnt As Integer)
        ' The row stays detached until every column is set, so a failing conversion leaves the
        ' table without a partial row.
        Dim row As DataRow = data.NewRow
        Dim _strAreaCnt As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

        Try
            row("WorkArea") = _strAreaCnt               '作業工種数
            row("Indent") = ent.Indent                  'インデント
            row("Nbr") = ent.Nbr                        '項目番号
            row("KousyuNbr") = ent.KousyuNbr            '工種番号
            row("Himoku1") = ent.Himoku1                '費目１
            row("Himoku2") = ent.Himoku2                '費目２
            row("Himoku3") = ent.Himoku3                '費目３名称
            row("Tani") = ent.Tani                      '単位
            row("Volume1") = ent.Volume1                '数量１
            row("Tanka1") = ent.Tanka1                  '単価１
            ' An empty amount becomes the text "0", so later parsing and bracket formatting never
            ' see an empty string.
            row("Kingaku1") = If(ent.Kingaku1 = "", "0", ent.Kingaku1)                  '金額１
            row("Volume2") = ent.Volume2                '数量２
            row("Tanka2") = ent.Tanka2                  '単価２
            row("Kingaku2") = If(ent.Kingaku2 = "", "0", ent.Kingaku2)                  '金額２
            ' Kingaku1 and Kingaku2 may later become display text such as "( 1,234 )", so totals
            ' are taken from these Decimal columns instead; non-numeric amount text makes CDec
            ' throw, and the error is logged and rethrown.
            row("SumKingaku1") = CDec(If(ent.Kingaku1 = "", 0, ent.Kingaku1))
            row("SumKingaku2") = CDec(If(ent.Kingaku2 = "", 0, ent.Kingaku2))                     '金額２
            '　計算の為の請求金額出力
            If (_initData.ChangeTableOfCommon = 1 _
                And row("KousyuNbr") = DocumentPrintDefinition.KousyuLevelNumber.Level6) Then
                ' Because the condition uses And, both comparisons are evaluated; only rows that
                ' are Level6 while ChangeTableOfCommon is 1 get the non-billable bracket
                ' formatting.
                Call EditSikyuHinKingaku(ent, row)
            End If

            row("KeihiKbn") = ent.KeihiKbn              '経費区分
            row("SyubetsuNbr") = ent.SyubetsuNbr        '種別番号
            row("TaiwaKumiawase") = ent.TaiwaKumiawase  '対話組合用
            row("BreakdownDetailDataFlag") = _
                                    ent.BreakdownDetailDataFlag
            row("RoundCode") = ent.RoundCode

            ' Rows are appended in call order, and the recalculation walks them in that order from
            ' the bottom, so each parent row must be added before its children.
            data.Rows.Add(row)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 請求対象外金額の()付け処理／内訳書：工事
    ''' </summary>
    ''' <param name="ent">工事内訳内容データ</param>
    ''' <param name="editRow"></param>
    ''' <remarks>from SetUchiwakeDetailData()</remarks>
    Private Sub EditSikyuHinKingaku(ent As ConstructionDetailEntity, ByRef editRow As DataRow)

        ' Called both while rows are first built and after repricing; it overwrites only the
        ' Kingaku text columns, so the SumKingaku columns stay numeric for totalling.
        Try
            ' Expense codes above 08 are not billable. Example: 1234567 is shown as "( 1,234,567
            ' )". CLng throws on a non-numeric amount; an empty amount counts as 0.
            If CInt(CommonDocumentPrint.JudgeExpensesCode(ent.KeihiKbn)) > 8 Then
                editRow("Kingaku1") = String.Format("( {0} )", CLng(If(ent.Kingaku1 = "", "0", ent.Kingaku1)).ToString("#,##0"))
                If ent.KousyuNbr = 9 And FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.change Then
                    'Fクラス(変更)で工種番号9の方は次回単価金額を表示しない
                    editRow("Kingaku2") = ""
                Else
                    editRow("Kingaku2") = String.Format("( {0} )", CLng(If(ent.Kingaku2 = "", "0", ent.Kingaku2)).ToString("#,##0"))
                End If
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 外鉄案件のみ
    ''' </summary>
    ''' <param name="data">帳票出力データ</param>
    ''' <remarks></remarks>
    Private Sub RecalculationUchiwakeDetailWorkData(ByRef data As DataTable)

        ' First reprices every Level6 row by the rate in TankaRateTextBoxEx, then fills each
        ' higher row's amounts from the rows below it; the second amount set is touched only when
        ' FirstOrChange is 2.
        Try

            Dim findRows() As DataRow = Nothing

            findRows = data.Select("KousyuNbr=" & CStr(DocumentPrintDefinition.KousyuLevelNumber.Level6))

            If Not findRows Is Nothing _
                AndAlso findRows.Count > 0 Then
                ' 単価比率で再計算
                Dim sourceData As New ConstructionDetailEntity

                For Each row As DataRow In findRows

                    ' The stored unit price and the rate text give the new price, and that price
                    ' with the row's volume gives the new amount.
                    sourceData.CulcTanka1 = CommonDocumentPrint.TrancateNumber(CStr(row("Tanka1")), TankaRateTextBoxEx.Text)
                    sourceData.CulcKingaku1 = CommonDocumentPrint.TrancateNumber(sourceData.CulcTanka1.ToString(), row("Volume1").ToString())

                    If _initData.FirstOrChange = 2 Then
                        sourceData.CulcTanka2 = CommonDocumentPrint.TrancateNumber(CStr(row("Tanka2")), TankaRateTextBoxEx.Text)
                        sourceData.CulcKingaku2 = CommonDocumentPrint.TrancateNumber(sourceData.CulcTanka2.ToString(), row("Volume2").ToString())
                    End If

                    sourceData.KeihiKbn = row("KeihiKbn").ToString

                    ' Find only works when the table has a primary key, and the key is looked up
                    ' as the Nbr text; a row with no match keeps its old values.
                    Dim targetRow As DataRow = data.Rows.Find(New Object() {row("Nbr").ToString})
                    If Not targetRow Is Nothing Then
                        targetRow("Tanka1") = sourceData.CulcTanka1
                        targetRow("Kingaku1") = sourceData.CulcKingaku1
                        targetRow("SumKingaku1") = sourceData.CulcKingaku1

                        If _initData.FirstOrChange = 2 Then
                            targetRow("Tanka2") = sourceData.CulcTanka2
                            targetRow("Kingaku2") = sourceData.CulcKingaku2
                            targetRow("SumKingaku2") = sourceData.CulcKingaku2
                        End If

                        ' The new amounts are copied into the text fields that EditSikyuHinKingaku
                        ' reads, so the brackets show the repriced figures rather than the
                        ' original ones.
                        sourceData.Kingaku1 = sourceData.CulcKingaku1.ToString
                        sourceData.Kingaku2 = sourceData.CulcKingaku2.ToString

                        If _initData.ChangeTableOfCommon = 1 Then
                            Call EditSikyuHinKingaku(sourceData, targetRow)
                        End If
                    End If

                Next

            End If

            '内訳処理
            Dim min As Integer = 0 '前回配賦最終金額項目番号
            Dim max As Integer = data.Rows.Count '対象工種内の最終末尾項目行番号
            Dim earlier As Integer = 0 '一つ前に処理を行った工種番号
            Dim currentKousyuNbr As Integer = 0
            Dim commandResult As Object = Nothing
            Dim totalKingaku1 As Decimal = 0
            Dim commandResult2 As Object = Nothing
            Dim totalKingaku2 As Decimal = 0
            ' The loop runs from the last row up, so child rows are totalled before their parent
            ' is reached; min holds the current row's Nbr.
            For i As Integer = data.Rows.Count - 1 To 0 Step -1
                currentKousyuNbr = data.Rows(i)("KousyuNbr").ToString
                min = Integer.Parse(data.Rows(i)("Nbr").ToString)
                Select Case currentKousyuNbr

                    Case KousyuLevelNumber.Level6


                        ' earlier holds the level of the row just below. When that level is lower
                        ' than Level6 (including 0 on the first pass), this row starts a new
                        ' running total; otherwise it adds to the total already running.
                        If earlier < KousyuLevelNumber.Level6 Then
                            ' Expense codes are compared as text, so "08" and "10" are excluded,
                            ' and an unpadded "7" also sorts above "07" and is excluded; on a
                            ' fresh start the totals are reset to zero.
                            If data.Rows(i)("KeihiKbn").ToString > "07" Then
                                totalKingaku1 = 0
                                totalKingaku2 = 0
                                Exit Select
                            End If

                            ' Totals are Decimal, so large sums and fractions are kept.
                            totalKingaku1 = CDec(data.Rows(i)("SumKingaku1").ToString)
                            totalKingaku2 = CDec(data.Rows(i)("SumKingaku2").ToString)

                        Else
                            If data.Rows(i)("KeihiKbn").ToString > "07" Then
                                Exit Select
                            End If
                            totalKingaku1 += CDec(data.Rows(i)("SumKingaku1").ToString)
                            totalKingaku2 += CDec(data.Rows(i)("SumKingaku2").ToString)

                        End If

                    ' Level9 rows are left unchanged, but they still become earlier for the next
                    ' row up.
                    Case KousyuLevelNumber.Level9

                    Case Else
                        ' A parent directly above a run of Level6 rows takes the running totals
                        ' collected from that run.
                        If earlier = KousyuLevelNumber.Level6 Then
                            data.Rows(i)("Kingaku1") = totalKingaku1
                            data.Rows(i)("SumKingaku1") = totalKingaku1

                            If _initData.FirstOrChange = 2 Then
                                data.Rows(i)("Kingaku2") = totalKingaku2
                                data.Rows(i)("SumKingaku2") = totalKingaku2
                            End If

                        Else

                            Dim rowFind() As DataRow
                            ' The next row of the same level after this one, ordered by Nbr, marks
                            ' where this row's children end.
                            rowFind = data.Select("KousyuNbr=" & currentKousyuNbr & " AND " & min & " < Nbr", "Nbr")

                            If rowFind.Count > 0 Then
                                max = rowFind(0)("Nbr").ToString
                            Else
                                ' With no later row of the same level, the upper bound is one past
                                ' the row count, so the range reaches the end only while Nbr does not
                                ' exceed the row count.
                                max = data.Rows.Count + 1
                            End If

                            ' For example, a row at level 3 with Nbr 10, whose next level-3 row
                            ' has Nbr 25, sums the level-4 rows with Nbr 11 to 24; + is applied
                            ' before &, so the level is added as a number.
                            Dim condition As String = "KousyuNbr = " & currentKousyuNbr + 1 & " and " & min & " < Nbr and Nbr < " & max
                            ' When no row matches the condition, Compute returns DBNull, and that
                            ' value is written into the amount columns.
                            commandResult = data.Compute("Sum(SumKingaku1)", condition)
                            data.Rows(i)("Kingaku1") = commandResult
                            data.Rows(i)("SumKingaku1") = commandResult

                            If _initData.FirstOrChange = 2 Then
                                commandResult2 = data.Compute("Sum(SumKingaku2)", condition)
                                data.Rows(i)("Kingaku2") = commandResult2
                                data.Rows(i)("SumKingaku2") = commandResult2
                            End If

                        End If
                End Select
                earlier = currentKousyuNbr
                ' Trace output only; it writes the row number, the bounds and the second running
                ' total to the console.
                Console.WriteLine(data.Rows(i)("Nbr").ToString & " : min=" & min & "middle=" & max & "max=" & max)
                Console.WriteLine(" 金額 　=　" & totalKingaku2)
            Next i

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 帳票操作用テーブルの生成：内訳書
    ''' </summary>
    Private Function SetUchiwakeDataHeader() As DataTable
        ' The header table is named by SetTableName(3) and gets its columns and single row from
        ' MakeReportDataHeader.
        Dim tblh As New DataTable(SetTableName(3))

        Try
            '帳票操作用テーブルの生成
            Call MakeReportDataHeader(tblh)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        '帳票操作用テーブル返送
        Return tblh

    End Function

    ''' <summary>
    ''' ﾍｯﾀﾞｰ用帳票出力項目の生成
    ''' </summary>
    ''' <param name="data">出力項目を生成するテーブル</param>
    ''' <remarks></remarks>
    Private Function MakeReportDataHeader(ByRef data As DataTable) As Boolean
        ' Adds the font, size, page-break and scale columns, plus one row using FontName, size 10
        ' and a page break; Adjust is left unset.
        Try
            '項目名追加
            data.Columns.Add("font", GetType(String))                       'フォント
            data.Columns.Add("fontSize", GetType(String))                   'フォントサイズ
            data.Columns.Add("page", GetType(Boolean))                      '改頁
            data.Columns.Add("Adjust", GetType(String))                     '拡縮率

            '出力項目名の初期化
            Dim rowW As DataRow = data.NewRow()
            '固定タイトルテキスト
            rowW("font") = FontName
            rowW("fontSize") = 10
            rowW("page") = True

            data.Rows.Add(rowW)

        Catch ex As DbException
            ' Only DbException is logged here; any other exception passes to the caller without a
            ' log entry.
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return True

    End Function

    ''' <summary>
    ''' 帳票操作用テーブルの生成：内訳書
    ''' </summary>
    Private Sub SetUchiwakeDataFooter(ByRef data As DataSet, ByVal areaCnt As Integer)

        Try
            '工事のみ帳票操作用表2の生成
            '帳票操作用テーブル
            Dim tableName As String = SetTableName(7) & Temp & areaCnt
            ' Each work area gets its own footer table, named by SetTableName(7), Temp and the
            ' area count, and RemoveTable is called with that name before the new table is built.
            Call RemoveTable(tableName)
            Dim tblf As New DataTable(tableName)

            ' The builder returns True whenever it does not throw, so the table is always added on
            ' success.
            If MakeReportDataFooterCenter(tblf) Then
                '工種をテーブルAddするときに2つめのテーブルをAddする
                data.Tables.Add(tblf)
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 種別番号の存在チェック処理
    ''' </summary>
    ''' <param name="KoujiName">工事費または工事原価を判断するための文字列</param>
    ''' <returns></returns>
    Private Function CheckSyubetsuCode(Optional ByVal KoujiName As String = "") As Boolean
        Try
            ' The estimate object is built from the work kind, type number and construction number
            ' in _initData, and it is disposed when the check ends.
            Using estimate As New PrintConstructionEstimate(_initData.WorkKubun, _initData.TypeNbr,
                    _initData.ConstructionNumber, Nothing, 0, 0)
                Dim inputMissingDoujiSyubes As List(Of Integer) = Nothing
                Dim inputMissingKyoutushys As List(Of Integer) = Nothing
                ' A True result means rows are missing type numbers; the two lists then hold those
                ' row numbers for direct construction cost (直接工事費) and common temporary cost
                ' (共通仮設費).
                If estimate.IsCheckCommonCodeInput(
                    inputMissingDoujiSyubes, inputMissingKyoutushys) Then
                    Dim errors As New List(Of String)()
                    ' For example, missing rows 3 and 7 give "直接工事費の3,7行目の…"; each non-empty list
                    ' adds one line to the message.
                    If inputMissingDoujiSyubes.Count > 0 Then
                        errors.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。",
                            "直接工事費",
                            String.Join(",", inputMissingDoujiSyubes.ToArray())))
                    End If
                    If inputMissingKyoutushys.Count > 0 Then
                        errors.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。",
                            "共通仮設費",
                            String.Join(",", inputMissingKyoutushys.ToArray())))
                    End If
                    ' All error lines are shown in one message joined by CRLF, and False tells the
                    ' caller to stop.
                    Messenger.Show(Me, Messenger.MessageTypes.Error, String.Join(vbCrLf, errors.ToArray()))
                    Return False
                End If
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return True
    End Function

#End Region

#Region "EXCEL帳票"
    ''' <summary>
    ''' ＥＸＣＥＬの帳票出力
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteReportData(Optional ByVal reportCnt As Integer = 0)
        Try
            Dim TemplatePath As String = String.Empty
            Dim OutPutPath As String = String.Empty
            Dim fileName As String
            ' SetReportPath fills both paths through its ByRef parameters, using reportCnt.
            SetReportPath(TemplatePath, OutPutPath, reportCnt)

            ' The ?. operator skips the clear when the list has not been created; EnumWindows then
            ' refills it, keyed by window handle, through the callback.
            CommonDocumentPrint._hasExcelWindowList?.Clear()
            If CommonDocumentPrint.EnumWindows(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList, IntPtr.Zero) Then
                ' Only the text after the last backslash is compared; a path with no backslash is
                ' used whole, because LastIndexOf returns -1.
                fileName = OutPutPath.Substring(OutPutPath.LastIndexOf("\") + 1)
                For Each key As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys
                    ' The title part before " - Excel" must equal the file name. For "a.xlsx -
                    ' Excel", "Excel" starts at 9, and 9 - 3 = 6 is the length of "a.xlsx". A
                    ' title that shows 保存しました in place of Excel is matched the same way.
                    If (CommonDocumentPrint._hasExcelWindowList(key).Replace("保存しました", "Excel").IndexOf("Excel") - 3 > 0 _
                          AndAlso CommonDocumentPrint._hasExcelWindowList(key).
                             Substring(0, CommonDocumentPrint._hasExcelWindowList(key).Replace("保存しました", "Excel").IndexOf("Excel") - 3) = fileName) Then
                        ' 起動している場合
                        MessageBox.Show(String.Format("{0}は開かれています。", OutPutPath))
                        ' If the file is already open, the method returns without writing.
                        Exit Sub
                    End If
                Next
            End If

            '=====================================================================
            'EXCEL出力処理
            '=====================================================================
            '複数シート作成していたものを１シートで変更
            Call MakeExcelReport(reportData, TemplatePath, OutPutPath, False)

            ' The written file is opened right after it is created.
            OutputReport.FileOpen(OutPutPath)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    Private Function GetPidFromHwnd(ByVal hwnd As Integer) As Integer
        Dim processId As Integer

        ' The API writes the owning process id into processId through its ByRef argument.
        GetWindowThreadProcessId(hwnd, processId)

        Return processId
    End Function


#End Region

#Region "帳票操作用テーブルの生成"
    ''' <summary>
    ''' フッダー左用帳票出力項目の生成
    ''' </summary>
    ''' <param name="data">出力項目を生成するテーブル</param>
    ''' <remarks></remarks>
    Private Function MakeReportDataFooterLeft(ByRef data As DataTable) As Boolean

        Try
            '項目名追加
            data.Columns.Add("font", GetType(String))                       'フォント
            data.Columns.Add("fontSize", GetType(String))                   'フォントサイズ
            data.Columns.Add("tankaYmd", GetType(String))                   '単価作成日
            data.Columns.Add("kakakuYmd", GetType(String))                  '価額適用日
            data.Columns.Add("hiRitu", GetType(String))                     '費率

            '出力項目名の初期化
            Dim rowW As DataRow = data.NewRow()
            ' kakakuDate is never assigned, so the price application date column is always written
            ' empty.
            Dim tankayDate As String = String.Empty
            Dim kakakuDate As String = String.Empty

            '単価作成日　01 三価マイナス１ヶ月
            If ((_workExpensesBasic("00").TanTekYmd.ToString) IsNot Nothing _
            AndAlso (_workExpensesBasic("00").TanTekYmd.ToString) <> String.Empty) Then
                '和暦に変換
                tankayDate = CommonDocumentPrint.ChangeWareki(CStr(CDate(_workExpensesBasic("00").TanTekYmd.ToString)))
            End If

            '固定タイトルテキスト
            rowW("font") = FontName
            rowW("fontSize") = 10
            rowW("tankaYmd") = tankayDate
            rowW("kakakuYmd") = kakakuDate
            ' The rate column is always written empty.
            rowW("hiRitu") = ""

            data.Rows.Add(rowW)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' フッター中央用帳票出力項目の生成
    ''' </summary>
    ''' <param name="tblf">出力項目を生成するテーブル</param>
    ''' <remarks></remarks>
    Private Function MakeReportDataFooterCenter(ByRef tblf As DataTable) As Boolean
        Try

            '項目名追加
            tblf.Columns.Add("font", GetType(String))                       'フォント
            tblf.Columns.Add("fontSize", GetType(String))                   'フォントサイズ
            tblf.Columns.Add("page", GetType(Boolean))                      '改頁

            '=====================================================================
            'シート２フッダー作成用
            '=====================================================================
            '2003マスタシート　改頁　=　１枚目　=　True
            Dim rowW As DataRow = tblf.NewRow()

            ''↑2023.07.05内訳書1枚目/2枚目出力オプションTrue: 1枚目, False: 2枚目

            rowW("font") = FontName
            rowW("fontSize") = 10
            '2023.04.18 add
            rowW("page") = True

            tblf.Rows.Add(rowW)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        tblf.Dispose()
        Return True

    End Function
#End Region

#Region "テンプレートファイルをもとにエクセルレポート作成"

    ''' <summary>
    ''' テンプレートファイルをもとにエクセルレポート作成
    ''' </summary>
    Private Sub MakeExcelReport(reportData As DataSet, templateFileName As String, outputFileName As String, MultiOutput As Boolean)
        Dim pageGroupList As New ArrayList()
        Dim outputReportManager As New OutputReport()
        ' The template's "Config" settings are read outside the Try, so a failure there is not
        ' logged here.
        outputReportManager.ReadConfig(templateFileName, "Config")
        Try
            ' An empty page-group list is passed, and MultiOutput selects single or multiple
            ' output.
            outputReportManager.MultiExecuteWrite(reportData, outputFileName, templateFileName, pageGroupList, MultiOutput)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

    Private Function GetBreakdownTitleData(ByRef dop As DataOperators.DocumentPrintDataOperator,
                                           ByVal workAreaOp As Integer) As DataTable
        Dim resultTableBreakDownTitle As DataTable = Nothing
        ' The area number is padded to two digits to form the _workExpensesBasic key: 3 becomes
        ' "03", while 123 stays "123".
        Dim areaKey As String = workAreaOp.ToString().PadLeft(2, "0"c)
        Try
            resultTableBreakDownTitle = dop.GetConstructionBreakdownTitleData(
                _workExpensesBasic(areaKey))
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
        Return resultTableBreakDownTitle
    End Function

    Private Function GetBreakdownDetailData(ByRef dop As DataOperators.DocumentPrintDataOperator,
                                            workAreaOp As Integer) As DataTable
        Dim resultBreakDownDetain As DataTable = Nothing

        ' The same two-digit key is used as in GetBreakdownTitleData, so the title and detail data
        ' come from the same area entry.
        Dim areaKey As String = workAreaOp.ToString().PadLeft(2, "0"c)
        Try
            resultBreakDownDetain = dop.GetConstructionBreakDownDetailData(
                _workExpensesBasic(areaKey))
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

        Return resultBreakDownDetain
    End Function

End Class

End Namespace
