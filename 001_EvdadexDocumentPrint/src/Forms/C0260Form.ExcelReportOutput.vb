' Checks a construction estimate for unset kind numbers, writes a spreadsheet report from a
' template, builds footer tables, derives per-level amounts and fetches breakdown title and detail
' tables. WriteReportData gets the template and output paths, then scans open spreadsheet windows
' for a book with the same file name and stops if it finds one. Otherwise it passes the form's
' data set to MakeExcelReport and opens the result. MarumeKingaku picks a fraction-handling mode
' and table code from the area's basic expense record, then walks the breakdown rows by level
' number to fill two ByRef totals. The footer and breakdown helpers read the shared
' _workExpensesBasic collection through two-digit area keys such as "00", and failures are logged
' and rethrown.
#Region " Imports "

Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Services
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.Operation
Imports Evdadex.Operation.BreakdownFunctions
Imports System.Runtime.InteropServices
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Logging

#End Region

Namespace Forms

    Partial Public Class C0260Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " Fields "

        ''' <summary>
        ''' Within MakeExcelReport the parameter of the same name hides this constant, so the flag
        ''' that reaches MultiExecuteWrite is whatever the caller passes; WriteReportData passes the
        ''' literal False.
        ''' </summary>
        Private Const MultiOutput As Boolean = False

#End Region ' Fields

#Region " Methods "

#Region " Validate "

        ''' <summary>
        ''' 該当請負工事の工種の内約明細内で種別未選択のデータがあるかをチェック
        ''' </summary>
        ''' <param name="KoujiName">請負工事名</param>
        ''' <returns>True:内訳データ問題ない, False:種別未選択あり</returns>
        Private Function CheckSyubetsuCode(Optional ByVal KoujiName As String = "") As Boolean

            Try
                ' The estimate is built from the form's init data (work division, type number,
                ' construction number) with Nothing and two zeros for the remaining arguments;
                ' Using disposes it on every exit, including the early Return False.
                Using estimate As New PrintConstructionEstimate(Me._initData.WorkKubun, Me._initData.TypeNbr, Me._initData.ConstructionNumber, Nothing, 0, 0)

                    ' Both lists start as Nothing and are handed ByRef to IsCheckCommonCodeInput;
                    ' the Count checks below rely on that call having filled them whenever it
                    ' returns True.
                    Dim listLine1 As System.Collections.Generic.List(Of Integer) = Nothing
                    Dim listLine2 As System.Collections.Generic.List(Of Integer) = Nothing

                    ' True means rows with an unset or unfinished kind were found; the method then
                    ' shows them and returns False, otherwise it falls through to Return True.
                    If estimate.IsCheckCommonCodeInput(listLine1, listLine2) = True Then

                        Dim messages As New List(Of String)

                        '2016/10/21 一覧形式を選択した場合にメッセージ内に請負工事No使用するよう変更
                        'メッセージに主キーに請負工事名称を追加する
                        messages.Add("【" & Me._initData.ConstructionNumber & " 】 " & KoujiName)

                        ' Row numbers are joined with commas, so rows 3 and 7 appear as "3,7"; the
                        ' first list is reported under direct construction cost and the second
                        ' under common temporary cost.
                        If listLine1.Count > 0 Then
                            messages.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。" _
                                                       , "直接工事費" _
                                                       , String.Join(",", listLine1.ToArray)))
                        End If
                        If listLine2.Count > 0 Then
                            messages.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。" _
                                                    , "共通仮設費" _
                                                    , String.Join(",", listLine2.ToArray)))
                        End If

                        ' All parts are joined with new lines into one information dialog owned by
                        ' this form.
                        Messenger.Show(Me, Messenger.MessageTypes.Information, String.Join(vbNewLine, messages.ToArray))
                        Return False
                    End If

                End Using
            Catch ex As Exception
                ' Failures are logged before being rethrown to the caller; no dialog is shown for
                ' them.
                Call Logger.WriteError(ex)
                Throw ex
            End Try


            ' Reached only when the check found nothing to report.
            Return True

        End Function

        ''' <summary>
        ''' Excelレポートの書込処理
        ''' </summary>
        ''' <param name="reportCnt">帳票選択数</param>
        Private Sub WriteReportData(Optional ByVal reportCnt As Integer = 0)

            Try

                '帳票のパスを取得
                Dim excelTemplateName As String = String.Empty 'テンプレート帳票
                Dim outputFileName As String = String.Empty '出力帳票


                ' The two path variables start empty; the window check and the report write below
                ' use the values they hold after this call, which also receives the selected
                ' report count.
                Call Me.SetReportPath(excelTemplateName, outputFileName, reportCnt)

                ' エクセルのWindowハンドルをクリアする。
                If CommonDocumentPrint._hasExcelWindowList IsNot Nothing Then

                    ' The shared window list is emptied before enumeration so titles collected by
                    ' an earlier call cannot produce a match.
                    CommonDocumentPrint._hasExcelWindowList.Clear()
                End If

                ' エクセルのWindowハンドルを取得する。
                If CommonDocumentPrint.EnumWindows(New CommonDocumentPrint.EnumExcelWindowsListDelegate(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList), IntPtr.Zero) Then

                    '同じエクセルファイル名が存在する場合、起動をキャンセルします。
                    Dim excelBookName As String = outputFileName.Substring(outputFileName.LastIndexOf("\") + 1)

                    ' excelBookName is the text after the last backslash, e.g.
                    ' "C:\out\Report.xlsx" gives "Report.xlsx"; a path with no backslash is used
                    ' whole because LastIndexOf returns -1.
                    For Each Key As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys
                        ' The title is cut three characters before the first "Excel", after 保存しました
                        ' is replaced by "Excel" so either marker ends the name; for "Report.xlsx
                        ' - Excel" IndexOf gives 14, minus 3 is 11, and Substring(0, 11) is
                        ' "Report.xlsx". The > 0 test skips titles without the marker or with it
                        ' at index 3 or earlier.
                        If CommonDocumentPrint._hasExcelWindowList(Key).Replace("保存しました", "Excel").IndexOf("Excel") - 3 > 0 Then

                            ' Only the file name is compared, so a book with the same name open
                            ' from another folder also stops the method, and the report is neither
                            ' written nor opened.
                            If CommonDocumentPrint._hasExcelWindowList(Key).Substring(0, CommonDocumentPrint._hasExcelWindowList(Key).Replace("保存しました", "Excel").IndexOf("Excel") - 3) = excelBookName Then
                                MessageBox.Show(String.Format("{0}は開かれています。", outputFileName))
                                Return
                            End If
                        End If
                    Next
                End If

                ' reportData is the form's member, not a parameter; single-sheet mode is requested
                ' with a literal False.
                Call Me.MakeExcelReport(reportData, excelTemplateName, outputFileName, False)

                'Excel表示
                OutputReport.FileOpen(outputFileName)

            Catch ex As Exception
                ' Bare Throw keeps the original stack trace after logging.
                Call Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' Returns the process id of the window's owner; the thread id returned by the native call
        ''' is discarded, and pid keeps its default of 0 unless the call fills it.
        ''' </summary>
        Private Function GetPidFromHwnd(ByVal hwnd As Integer) As Integer

            Dim pid As Integer
            GetWindowThreadProcessId(hwnd, pid)

            Return pid

        End Function

        ''' <summary>
        ''' Win32 import; the second argument is ByRef so the native function writes the process id
        ''' into the caller's variable.
        ''' </summary>
        <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
        Private Shared Function GetWindowThreadProcessId(ByVal hwnd As Integer, ByRef lpdwProcessId As Integer) As Integer
        End Function

        ''' <summary>
        ''' フッタ左側の見出し情報を設定する関数
        ''' </summary>
        ''' <param name="data">DataTable</param>
        ''' <returns>True</returns>
        Private Function MakeReportDataFooterLeft(ByRef data As DataTable) As Boolean

            ' The five columns are added to the caller's table, so it must not already contain any
            ' of these names, or DataColumnCollection.Add throws a DuplicateNameException.
            Try
                'Setting up the colums which will be added.
                data.Columns.Add("font", GetType(String))
                data.Columns.Add("fontSize", GetType(String))
                data.Columns.Add("tankaYmd", GetType(String))
                data.Columns.Add("kakakuYmd", GetType(String))
                data.Columns.Add("hiRitu", GetType(String))

                'Add ONE row 
                Dim Newrow As DataRow = data.NewRow

                ' kakakuYmd is never filled here, so the price date column is always written
                ' empty; only the unit-price date can carry a value.
                Dim tankaYmd As String = String.Empty
                Dim kakakuYmd As String = String.Empty

                '日付出力
                '単価日付(西暦)
                If _workExpensesBasic("00").TanTekYmd.ToString IsNot Nothing AndAlso _
                    _workExpensesBasic("00").TanTekYmd.ToString <> String.Empty Then

                    ' The unit-price date of area "00" goes through CDate, back to a string and
                    ' then through ChangeWareki; an empty value leaves tankaYmd empty, and text
                    ' CDate cannot parse throws and is logged and rethrown.
                    tankaYmd = _
                        CommonDocumentPrint.ChangeWareki(CStr(CDate(_workExpensesBasic("00").TanTekYmd.ToString)))
                End If

                Newrow.Item("font") = FontName
                ' Stored as the string "10" because every column in this table is typed String.
                Newrow.Item("fontSize") = 10
                Newrow.Item("tankaYmd") = tankaYmd
                Newrow.Item("kakakuYmd") = kakakuYmd
                Newrow.Item("hiRitu") = "" '100.0でここで設定するのは費率。プリント上は単価日付の右にN0014しかないので使用しない(空文字でなければなんでも良い)

                ' Exactly one row is added per call; the method returns True on success and
                ' otherwise rethrows.
                data.Rows.Add(Newrow)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return True
        End Function

        ''' <summary>
        ''' フッタ中央の見出し情報を設定する関数
        ''' </summary>
        ''' <param name="tblf">DataTable</param>
        Private Function MakeReportDataFooterCenter(ByRef tblf As DataTable) As Boolean
            ' Three columns are added to the caller's table, font and size as strings and page as
            ' Boolean; none of these names may already exist in it.
            Try
                'Setting up the colums which will be added.
                tblf.Columns.Add("font", GetType(String))
                tblf.Columns.Add("fontSize", GetType(String))
                tblf.Columns.Add("page", GetType(Boolean))
                'Add ONE row 
                Dim Newrow As DataRow = tblf.NewRow
                Newrow.Item("font") = FontName
                Newrow.Item("fontSize") = 10 '=フォント名とフォントサイズはExcelシート「内訳書」で自由に変更可能
                Newrow.Item("page") = True '= Datatable間で同じセルに書き込まないためのフラグ(Trueにするか変更してはいけない設定項目)

                ' One row is added per call.
                tblf.Rows.Add(Newrow)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            ' Reached only when no exception occurred, since the Catch rethrows first.
            tblf.Dispose()

            ' The result is always True when the method returns normally.
            Return True


        End Function

        ''' <summary>
        ''' Excelレポートを作成する
        ''' </summary>
        ''' <param name="reportData">印刷データ</param>
        ''' <param name="templateFileName">テンプレートファイル名</param>
        ''' <param name="outputFileName">出力ファイル名(フルパス)</param>
        ''' <param name="MultiOutput">複数シート出力(True or False)</param>
        Private Sub MakeExcelReport(ByVal reportData As DataSet,
                       ByVal templateFileName As String,
                       ByVal outputFileName As String,
                       ByVal MultiOutput As Boolean)

            ' arr is passed to MultiExecuteWrite empty; nothing is added to it here.
            Dim arr As New ArrayList
            ' ReadConfig runs before the Try, so a failure while reading the "Config" settings
            ' from the template reaches the caller without being logged here.
            Dim OutputReport As New OutputReport()
            'Read Config 
            OutputReport.ReadConfig(templateFileName, "Config")

            Try
                ' The data set, target path, template path, empty list and sheet-mode flag are
                ' handed over in one call; any failure is logged and rethrown with Throw ex.
                OutputReport.MultiExecuteWrite(reportData, outputFileName, templateFileName, arr, MultiOutput)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        '''金額取得の関数
        ''' </summary>
        ''' <param name="inputTbl">帳票・画面の元のデータ(DataTableはInputするDataTableを選択)</param>
        ''' <param name="level">最終行の階層</param>
        ''' <param name="starow">階層の開始行</param>
        ''' <param name="areacnt">元データの工事場所数</param>
        ''' <param name="marume1">丸められた佇まい計</param>
        ''' <param name="marume2">丸められた合計</param>
        Private Sub MarumeKingaku(ByVal inputTbl As DataTable, ByVal level As Integer, ByVal starow As Integer,
                                  ByVal areacnt As String,
                                  ByRef marume1 As Decimal, ByRef marume2 As Decimal,
                                  Optional ByVal adjustLevel As Integer = 0)

            ' Row numbers come from Nbr and level numbers from KousyuNbr, compared after
            ' subtracting adjustLevel; rows are walked in table order and each walk stops at its
            ' first boundary row, so the table is expected to be ordered by Nbr.
            Dim rownbr As Integer = 1
            Dim sumKingaku2 As Decimal = 0
            Dim sumSyoKingaku2 As Decimal = 0
            Dim sumKingaku1 As Decimal = 0
            Dim sumSyoKingaku1 As Decimal = 0
            Dim sumSyoKousyuKingaku As Decimal = 0
            Dim sumKousyuKingaku As Decimal = 0

            ' Stays 1 unless the area's adjustment flag is set, its unit-price ratio is exactly
            ' 1.0 and its work division is one of the two re-estimate kinds handled below.
            Dim HasuSyoriKubun As Integer = 1   '工事区分による端数区分 :1=諸経費, 2=表紙, 3=新単価, 4=旧単価


            'F6 工事区分による単価テーブル種別コードのセット
            Dim tanTekKbnCode As String = CommonDocumentPrint.ChangeStrings(_workExpensesBasic(areacnt).WorkKubun, 2)  '単価適用区分 1:昭和5年, 2:平成19年(2019年～2020年3月)種別
            ' areacnt is the key into _workExpensesBasic; tanTekKbnCode keeps the value
            ' ChangeStrings derives from the area's work division unless a branch below overrides
            ' it.
            If _workExpensesBasic(areacnt).HasuAdjustment Then

                If _workExpensesBasic(areacnt).TankaHiritsu = 1.0 Then
                    '項目の設定なし = 新単価のまま(何もしない)
                    If adjustLevel = 0 Then '本体部分(補正項目にない分は除く)

                        ' WorkKubun is compared with the enum's decimal text from ToString("D");
                        ' the parts re-estimate gives code "13" and mode 3 whether or not
                        ' adjustLevel is 0.
                        If _workExpensesBasic(areacnt).WorkKubun = EstimateDivisions.SaikenBuhinKae.ToString("D") Then
                            '発注者＝再見積部品代

                            tanTekKbnCode = "13"    '再見積部品代単価表
                            HasuSyoriKubun = 3  '新単価固定

                        ElseIf _workExpensesBasic(areacnt).WorkKubun = EstimateDivisions.SaikenGaisyutuhi.ToString("D") Then
                            '発注者＝再見積外注費

                            tanTekKbnCode = "12"  '再見積直工単価表
                            HasuSyoriKubun = 2  '表紙固定

                        End If

                    Else '補正項目にある分

                        If _workExpensesBasic(areacnt).WorkKubun = EstimateDivisions.SaikenBuhinKae.ToString("D") Then
                            '発注者＝再見積部品代

                            tanTekKbnCode = "13"    '再見積部品代単価表
                            HasuSyoriKubun = 3  '新単価固定

                        ElseIf _workExpensesBasic(areacnt).WorkKubun = EstimateDivisions.SaikenGaisyutuhi.ToString("D") Then
                            '発注者＝再見積外注費
                            '2020.08.03 再見積（部品代、外注）も補正項目を外の合計とセットでやるように
                            tanTekKbnCode = "12"  '再見積直工単価表

                            ' The outsourcing re-estimate gives code "12" in both branches, but
                            ' mode 2 only when adjustLevel is 0 and mode 1 otherwise, so mode 2
                            ' always runs with adjustLevel 0.
                            HasuSyoriKubun = 1

                        End If

                    End If

                End If
            End If


            '丸めた金額の初期化
            marume1 = 0
            ' Both outputs start at zero, so any level and mode combination not handled below
            ' returns 0 and 0.
            marume2 = 0

            Try
                ' Every amount taken below goes through OriginalFunctions.Function_TP with
                ' tanTekKbnCode before it is added; the examples write this as TP(x).
                Select Case HasuSyoriKubun

                    Case 3

                        ' Mode 3, top level: finds the first Level2 row after starow and totals
                        ' the Level3 rows after it in groups. Level6 rows are passed over, each
                        ' other row adds the current group to the running totals, a Level2 row
                        ' starts a new group, and Level1, an unadjusted Level9 or any other level
                        ' ends the walk.
                        If level - adjustLevel = 1 Then
                            For Each rowData As DataRow In inputTbl.Rows  'Level2(<2>工種)の開始行の行数の取得
                                rownbr = Parse.ToInteger(rowData("Nbr"), False)
                                If rownbr > starow Then
                                    If rowData("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level2 Then
                                        For Each rowData2 As DataRow In inputTbl.Rows
                                            If Parse.ToInteger(rowData2("Nbr"), False) > rownbr Then
                                                If rowData2("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level3 Then
                                                    ' Level3 amounts are collected only when the combo
                                                    ' box selects the first kind; with the area's
                                                    ' FirstOrChange equal to 1 only Kingaku2 is used and
                                                    ' the second total stays 0.
                                                    If Me.FirstOrChangeComboBoxEx.SelectedValue = Definition.DocumentPrintDefinition.KoujiKbn.first Then
                                                        If CDbl(_workExpensesBasic(areacnt).FirstOrChange) = 1 Then
                                                            sumKousyuKingaku += OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData2("Kingaku2"), False))
                                                        Else
                                                            sumKousyuKingaku += OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData2("Kingaku1"), False))
                                                            sumSyoKousyuKingaku += OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData2("Kingaku2"), False))
                                                        End If
                                                    End If
                                                ElseIf rowData2("KousyuNbr") - adjustLevel <> KousyuLevelNumber.Level6 Then
                                                    ' A group reaches sumKingaku1 only when a later row
                                                    ' other than Level3 or Level6 flushes it. Example
                                                    ' with starow 1: rows 2:L2, 3:L3 a, 4:L3 b, 5:L2,
                                                    ' 6:L3 c, 7:L1 add TP(a)+TP(b) at row 5, reset, then
                                                    ' add TP(c) at row 7, so marume1 =
                                                    ' TP(a)+TP(b)+TP(c).
                                                    sumKingaku1 = sumKingaku1 + sumKousyuKingaku
                                                    sumSyoKingaku1 = sumSyoKingaku1 + sumSyoKousyuKingaku
                                                    If rowData2("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level1 _
                                                    Or rowData2("KousyuNbr") = KousyuLevelNumber.Level9 Then
                                                        Exit For
                                                    ElseIf rowData2("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level2 Then
                                                        sumKousyuKingaku = 0
                                                        sumSyoKousyuKingaku = 0
                                                    Else
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        Next
                                        ' Only the first Level2 row after starow is processed; the
                                        ' outer walk ends here.
                                        Exit For
                                    End If
                                End If
                            Next
                            'Level2工種合計(1行目)に表示する値のセット
                            sumKingaku2 = sumKingaku1
                            sumSyoKingaku2 = sumSyoKingaku1

                            'Level3計(最終行)に表示する値のセット
                            marume1 = sumKingaku2
                            marume2 = sumSyoKingaku2

                        ElseIf level - adjustLevel = 2 Then
                            For Each rowData As DataRow In inputTbl.Rows  'Level2(<1>工事内容)の開始行の行数の取得
                                rownbr = Parse.ToInteger(rowData("Nbr"), False)
                                If rownbr > starow Then
                                    If rowData("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level3 Then
                                        If Me.FirstOrChangeComboBoxEx.SelectedValue = Definition.DocumentPrintDefinition.KoujiKbn.first Then
                                            sumKingaku1 = sumKingaku1 + OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                        Else
                                            sumKingaku1 = sumKingaku1 + OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku1"), False))
                                            sumSyoKingaku1 = sumSyoKingaku1 + OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                        End If
                                    ElseIf rowData("KousyuNbr") - adjustLevel <> KousyuLevelNumber.Level6 Then
                                        Exit For
                                    End If
                                End If
                            Next
                            'Level2計(最終行)に表示する値のセット
                            marume1 = sumKingaku1
                            marume2 = sumSyoKingaku1

                        ElseIf level - adjustLevel = 3 Then
                            For Each rowData As DataRow In inputTbl.Rows  'Level3(<0>工種内容)の開始行の行数の取得
                                rownbr = Parse.ToInteger(rowData("Nbr"), False)
                                If rownbr > starow OrElse rownbr = starow Then
                                    If rowData("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level3 Then
                                        If Me.FirstOrChangeComboBoxEx.SelectedValue = Definition.DocumentPrintDefinition.KoujiKbn.first Then
                                            If CDbl(_workExpensesBasic(areacnt).FirstOrChange) = 1 Then
                                                sumKousyuKingaku = OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                            Else
                                                sumKousyuKingaku = OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku1"), False))
                                                sumSyoKousyuKingaku = OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                            End If
                                        End If
                                        'Level3計(最終行)に表示する値のセット
                                        marume1 = sumKousyuKingaku
                                        marume2 = sumKousyuKingaku
                                        Exit For
                                    ElseIf rowData("KousyuNbr") - adjustLevel <> KousyuLevelNumber.Level6 Then
                                        Exit For
                                    End If
                                End If
                            Next
                            'Level2計(最終行)に表示する値のセット
                            marume1 = sumKousyuKingaku
                            ' These after-loop assignments set both outputs for this level,
                            ' replacing the ones made inside the loop.
                            marume2 = sumSyoKousyuKingaku
                        End If

                    ' Mode 2 only ever runs with adjustLevel 0, as set up above.
                    Case 2  '表紙固定

                        ' Top level: totals Level2 rows after starow with no combo check, using
                        ' Kingaku2 alone when FirstOrChange is 1. Level6 and rows numbered above
                        ' Level2 other than Level9 are passed over; Level1, Level9 or a level at
                        ' or below Level2 ends the walk.
                        If level - adjustLevel = 1 Then
                            For Each rowData As DataRow In inputTbl.Rows  'Level2(<2>工種)の開始行の行数の取得
                                rownbr = Parse.ToInteger(rowData("Nbr"), False)
                                If rownbr > starow Then
                                    If rowData("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level2 Then
                                        If CDbl(_workExpensesBasic(areacnt).FirstOrChange) = 1 Then
                                            sumKingaku1 = sumKingaku1 + OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                        Else
                                            sumKingaku1 = sumKingaku1 + OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku1"), False))
                                            sumSyoKingaku1 = sumSyoKingaku1 + OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                        End If
                                    ElseIf rowData("KousyuNbr") - adjustLevel <> KousyuLevelNumber.Level6 Then
                                        If rowData("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level1 _
                                        Or rowData("KousyuNbr") = KousyuLevelNumber.Level9 Then
                                            Exit For
                                        ElseIf rowData("KousyuNbr") - adjustLevel <= KousyuLevelNumber.Level2 Then
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            'Level2工種合計(1行目)に表示する値のセット
                            sumKingaku2 = sumKingaku1
                            sumSyoKingaku2 = sumSyoKingaku1

                            'Level2計(最終行)に表示する値のセット
                            marume1 = sumKingaku2
                            marume2 = sumSyoKingaku2

                        ElseIf level - adjustLevel = 2 Then
                            For Each rowData As DataRow In inputTbl.Rows  'Level3(諸経費)の開始行の行数の取得
                                rownbr = Parse.ToInteger(rowData("Nbr"), False)
                                If rownbr > starow OrElse rownbr = starow Then
                                    If rowData("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level2 Then
                                        If Me.FirstOrChangeComboBoxEx.SelectedValue = Definition.DocumentPrintDefinition.KoujiKbn.first Then
                                            sumKingaku1 = OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                        Else
                                            sumKingaku1 = OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku1"), False))
                                            sumSyoKingaku1 = OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                        End If
                                        'Level3計(最終行)に表示する値のセット
                                        marume1 = sumKingaku1
                                        marume2 = sumSyoKingaku1
                                        Exit For
                                    ElseIf rowData("KousyuNbr") - adjustLevel <= KousyuLevelNumber.Level2 Then
                                        Exit For
                                    End If
                                End If
                            Next

                        End If
                        'Level3計(最終行)に表示する値のセット
                        marume1 = sumKingaku1
                        ' Shared by both levels of this mode; for the top level these equal the
                        ' values already set through sumKingaku2.
                        marume2 = sumSyoKingaku1

                    ' Mode 1 handles only the top level; for any other level both outputs stay 0.
                    Case 1
                        'テーブルの工種種別にしたがって金額を表示する
                        If level - adjustLevel = 1 Then
                            ' Only the first row with Nbr at or after starow is examined: a Level1
                            ' row supplies the totals, and any other level ends the walk with
                            ' zeros. Example: starow 5, row 5 at Level1 with Kingaku1 x and
                            ' Kingaku2 y, combo not on the first kind, gives marume1 = TP(x) and
                            ' marume2 = TP(y).
                            For Each rowData As DataRow In inputTbl.Rows 'Level1(総計)の開始行の行数の取得&Level1に表示する値のセット
                                rownbr = Parse.ToInteger(rowData("Nbr"), False)
                                If rownbr > starow OrElse rownbr = starow Then
                                    If rowData("KousyuNbr") - adjustLevel = KousyuLevelNumber.Level1 Then
                                        If Me.FirstOrChangeComboBoxEx.SelectedValue = Definition.DocumentPrintDefinition.KoujiKbn.first Then
                                            sumKingaku2 = OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                        Else
                                            sumKingaku2 = OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku1"), False))
                                            sumSyoKingaku2 = OriginalFunctions.Function_TP(tanTekKbnCode, Parse.ToDouble(rowData("Kingaku2"), False))
                                        End If
                                        Exit For
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        marume1 = sumKingaku2
                        marume2 = sumSyoKingaku2

                End Select
            Catch ex As Exception
                ' Both outputs were reset before the Try, so after a failure the caller sees zeros
                ' or whatever values were assigned before the exception.
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 内訳書のタイトル(部分)データを取得する
        ''' </summary>
        ''' <param name="dop">内訳書用DataOperator</param>
        Private Function GetBreakdownTitleData(ByRef dop As DocumentPrintDataOperator, ByVal workAreaOp As Integer) As DataTable

            Dim breakdownTitleData As DataTable = Nothing
            ' The area number is padded to two digits to form the key: 3 gives "03", 12 stays "12"
            ' and 0 gives "00", the key the left footer reads.
            Dim keyCode As String = workAreaOp.ToString().PadLeft(2, "0"c)

            Try
                ' dop is only read, never reassigned, despite being ByRef; the area's basic
                ' expense record selects the title data.
                breakdownTitleData = dop.GetConstructionBreakdownTitleData(_workExpensesBasic(keyCode))
            Catch ex As Exception
                Call Logger.WriteError(ex)
                ' Bare Throw keeps the original stack trace, so Nothing is never returned after a
                ' failure.
                Throw
            End Try

            Return breakdownTitleData

        End Function

        ''' <summary>
        ''' 内訳書の明細データを取得する
        ''' </summary>
        ''' <param name="dop">内訳書用DataOperator</param>
        Private Function GetBreakdownDetailData(ByRef dop As DocumentPrintDataOperator, ByVal workAreaOp As Integer) As DataTable
            Dim breakdownDetailData As DataTable = Nothing
            ' Same two-digit key as the title lookup, so the title and detail for one area come
            ' from the same record.
            Dim keyCode As String = workAreaOp.ToString().PadLeft(2, "0"c)

            Try
                ' The operator's table is returned as is; any failure is logged and rethrown.
                breakdownDetailData = dop.GetConstructionBreakDownDetailData(_workExpensesBasic(keyCode))
            Catch ex As Exception

                Call Logger.WriteError(ex)
                Throw
            End Try

            Return breakdownDetailData

        End Function

#End Region ' Validate

#End Region ' Methods

    End Class

End Namespace
