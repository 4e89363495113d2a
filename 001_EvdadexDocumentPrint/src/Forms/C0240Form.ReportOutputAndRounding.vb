' Builds and writes this form's Excel output and computes rounded amount subtotals from a table of
' levelled rows. WriteReportData gets the template and output paths and scans the top-level window
' titles. If a title shows the output file is already open, it stops; otherwise it hands the
' form's reportData DataSet to MakeExcelReport and opens the written file. The footer builders
' each add columns and one row of font settings to a caller's DataTable. MarumeKingaku and the two
' breakdown getters read the _workExpensesBasic entry picked by a string work area key.
' CheckSyubetsuCode returns False after showing which unit price rows lack a type number.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.Operation

Namespace Forms
    Partial Public Class C0240Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "種別を選択されているかチェックする"
        ''' <summary>
        ''' 単価表に種別が選択されているかどうかをチェックする
        '''  該当工種以外をチェックするためStrNoが未設定の項目をチェックする
        ''' </summary>
        ''' <returns></returns>
        Private Function CheckSyubetsuCode(Optional ByVal KoujiName As String = "") As Boolean
            Try
                ' The estimate is built from the form's _initData, and Using disposes it even when
                ' the message below is shown and the function returns early.
                Using estimate As New PrintConstructionEstimate(
                    _initData.WorkKubun, _initData.TypeNbr, _initData.ConstructionNumber, Nothing, 0, 0)
                    Dim CommonDirectList As List(Of Integer) = Nothing
                    Dim CommonKasetuList As List(Of Integer) = Nothing
                    ' The check fills two lists of row numbers, one for direct construction cost
                    ' and one for common temporary cost; when it returns True the message reports
                    ' whichever lists are non-empty.
                    If estimate.IsCheckCommonCodeInput(CommonDirectList, CommonKasetuList) = True Then
                        Dim str As New List(Of String)
                        ' The first message line names the construction number and KoujiName,
                        ' which defaults to an empty string.
                        str.Add("【" + _initData.ConstructionNumber + " 】" + " " + KoujiName)
                        If CommonDirectList.Count > 0 Then
                            ' Row numbers are joined with commas, so rows 3 and 7 appear as "3,7".
                            str.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。",
                                                  "直接工事費",
                                                  String.Join(",", CommonDirectList.ToArray())))
                        End If
                        If CommonKasetuList.Count > 0 Then
                            str.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。",
                                                  "共通仮設費",
                                                  String.Join(",", CommonKasetuList.ToArray())))
                        End If
                        ' All message lines are joined with newlines into one information dialog
                        ' owned by this form.
                        Messenger.Show(Me, Messenger.MessageTypes.Information,
                                                            String.Join(Environment.NewLine, str.ToArray()))
                        Return False
                    End If
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                ' Errors are logged and then rethrown to the caller.
                Throw ex
            End Try

            ' Reached only when the check returned False.
            Return True
        End Function
#End Region

#Region "レポートデータ設定"
        ''' <summary>
        ''' レポートデータを設定する
        ''' </summary>
        Private Sub WriteReportData(
            Optional ByVal reportCnt As Integer = 0)
            ' Both paths start empty and are passed to SetReportPath with reportCnt; reportpath is
            ' then used as the template and outputPath as the file that is written.
            Dim reportpath As String = String.Empty
            Dim outputPath As String = String.Empty

            Try
                SetReportPath(reportpath, outputPath, reportCnt)

                '開かれているかチェック
                If CommonDocumentPrint._hasExcelWindowList IsNot Nothing Then
                    ' The window list is shared state filled by the enumeration callback, so
                    ' entries from an earlier call are cleared first.
                    CommonDocumentPrint._hasExcelWindowList.Clear()
                End If
                ' EnumWindows calls GetEnumExcelWindowsList for each top-level window; the titles
                ' are checked only when the enumeration returns True.
                If CommonDocumentPrint.EnumWindows(New CommonDocumentPrint.EnumExcelWindowsListDelegate(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList),
                                                   IntPtr.Zero) Then
                    ' Only the name after the last backslash is compared; a path with no backslash
                    ' gives LastIndexOf -1, so the whole string is used.
                    Dim fileName As String = outputPath.Substring(outputPath.LastIndexOf("\") + 1)
                    For Each hwnd As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys
                        ' The title is cut three characters before "Excel", and the saved notice
                        ' is replaced by "Excel" first so it is found the same way. Example: in
                        ' "Report.xlsx - Excel", "Excel" is at 14, so the first 11 characters,
                        ' "Report.xlsx", are compared. A title with neither word gives -4 and is
                        ' skipped.
                        If CommonDocumentPrint._hasExcelWindowList(hwnd).Replace("保存しました", "Excel").IndexOf("Excel") - 3 > 0 AndAlso CommonDocumentPrint._hasExcelWindowList(hwnd).Substring(0, CommonDocumentPrint._hasExcelWindowList(hwnd).Replace("保存しました", "Excel").IndexOf("Excel") - 3) = fileName Then
                            MessageBox.Show(String.Format("{0}は開かれています。", outputPath))
                            ' Nothing is written or opened while the output file is shown in a
                            ' window.
                            Return
                        End If
                    Next
                End If

                ' reportData and MultiOutput are read from this form, so they must hold the report
                ' content before this Sub runs.
                MakeExcelReport(reportData, reportpath, outputPath, MultiOutput)

                ' The file is opened only after writing succeeds, because any exception above is
                ' rethrown.
                OutputReport.FileOpen(outputPath)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
#End Region

#Region "ウィンドウハンドルからプロセスIDを取得"
        ''' <summary>
        ''' ウィンドウハンドルからプロセスIDを取得する
        ''' </summary>
        ''' <param name="hwnd"></param>
        ''' <returns></returns>
        Private Function GetPidFromHwnd(ByVal hwnd As Integer) As Integer
            Dim pid As Integer
            ' GetWindowThreadProcessId writes the window's process id into pid, and its return
            ' value is discarded; pid starts at 0, so it stays 0 if nothing is written.
            GetWindowThreadProcessId(hwnd, pid)

            Return pid
        End Function
#End Region

#Region "レポートデータフッター作成(左上日付)"
        ''' <summary>
        ''' レポートに出力するデータを作成する(フッター部)
        ''' </summary>
        ''' <param name="data">Dataset</param>
        ''' <returns>True:正常終了 False:異常終了</returns>
        ''' <remarks></remarks>
        Private Function MakeReportDataFooterLeft(ByRef data As DataTable) As Boolean
            'フッターテーブルへの書き込み
            Try
                'データテーブル作成
                'フォント
                data.Columns.Add("font", GetType(String))
                'フォントサイズ
                data.Columns.Add("fontSize", GetType(String))

                'EXCEL出力内容
                data.Columns.Add("tankaYmd", GetType(String))           '単価表作成年月日
                data.Columns.Add("kakakuYmd", GetType(String))          '物価対象年月日
                data.Columns.Add("hiRitu", GetType(String))         '比率

                ' Columns are added to the caller's table, so it must not already contain them,
                ' since DataColumnCollection.Add throws on a duplicate name; exactly one row is
                ' added.
                Dim drow As DataRow = data.NewRow
                Dim tankaYmd As String = String.Empty
                Dim kakakuYmd As String = String.Empty

                ' Key "00" is the two-digit key the breakdown getters below build for work area 0;
                ' an empty date leaves tankaYmd empty.
                If _workExpensesBasic("00").TanTekYmd.ToString IsNot Nothing AndAlso
                    _workExpensesBasic("00").TanTekYmd.ToString <> String.Empty Then
                    ' The stored value is converted with CDate and then passed to
                    ' CommonDocumentPrint.ChangeWareki for the printed text.
                    tankaYmd = CommonDocumentPrint.ChangeWareki(CDate(_workExpensesBasic("00").TanTekYmd.ToString))
                End If

                drow.Item("font") = FontName
                drow.Item("fontSize") = FontSize
                drow.Item("tankaYmd") = tankaYmd                '単価表作成年月日
                ' kakakuYmd and hiRitu are always written as empty strings.
                drow.Item("kakakuYmd") = kakakuYmd              '物価対象年月日
                drow.Item("hiRitu") = ""
                data.Rows.Add(drow)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            ' Returns True on every path that does not throw.
            Return True

        End Function
#End Region

#Region "レポートデータフッター作成(中央ページ)"
        ''' <summary>
        ''' レポートに出力するデータを作成する(フッター部)
        ''' </summary>
        ''' <param name="tblf">Dataset</param>
        ''' <returns>True:正常終了 False:異常終了</returns>
        ''' <remarks></remarks>
        Private Function MakeReportDataFooterCenter(ByRef tblf As DataTable) As Boolean
            'フッターテーブルへの書き込み
            Try
                'データテーブル作成

                'フォント
                tblf.Columns.Add("font", GetType(String))
                'フォントサイズ
                tblf.Columns.Add("fontSize", GetType(String))
                ' page is Boolean, unlike the string columns, and the single row sets it to True.
                tblf.Columns.Add("page", GetType(Boolean))

                Dim drow As DataRow = tblf.NewRow
                drow.Item("font") = FontName
                drow.Item("fontSize") = FontSize
                drow.Item("page") = True
                tblf.Rows.Add(drow)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            tblf.Dispose()

            Return True

        End Function
#End Region

#Region "EXCELレポート作成"
        ''' <summary>
        ''' EXCELレポートを作成する
        ''' </summary>
        ''' <param name="reportData">作成データDataSet</param>
        ''' <param name="templateFileName">テンプレートファイル名</param>
        ''' <param name="outputFileName">出力先ファイル名</param>
        ''' <remarks></remarks>
        Private Sub MakeExcelReport(
                                   ByVal reportData As DataSet _
                                  , ByVal templateFileName As String _
                                  , ByVal outputFileName As String,
                                   ByVal MultiOutput As Boolean)

            ' An empty list is passed to MultiExecuteWrite.
            Dim array As New ArrayList

            'EXCELレポートの作成
            Dim rp As New OutputReport()
            ' The template's settings are read under the name "Config" before writing; this call
            ' is outside the Try, so its errors reach the caller without being logged here.
            rp.ReadConfig(templateFileName, "Config")

            Try
                ' The MultiOutput parameter shadows the form member of the same name, and
                ' WriteReportData passes that member in.
                rp.MultiExecuteWrite(reportData, outputFileName, templateFileName, array, MultiOutput)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub
#End Region
#Region "四捨五入計算"

        ''' <summary>
        ''' Sums amounts passed through OriginalFunctions.Function_TP over rows of inputTbl and
        ''' returns the totals in marume1 and marume2. Rows are picked by Nbr relative to starow and
        ''' by their KousyuNbr level, and the areacnt entry decides which scan runs. adjustLevel is
        ''' subtracted from level and from each row level, so one set of comparisons covers a table
        ''' shifted by that amount. Both outputs stay 0 when no case applies.
        ''' </summary>
        Private Sub MarumeKingaku(
                                       ByVal inputTbl As DataTable _
                                      , ByVal level As Integer _
                                      , ByVal starow As Integer _
                                      , ByVal areacnt As String _
                                      , ByRef marume1 As Decimal _
                                      , ByRef marume2 As Decimal _
                                      , Optional ByVal adjustLevel As Integer = 0 _
                                      )
            ' nbr holds the current row's Nbr, tmpMarume holds per-row or per-group sums, subtotal
            ' holds running totals, and tmpOver holds copies of the final values.
            Dim nbr As Integer = 1
            Dim tmpMarume1 As Decimal = 0
            Dim tmpMarume2 As Decimal = 0
            Dim subtotal1 As Decimal = 0
            Dim subtotal2 As Decimal = 0
            Dim tmpOver1 As Decimal = 0
            Dim tmpOver2 As Decimal = 0
            ' Selects the scan below and stays 1 unless the rounding adjustment branch changes it.
            Dim attribute_TEprice1 As Integer = 1

            ' Default code passed to Function_TP; the two estimate divisions below replace it with
            ' "13" or "12".
            Dim strTE As String = CommonDocumentPrint.ChangeStrings(_workExpensesBasic(areacnt).WorkKubun, 2)

            ' The work division changes the scan only when HasuAdjustment is set and TankaHiritsu
            ' is exactly 1. Example: a SplitEstimate area gets code "12" with scan 2 when
            ' adjustLevel is 0, but scan 1 when adjustLevel is 1.
            If _workExpensesBasic(areacnt).HasuAdjustment AndAlso _workExpensesBasic(areacnt).TankaHiritsu = 1 Then
                If adjustLevel = 0 Then
                    ' WorkKubun is a string, so the enum's integer value is formatted with "D"
                    ' before comparing.
                    If _workExpensesBasic(areacnt).WorkKubun = CType(Evdadex.Common.EstimateDivisions.EstimateDivisionsModule, Integer).ToString("D") Then
                        strTE = "13"
                        attribute_TEprice1 = 3
                    ElseIf _workExpensesBasic(areacnt).WorkKubun = CType(Evdadex.Common.EstimateDivisions.SplitEstimate, Integer).ToString("D") Then
                        strTE = "12"
                        attribute_TEprice1 = 2
                    End If
                Else

                    If _workExpensesBasic(areacnt).WorkKubun = CType(Evdadex.Common.EstimateDivisions.EstimateDivisionsModule, Integer).ToString("D") Then
                        strTE = "13"
                        attribute_TEprice1 = 3
                    ElseIf _workExpensesBasic(areacnt).WorkKubun = CType(Evdadex.Common.EstimateDivisions.SplitEstimate, Integer).ToString("D") Then
                        strTE = "12"
                        attribute_TEprice1 = 1
                    End If

                End If

            End If


            ' Outputs are reset first, so an early exit or an unmatched level returns 0.
            marume1 = 0
            marume2 = 0
            Try
                ' Scan 3 works on level-3 rows, scan 2 on level-2 rows and scan 1 on a single
                ' level-1 row.
                Select Case attribute_TEprice1
                    Case 3
                        ' The case is chosen on the adjusted level; a value outside 1 to 3 leaves
                        ' both subtotals at 0.
                        Select Case level - adjustLevel
                            Case 1
                                ' Finds the first level-2 row after starow and walks the rows
                                ' after it in groups. Level-3 rows add into tmpMarume, level-6
                                ' rows are passed over, and the next row of any other level closes
                                ' the group into subtotal.
                                For Each row As DataRow In inputTbl.Rows
                                    nbr = Parse.ToInteger(row("Nbr"), False)
                                    If nbr > starow Then
                                        ' This subtraction on an Object field is late bound, so it
                                        ' depends on Option Strict being off and converts the
                                        ' value at run time.
                                        If row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level2 Then
                                            '白抜き行を考慮した計算
                                            For Each rowl2 As DataRow In inputTbl.Rows
                                                ' The inner loop restarts at the top of the table
                                                ' and skips rows up to the level-2 row's own Nbr.
                                                If Parse.ToInteger(rowl2("Nbr"), False) > nbr Then
                                                    If rowl2("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level3 Then
                                                        ' Amounts are added only when the combo box selects
                                                        ' KoujiKbn.first. FirstOrChange 1 sends Kingaku2 to
                                                        ' the first total; any other value sends Kingaku1 to
                                                        ' the first total and Kingaku2 to the second.
                                                        If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                                                            If _workExpensesBasic(areacnt).FirstOrChange = 1 Then
                                                                tmpMarume1 += OriginalFunctions.Function_TP(strTE, Parse.ToDouble(rowl2("Kingaku2"), False))
                                                            Else
                                                                tmpMarume1 += OriginalFunctions.Function_TP(strTE, Parse.ToDouble(rowl2("Kingaku1"), False))
                                                                tmpMarume2 += OriginalFunctions.Function_TP(strTE, Parse.ToDouble(rowl2("Kingaku2"), False))
                                                            End If
                                                        End If
                                                    ElseIf rowl2("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level6 Then
                                                        Continue For
                                                    Else
                                                        ' Worked order: rows after starow of L2, L3, L6, L3,
                                                        ' L2, L3, L1 add the two L3 amounts when the second
                                                        ' L2 is met and reset. The last L3 is then added at
                                                        ' the L1 row, and the scan stops.
                                                        subtotal1 += tmpMarume1
                                                        subtotal2 += tmpMarume2
                                                        ' The Level9 test uses the raw KousyuNbr, without
                                                        ' subtracting adjustLevel.
                                                        If rowl2("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level1 Or rowl2("KousyuNbr") = KousyuLevelNumber.Level9 Then
                                                            Exit For
                                                        ElseIf rowl2("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level2 Then
                                                            ' A following level-2 row starts a new group instead
                                                            ' of ending the walk.
                                                            tmpMarume1 = 0
                                                            tmpMarume2 = 0
                                                        Else
                                                            Exit For
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            ' Only the first level-2 row after starow starts the
                                            ' group walk, and the outer loop ends here.
                                            Exit For
                                        End If
                                    End If
                                Next

                                tmpOver1 = subtotal1
                                tmpOver2 = subtotal2
                                marume1 = tmpOver1
                                marume2 = tmpOver2


                            ' Adds every level-3 row after starow, skipping level-6 rows, until
                            ' the first row of another level. With the combo box on
                            ' KoujiKbn.first, only Kingaku2 is used and goes into the first total,
                            ' whatever FirstOrChange holds.
                            Case 2
                                For Each row As DataRow In inputTbl.Rows
                                    nbr = Parse.ToInteger(row("Nbr"), False)
                                    If nbr > starow Then
                                        If row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level3 Then
                                            If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                                                subtotal1 += OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))

                                            Else
                                                subtotal1 += OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku1"), False))
                                                subtotal2 += OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))
                                            End If
                                        ElseIf row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level6 Then
                                            Continue For
                                        Else
                                            Exit For
                                        End If
                                    End If

                                Next
                                marume1 = subtotal1
                                marume2 = subtotal2

                            ' Takes the first level-3 row alone rather than a sum, starting at
                            ' starow itself.
                            Case 3

                                For Each row As DataRow In inputTbl.Rows
                                    nbr = Parse.ToInteger(row("Nbr"), False)
                                    ' The range is inclusive, unlike the two cases above, so
                                    ' starow may itself be the level-3 row.
                                    If nbr > starow OrElse nbr = starow Then
                                        If row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level3 Then
                                            If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                                                If _workExpensesBasic(areacnt).FirstOrChange = 1 Then
                                                    tmpMarume1 = OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))
                                                Else
                                                    tmpMarume1 = OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku1"), False))
                                                    tmpMarume2 = OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))
                                                End If
                                            End If
                                            marume1 = tmpMarume1
                                            marume2 = tmpMarume1
                                            Exit For
                                        ElseIf row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level6 Then
                                            Continue For
                                        Else
                                            Exit For
                                        End If
                                    End If

                                Next
                                ' These assignments set the outputs after any exit from the loop.
                                marume1 = tmpMarume1
                                marume2 = tmpMarume2
                        End Select
                    ' Scan 2 uses level-2 rows as its unit.
                    Case 2
                        Select Case level - adjustLevel
                            ' Sums every level-2 row after starow, and FirstOrChange, not the
                            ' combo box, picks the columns. Level-6 rows and rows whose adjusted
                            ' level is numerically above Level2 are passed over. A level-1 row, a
                            ' raw Level9 row or any other row numerically below Level2 stops the
                            ' scan.
                            Case 1

                                For Each row As DataRow In inputTbl.Rows
                                    nbr = Parse.ToInteger(row("Nbr"), False)
                                    If nbr > starow Then
                                        If row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level2 Then
                                            If _workExpensesBasic(areacnt).FirstOrChange = 1 Then
                                                subtotal1 += OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))

                                            Else
                                                subtotal1 += OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku1"), False))
                                                subtotal2 += OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))
                                            End If
                                        ElseIf Not (row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level6) _
                                        AndAlso ((row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level1 _
                                        Or row("KousyuNbr") = KousyuLevelNumber.Level9) _
                                        OrElse Not (row("KousyuNbr") - adjustLevel > KousyuLevelNumber.Level2)) Then
                                            Exit For

                                        End If
                                    End If
                                Next
                                tmpOver1 = subtotal1
                                tmpOver2 = subtotal2
                                marume1 = tmpOver1
                                marume2 = tmpOver2
                            ' Takes the first level-2 row at or after starow alone; rows
                            ' numerically above Level2 are passed over.
                            Case 2
                                For Each row As DataRow In inputTbl.Rows
                                    nbr = Parse.ToInteger(row("Nbr"), False)
                                    If nbr > starow OrElse nbr = starow Then

                                        If row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level2 Then
                                            If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                                                subtotal1 = OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))


                                            Else
                                                subtotal1 = OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku1"), False))
                                                subtotal2 = OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))
                                            End If
                                            marume1 = subtotal1
                                            marume2 = subtotal2
                                            Exit For

                                        ElseIf Not (row("KousyuNbr") - adjustLevel > KousyuLevelNumber.Level2) Then
                                            ' A row numerically below Level2 ends the scan before
                                            ' any level-2 row, leaving both outputs at 0.
                                            Exit For
                                        End If
                                    End If
                                Next

                        End Select
                        ' Both level cases of scan 2 leave their result in subtotal1 and
                        ' subtotal2, which these lines copy out.
                        marume1 = subtotal1
                        marume2 = subtotal2
                    ' Scan 1, the default, looks at only the first row at or after starow.
                    Case 1

                        Select Case level - adjustLevel
                            Case 1
                                For Each row As DataRow In inputTbl.Rows
                                    nbr = Parse.ToInteger(row("Nbr"), False)
                                    If nbr > starow OrElse nbr = starow Then
                                        ' If that row is level 1, its rounded amounts are taken;
                                        ' any other level exits with 0.
                                        If row("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level1 Then
                                            If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                                                tmpOver1 = OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))

                                            Else
                                                tmpOver1 = OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku1"), False))
                                                tmpOver2 = OriginalFunctions.Function_TP(strTE, Parse.ToDouble(row("Kingaku2"), False))

                                            End If
                                            Exit For
                                        Else
                                            Exit For
                                        End If
                                    End If
                                Next
                        End Select
                        ' When the level is not 1, these values are still 0.
                        marume1 = tmpOver1
                        marume2 = tmpOver2
                End Select
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
#End Region

#Region "個別内訳書タイトル部データ取得"
        ''' <summary>
        ''' 個別内訳書タイトル部データ取得
        ''' </summary>
        ''' <returns>内訳書タイトル部データ</returns>
        Private Function GetBreakdownTitleData(ByRef dop As DocumentPrintDataOperator, ByVal workAreaOp As Integer) As DataTable
            Dim tbl As DataTable = Nothing
            ' Work area keys are padded to at least two digits: 3 becomes "03", while 12 stays
            ' "12", and PadLeft never shortens a longer value.
            Dim WorkArea As String = workAreaOp.ToString().PadLeft(2, "0"c)

            Try
                ' The whole _workExpensesBasic entry for that key is handed to the data operator.
                tbl = dop.GetConstructionBreakdownTitleData(_workExpensesBasic(WorkArea))

            Catch ex As Exception
                Logger.WriteError(ex)
                ' Throw without an operand rethrows with the original stack trace.
                Throw
            End Try

            ' Errors never reach this line, so Nothing is returned only if the operator returned
            ' it.
            Return tbl
        End Function
#End Region

#Region "個別内訳書明細部データ取得"
        ''' <summary>
        ''' 個別内訳書明細部データ取得
        ''' </summary>
        ''' <returns>内訳書明細部データ</returns>
        Private Function GetBreakdownDetailData(ByRef dop As DocumentPrintDataOperator, ByVal workAreaOp As Integer) As DataTable
            Dim tbl As DataTable = Nothing
            Dim WorkArea As String = workAreaOp.ToString().PadLeft(2, "0"c)
            Try

                ' Uses the same key rule as the title query, so the title and detail tables for
                ' one workAreaOp read the same entry.
                tbl = dop.GetConstructionBreakDownDetailData(_workExpensesBasic(WorkArea))

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return tbl
        End Function
#End Region

    End Class
End Namespace
