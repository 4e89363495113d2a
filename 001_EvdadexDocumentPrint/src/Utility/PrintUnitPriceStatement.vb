' Builds a unit-price statement for one construction breakdown and writes it into an Excel
' template. It reads the construction record, the breakdown header row and its detail rows through
' data operators, shapes them into named DataTables (ST_HEADER, ST_DETAILS, ST_BOTTOMS,
' ST_HEADERRIGHT, ST_FOOTERLEFT) inside one DataSet, and hands that set to the report writer.
' ReportPrint drives the flow: SelectPrintData fills reportData, then WritePrintData works out the
' template and output paths, writes the workbook and opens it. It stops short of writing when an
' open window title matches the output file name. State passes through fields: MakeConstHeadData
' sets _commonCode, which names the output file, and MakeConstDetailData accumulates _Total, which
' MakeConstFooterData prints, so the detail table must be built before the footer.
Imports System.Text
Imports System.Data.Common
Imports System.Windows.Forms
Imports Tortalix.Standard
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging

Imports Evdadex.Common
Imports Evdadex.Common.Entities
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators

Namespace Utility
    ''' <summary>
    ''' Each instance is created with the key fields of one breakdown and is driven through
    ''' ReportPrint. Table names are fixed and _Total is only ever added to, so the state collected
    ''' here serves a single print per instance.
    ''' </summary>
    Public Class PrintUnitPriceStatement
        Implements IDisposable
        ''' <summary>
        ''' Collects every table the report writer receives. Each Make* function adds one table
        ''' under a fixed name, and those table and column names are what MultiExecuteWrite is given
        ''' to work with.
        ''' </summary>
        Private reportData As New DataSet
        ''' <summary>
        ''' Seeded with the three constructor keys and passed to GetConstructionData as its search
        ''' criteria, then overwritten from the returned row. Nothing else in this class reads the
        ''' filled properties.
        ''' </summary>
        Private _Header As DocumentPrintEntity = Nothing
        '文書ID
        Private _documentId As String = String.Empty
        ''工種区分
        Private _estimateDivision As String = String.Empty
        '型式区分
        Private _estimateType As String = String.Empty
        '工事番号
        Private _constructionNumber As String = String.Empty
        '内訳明細.内訳ID
        Private _breakdownId As Integer = 0
        ''共通コード
        Private _commonCode As String = String.Empty
        '合計
        Private _Total As Double = 0


        ' データセット名
        Const ReportDataSetName As String = "REPORTDATASET"
        ' 複数シート対応
        Const MultiOutput As Boolean = False

        ''' <summary>
        ''' FontName and FontSize go into both the ST_HEADERRIGHT and the ST_FOOTERLEFT rows, while
        ''' Adjust goes only into the header table.
        ''' </summary>
        Const FontName As String = "ＭＳ 明朝"
        Const FontSize As Integer = 10
        ''' <summary>
        ''' Eight spaces, copied unchanged into the Adjust column of ST_HEADERRIGHT.
        ''' </summary>
        Const Adjust As String = "        "

        ''' <summary>
        ''' Name of the sheet that ReadConfig reads from the template before anything is written.
        ''' </summary>
        Const ConfigSheetName As String = "Config"


        ''' <summary>
        ''' Reachable only through Me.New from the Friend constructor, so callers must always supply
        ''' the breakdown keys.
        ''' </summary>
        Private Sub New()
            'Nothing
        End Sub

        ''' <summary>
        ''' Stores the keys without validation. Division, type, construction number and breakdown ID
        ''' become the filter values for the header and detail queries, and the construction number
        ''' also feeds the output directory. documentID is stored in _documentId, which nothing else
        ''' here reads.
        ''' </summary>
        Friend Sub New(ByVal estimateDivision As String, ByVal estimateType As String, ByVal constructinNbr As String, ByVal breakdownID As Integer, ByVal documentID As String)

            Me.New()

            _estimateDivision = estimateDivision
            _estimateType = estimateType
            _constructionNumber = constructinNbr
            _breakdownId = breakdownID
            _documentId = documentID

        End Sub

        ''' <summary>
        ''' 帳票出力
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub ReportPrint()
            ' Order matters: SelectPrintData fills reportData, _commonCode and _Total before
            ' WritePrintData reads them. Because Dispose sits inside the Try, it runs only on
            ' success. The inner methods also log before rethrowing, so one failure can be logged
            ' more than once.
            Try
                ' データのSELECT
                SelectPrintData()

                ' 帳票にデータをWriteする
                WritePrintData()
                'Dispose
                Me.reportData.Dispose()
            Catch ex As Exception
                ' 例外が発生した時の処理
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 印刷データの作成(再リース用)
        ''' </summary>
        ''' <remarks>印刷データのSelect</remarks>
        Private Sub SelectPrintData()
            ' Steps run in dependency order. GetConstractionDataMain comes first, the header table
            ' second because it sets _commonCode, and the detail table third because it fills
            ' _Total. Example: with no header row, the set ends up holding only ST_DETAILS and
            ' ST_HEADERRIGHT.
            Try
                '契約明細の取得
                GetConstractionDataMain()

                ' 項目/内訳テーブル(ヘッダー)取得
                Dim dtHeadData = GetBreakDownHeaderData()
                ' Without a header row, _commonCode is never set. MakeConstFooterData and
                ' MakeReportDataFooterLeft read Rows(0) of this same table without a check, so
                ' they are only called when it has a row.
                If dtHeadData IsNot Nothing AndAlso dtHeadData.Rows.Count > 0 Then
                    '内訳ヘッダー部分データ
                    reportData.Tables.Add(MakeConstHeadData(dtHeadData))
                End If

                ' 項目/内訳テーブル(明細)取得
                Dim dtDetailData = GetBreakDownDetailData()
                '内訳データ
                reportData.Tables.Add(MakeConstDetailData(dtDetailData))
                '内訳データ
                If dtHeadData IsNot Nothing AndAlso dtHeadData.Rows.Count > 0 Then
                    ' Built after the detail loop so that _Total already holds the full sum.
                    ' Example: detail amounts of 1200.5 and 300 give a Total of "1,500.50".
                    reportData.Tables.Add(MakeConstFooterData(dtHeadData))
                End If

                ' ヘッダー部分データ
                reportData.Tables.Add(MakeReportDataHeader())
                'フッター部分データ
                If dtHeadData IsNot Nothing AndAlso dtHeadData.Rows.Count > 0 Then
                    ' The footer's date fields come from the same header row as ST_HEADER, row 0
                    ' of dtHeadData.
                    reportData.Tables.Add(MakeReportDataFooterLeft(dtHeadData))
                End If

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 印刷データの書き込み
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub WritePrintData()
            ' Each inner list holds the template path at index 0 and the output path at index 1.
            ' WriteReport adds at most one entry, so the loop below runs either once or not at
            ' all.
            Dim outputReportList As New List(Of List(Of String))
            Try
                'レポート作成 印刷データを出力する
                WriteReport(reportData, _commonCode, outputReportList)

                '帳票出力実行
                For Each outputFile As List(Of String) In outputReportList

                    ' The whole DataSet is written into the output file named at index 1, using
                    ' the template at index 0.
                    MakeExcelReport(reportData, outputFile(0), outputFile(1), False)
                    ' The file is opened only after its workbook has been written.
                    OutputReport.FileOpen(outputFile(1))
                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Excel帳票の作成
        ''' </summary>
        ''' <param name="reportData">印刷対象のデータセット</param>
        ''' <remarks></remarks>
        Private Sub MakeExcelReport(ByVal reportData As DataSet, ByVal templateFileName As String, ByVal outputFileName As String, ByVal MultiOutput As Boolean)
            Dim dicTarget As New ArrayList
            ' The config sheet is read before the Try below, so a failure there reaches the caller
            ' without being logged by this method. dicTarget is passed to the writer empty.
            Dim excelReport As New OutputReport()
            'Excel帳票の作成
            excelReport.ReadConfig(templateFileName, ConfigSheetName)
            Try
                ' The MultiOutput parameter here hides the class constant of the same name;
                ' WritePrintData passes False.
                excelReport.MultiExecuteWrite(reportData, outputFileName, templateFileName, dicTarget, MultiOutput)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' 実行ログ帳票出力
        ''' </summary>
        ''' <remarks></remarks>
        Private Function WriteReport(ByVal reportData As DataSet, ByVal commonCode As String, ByRef outputReportList As List(Of List(Of String))) As Boolean
            ' Both paths start empty. If SetReportPath finds no rows in the path master they stay
            ' empty, and the checks and list entry below then work on empty strings.
            Dim inputFile As String = String.Empty
            Dim outputFile As String = String.Empty

            ' Only ArgumentException is caught below. Other exceptions from path setup or the
            ' open-window check propagate unchanged, after those callees have logged them.
            Try
                'レポートパス
                SetReportPath(inputFile, outputFile, commonCode)

                'ファイル存在確認
                If CheckFileExist(outputFile) = False Then
                    ' The caller ignores the return value; the list simply stays empty, so no
                    ' workbook is written or opened.
                    Return False
                End If

                'サフィックスの削除
                outputFile = Replace(outputFile, "|", "")
                ' Any "|" characters are removed from the path only here, after CheckFileExist has
                ' already compared a name taken from the path before removal.
                outputReportList.Add(New List(Of String)({inputFile, outputFile}))

            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try

            ' Reached only after one {template, output} pair has been added.
            Return True

        End Function

        ''' <summary>
        ''' 出力ファイルＯＰＥＮ等による排他チェック
        ''' </summary>
        ''' <param name="outputFile">出力ファイルパス</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CheckFileExist(ByVal outputFile As String) As Boolean

            ' The shared window list is cleared first so that titles from an earlier check do not
            ' take part. After EnumWindows runs with GetEnumExcelWindowsList as the callback, the
            ' entries are read as handle keys paired with title strings. The file name compared is
            ' the part of the output path after the last backslash.
            Try
                '前の残りを削除
                If CommonDocumentPrint._hasExcelWindowList IsNot Nothing Then
                    CommonDocumentPrint._hasExcelWindowList.Clear()
                End If

                'Excelで開いているかのチェックでハンドルを取得
                If CommonDocumentPrint.EnumWindows(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList, IntPtr.Zero) Then

                    '出力エクセルファイル名取得
                    Dim outfileName As String = outputFile.Substring(outputFile.LastIndexOf("\") + 1)

                    ' For each title, "保存しました" is replaced with "Excel", and the text up to three
                    ' characters before the first "Excel" must equal the file name. Example: for
                    ' the title "Report.xlsx - Excel", IndexOf gives 14, 14 - 3 = 11, and
                    ' Substring(0, 11) is "Report.xlsx", which counts as a match.
                    For Each handl As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys

                        'エクセルタイトルに出力エクセルが含まれている場合
                        If CommonDocumentPrint._hasExcelWindowList(handl).Substring(0,
                            CommonDocumentPrint._hasExcelWindowList(handl).Replace("保存しました", "Excel").IndexOf("Excel") - 3) = outfileName Then
                            ' The message shows the full output path, and returning False keeps
                            ' WriteReport from adding the file to the list.
                            MessageBox.Show(String.Format("{0}は開かれています。", outputFile))
                            Return False
                        End If
                    Next
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            ' Returned when no title matches or when EnumWindows returns False.
            Return True

        End Function

        ''' <summary>
        ''' レポートパスの取得
        ''' </summary>
        ''' <param name="inputfile">入力</param>
        ''' <param name="outputfile">作成後</param>
        ''' <param name="commonCode">共通コード</param>
        ''' <remarks></remarks>
        Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String, ByVal commonCode As String)
            ' The path master is used only as a gate: when it returns any row, the paths are
            ' built, but none of its columns are read. The output name is commonCode followed by
            ' "_単価明細". Example: common code "A123" gives "A123_単価明細", which is passed with the
            ' construction number to MakeOutputReportDirectory.
            Try


                '基本項目マスタの取得
                Dim dtReportPath = GetReportPath()
                ' With no rows, inputfile and outputfile keep whatever the caller passed in, which
                ' is empty from WriteReport.
                If dtReportPath IsNot Nothing AndAlso dtReportPath.Rows.Count > 0 Then
                    '書き込みFile名

                    Dim reportFileName As String = commonCode & "_単価明細"

                    'テンプレートパス
                    inputfile = Common.Utilities.MakeReportTemplatePath("T0001_ReportTemplate.xlsx")

                    outputfile = Common.Utilities.MakeOutputReportDirectory(_constructionNumber, reportFileName)

                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' レポート出力先を取得する
        ''' </summary>
        ''' <returns>【TABLE】出力先</returns>
        ''' <remarks></remarks>
        Private Function GetReportPath() As DataTable
            ' Looks up code ID "ZZA03002" with key "02" through GetCodeMasterDataList. The
            ' operator is disposed when the Using block ends, after the table has been returned
            ' from it.
            Dim dt As DataTable = Nothing
            Try
                'コードマスタの取得
                Using cdmDop = New Common.DataOperators.CodeDataMasterDataOperator("local")
                    ' '基本項目マスタの取得
                    dt = GetCodeMasterDataList(cdmDop, "ZZA03002", "02")
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return dt
        End Function


        ''' <summary>
        ''' 印刷用ヘッダー部分データの取得
        ''' 内訳ヘッダー部分データの作成
        ''' </summary>
        ''' <param name="dt">工事データ</param>
        ''' <returns>内訳ヘッダー部分データ.STヘッダー</returns>
        ''' <remarks></remarks>
        Private Function MakeConstHeadData(ByVal dt As DataTable) As DataTable
            ' Builds the one-row ST_HEADER from row 0 of the header data, and any further rows are
            ' ignored. It also sets _commonCode as a side effect. The name lookups (ordering
            ' agency, area, unit) all use tan_tek_ymd as their effective date. Only
            ' ArgumentException is caught and logged; other conversion or lookup errors pass
            ' through unlogged by this method.
            Dim res As New DataTable("ST_HEADER")

            Try

                res.Columns.Add("SekouNo", GetType(String))
                res.Columns.Add("Hattyu", GetType(String))
                res.Columns.Add("Area", GetType(String))
                res.Columns.Add("RoumuW", GetType(String))
                res.Columns.Add("Title1", GetType(String))
                res.Columns.Add("Title2", GetType(String))
                res.Columns.Add("Title3", GetType(String))
                res.Columns.Add("Tani1", GetType(String))
                res.Columns.Add("Tani2", GetType(String))

                '元データから項目の値を取得する
                '戻りのデータ１行
                Dim resRow As DataRow = res.NewRow()

                '共通コードの取得
                _commonCode = CStr(dt.Rows(0)("common_code"))

                '施工番号→施工No
                resRow("SekouNo") = dt.Rows(0)("common_code")
                '発注機関→Hattyu
                resRow("Hattyu") = GetOrderingAgency(CStr(dt.Rows(0)("hatyu")), CStr(dt.Rows(0)("tan_tek_ymd")))
                'エリア名称→Area
                resRow("Area") = GetAreaName(EvdadexEnvironment.BasePrefecturesCode, CStr(dt.Rows(0)("tan_tek_ymd")), CStr(dt.Rows(0)("tiku_code")))
                '労務費単価[実数]→RoumuW
                resRow("RoumuW") = SetLaborChargeIncrease(CDec(dt.Rows(0)("roumu")))
                '内訳明細.表題1→Title1
                resRow("Title1") = dt.Rows(0)("meisyo")
                '内訳明細.表題2→Title2
                resRow("Title2") = dt.Rows(0)("kikaku")
                '内訳明細.表題3→Title3
                resRow("Title3") = dt.Rows(0)("tekiyo")
                '内訳明細.数量の単位→Tani1
                Dim suryo As Double = CDbl(dt.Rows(0)("suryo"))
                ' The quantity gets three decimals and thousands separators, so 1234.5 becomes
                ' "1,234.500". Tani2 below appends "当たり" to the unit name; when GetUnitName finds
                ' no entry, only "当たり" remains.
                resRow("Tani1") = suryo.ToString("#,##0.000")
                '内訳明細.単位名称+"当たり"→Tani2
                resRow("Tani2") = GetUnitName(CStr(dt.Rows(0)("tani_code")), CStr(dt.Rows(0)("tan_tek_ymd"))) & "当たり"

                '内訳ヘッダーの行に追加
                res.Rows.Add(resRow)

            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return res
        End Function

        ''' <summary>
        ''' 印刷用明細部分データの取得
        ''' 内訳詳細部分データの作成
        ''' </summary>
        ''' <param name="dt">工事データ</param>
        ''' <returns>内訳詳細部分データ.ST明細</returns>
        Private Function MakeConstDetailData(ByVal dt As DataTable) As DataTable
            ' Produces one ST_DETAILS row for each input row, in input order, and adds each row's
            ' amount to _Total as a side effect. dt must not be Nothing, because the loop reads
            ' its Rows directly.
            Dim result As New DataTable("ST_DETAILS")
            '判定処理用
            '値格納
            Try
                result.Columns.Add("Indent", GetType(String))
                result.Columns.Add("ItemNo", GetType(String))
                result.Columns.Add("ItemName1", GetType(String))
                result.Columns.Add("ItemName2", GetType(String))
                result.Columns.Add("ItemName3", GetType(String))
                result.Columns.Add("Volume", GetType(String))
                result.Columns.Add("Unit", GetType(String))
                result.Columns.Add("Tanka", GetType(String))
                result.Columns.Add("Kingaku", GetType(String))
                result.Columns.Add("Tekiyo1", GetType(String))
                result.Columns.Add("Tekiyo2", GetType(String))
                result.Columns.Add("Tekiyo3", GetType(String))

                For Each dRow As DataRow In dt.Rows

                    Dim resRow = result.NewRow()
                    '1は左から１つ
                    resRow("Indent") = "0"
                    '内訳詳細ID
                    Dim ID As Integer = CInt(dRow("uchiwake_shosai_id"))
                    ' Indent is always "0". The "##0" format prints the whole ID with no
                    ' separators, so 7 becomes "7" and 1234 becomes "1234".
                    resRow("ItemNo") = ID.ToString("##0")
                    '内訳明細.表題1→ItemName1
                    resRow("ItemName1") = dRow("meisyo")
                    '内訳明細.表題2→ItemName2
                    resRow("ItemName2") = dRow("kikaku")
                    '内訳明細.表題3→ItemName3
                    resRow("ItemName3") = dRow("tekiyo")


                    '内訳詳細.数量→Volume
                    Dim suryo As Double = CDbl(dRow("suryo"))
                    ' The quantity is multiplied by 100 only when the unit is "％" and the common
                    ' code starts with "TD". Example: a stored 0.05 prints as "5.000" for a TD
                    ' code, but as "0.050" otherwise.
                    If dRow("tani_name") = "％" Then
                        If dRow("common_code").ToString.StartsWith("TD") Then
                            resRow("Volume") = (suryo * 100).ToString("#,##0.000")
                        Else
                            resRow("Volume") = suryo.ToString("#,##0.000")
                        End If
                    Else
                        resRow("Volume") = suryo.ToString("#,##0.000")
                    End If
                    '内訳詳細.単位名称→Unit
                    resRow("Unit") = dRow("tani_name")
                    '内訳詳細.単価→Tanka
                    Dim tanka As Double = CDbl(dRow("tanka"))
                    ' Unit price and amount are shown with two decimals, so 1500 becomes
                    ' "1,500.00".
                    resRow("Tanka") = tanka.ToString("#,##0.00")
                    '内訳詳細.金額→Kingaku
                    Dim kingaku As Double = CDbl(dRow("kingaku"))
                    ' _Total sums the unformatted double values, not these two-decimal strings.
                    resRow("Kingaku") = kingaku.ToString("#,##0.00")

                    '雑費補正区分
                    Dim Zappi As String = String.Empty
                    'ZAPPI区分が"1"の場合以下の内容を設定
                    If dRow("shozappi_flag") = "1" Then
                        '雑費補正区分を分割する
                        Dim strShozappi() As String = Split(CStr(dRow("shozappi_kubun")), ",")
                        ' Used only when shozappi_flag is "1". Each comma-separated piece adds "
                        ' 雑費補正" followed by the piece, so "1,3" yields " 雑費補正1 雑費補正3". An empty
                        ' kubun splits into one empty piece and yields " 雑費補正" alone.
                        For shozappi As Integer = 0 To strShozappi.Length - 1
                            Zappi = Zappi & " 雑費補正" & strShozappi(shozappi)
                        Next
                    End If

                    '経費
                    Dim Expense As String = String.Empty
                    ' The expense label is appended to bikou2. Code "10000000" adds nothing, and
                    ' any code not listed adds " カスタム".
                    Expense = ExpenseDivData(CStr(dRow("keihi_kbn")))
                    '備考1 内訳詳細.摘要1→Tekiyo1
                    resRow("Tekiyo1") = dRow("bikou1") & Zappi
                    '備考2 内訳詳細.摘要2→Tekiyo2
                    resRow("Tekiyo2") = dRow("bikou2") & Expense
                    '備考3 内訳詳細.摘要3→Tekiyo3
                    resRow("Tekiyo3") = dRow("bikou3")
                    '合計の計算
                    _Total += kingaku

                    '行の追加
                    result.Rows.Add(resRow)
                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return result

        End Function

        ''' <summary>
        ''' 内訳フッター部分データの作成
        ''' </summary>
        ''' <param name="dt">内訳ヘッダーデータVO</param>
        ''' <returns>内訳フッター部分データ</returns>
        Private Function MakeConstFooterData(ByVal dt As DataTable) As DataTable
            ' Builds the one-row ST_BOTTOMS from header row 0 and the finished _Total. Tani1 is
            ' always 1, and Tani2 repeats the unit lookup already made for ST_HEADER.
            Dim result As New DataTable("ST_BOTTOMS")
            '判定処理用
            '値格納
            Try


                result.Columns.Add("Tani1", GetType(String))
                result.Columns.Add("Tani2", GetType(String))
                result.Columns.Add("Total", GetType(String))
                result.Columns.Add("TaniTotal", GetType(String))
                result.Columns.Add("SentakuJoken1", GetType(String))
                result.Columns.Add("SentakuJoken2", GetType(String))
                result.Columns.Add("SentakuJoken3", GetType(String))


                '戻りのデータ１行
                Dim resRow As DataRow = result.NewRow()

                '数量→Tani1
                resRow("Tani1") = 1
                '内訳明細.単位名称→Tani2
                resRow("Tani2") = GetUnitName(CStr(dt.Rows(0)("tani_code")), CStr(dt.Rows(0)("tan_tek_ymd"))) & "当たり"
                '計記号→Total
                resRow("Total") = _Total.ToString("#,##0.00")
                '内訳明細.数量の単位→TaniTotal
                Dim suryo As Double = CDbl(dt.Rows(0)("suryo"))
                ' TaniTotal shows the header row's own tanka, not a figure computed from _Total.
                Dim tanka As Double = CDbl(dt.Rows(0)("tanka"))
                resRow("TaniTotal") = tanka.ToString("#,##0.00")

                ' A null condition name leaves all three rows blank. Otherwise "[@SP]" markers
                ' become spaces, and the text is measured in Shift_JIS bytes, where full-width
                ' characters count as two. Text of at most 140 bytes (70 full-width characters)
                ' goes whole into the middle row, SentakuJoken2.
                If Not CommonFunctions.IsNull(dt.Rows(0)("taiwa_sentaku_jyoken_meisyo")) Then

                    Dim strSentakuJyoken As String = Replace(CStr(dt.Rows(0)("taiwa_sentaku_jyoken_meisyo")), "[@SP]", " ")

                    Dim size As Integer = Encoding.GetEncoding("Shift_JIS").GetByteCount(strSentakuJyoken)
                    If size <= 140 Then
                        '備考の置き換え
                        resRow("SentakuJoken1") = ""
                        resRow("SentakuJoken2") = strSentakuJyoken
                        resRow("SentakuJoken3") = ""
                    Else
                        ' Longer text is split on ";" and packed into up to three rows of 140
                        ' bytes each (DuplexSize * 2). Every piece gets its ";" added back, so
                        ' each filled row ends in ";".
                        Dim DuplexSize = 70           '全角で70文字で行が替わる
                        Dim GyoMax = 2                '行は最大2行とする
                        Dim aryStr = Split(strSentakuJyoken, ";")
                        Dim suportStr() As String = {String.Empty, String.Empty, String.Empty}
                        Dim iRow As Integer = 0
                        For i As Integer = 0 To aryStr.Length - 1
                            ' Rows are packed greedily by Shift_JIS byte count, each piece counted
                            ' with the ";" added after it. Example: pieces of 60, 50 and 40 bytes
                            ' put 61 + 51 = 112 bytes in row 0, then 112 + 41 = 153 > 140 moves the
                            ' third piece to row 1.
                            size = Encoding.GetEncoding("Shift_JIS").GetByteCount(suportStr(iRow)) + Encoding.GetEncoding("Shift_JIS").GetByteCount(aryStr(i) & ";")
                            ' A piece that would overflow the current row advances the row before
                            ' it is placed, even when the current row is still empty. Example: a
                            ' first piece of 150 bytes lands in row 1 and leaves row 0 blank.
                            If size > (DuplexSize * 2) Then
                                iRow += 1
                                ' Once the row index passes 2, the loop stops, and that piece and
                                ' all later ones are dropped, so the output never exceeds three
                                ' rows.
                                If iRow > GyoMax Then
                                    Exit For
                                End If
                            End If
                            suportStr(iRow) &= aryStr(i) & ";"
                        Next
                        ''備考の置き換え
                        resRow("SentakuJoken1") = suportStr(0)
                        ' In this branch the rows fill SentakuJoken1 to 3 in order, unlike the
                        ' short case above, which uses only the middle column.
                        resRow("SentakuJoken2") = suportStr(1)
                        resRow("SentakuJoken3") = suportStr(2)
                    End If
                Else
                    resRow("SentakuJoken1") = ""
                    resRow("SentakuJoken2") = ""
                    resRow("SentakuJoken3") = ""
                End If
                '備考の置き換え"
                result.Rows.Add(resRow)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return result

        End Function

        ''' <summary>
        ''' 印刷用ヘッダー部分データの取得
        ''' </summary>
        ''' <returns>【TABLE】ヘッダー部分データ.STヘッダー</returns>
        Private Function MakeReportDataHeader() As DataTable
            ' A fixed single-row table that reads no data; the page column is the only Boolean and
            ' is always True.
            Dim res As New DataTable("ST_HEADERRIGHT")
            Try
                '列定義（フィールド）の作成
                res.Columns.Add("font", GetType(String))
                res.Columns.Add("fontSize", GetType(String))
                res.Columns.Add("page", GetType(Boolean))
                res.Columns.Add("Adjust", GetType(String))
                '元データから項目の値を取得する
                '戻りのデータ１行
                Dim resRow As DataRow = res.NewRow()

                resRow("font") = FontName
                resRow("fontSize") = FontSize
                resRow("page") = True
                resRow("Adjust") = Adjust

                '値の行の追加
                res.Rows.Add(resRow)

            Catch ex As DbException
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return res

        End Function

        ''' <summary>
        ''' 印刷用フッター部分データの取得
        ''' </summary>
        ''' <returns>【TABLE】フッター部分データ.STフッター</returns>
        ''' <remarks></remarks>
        Private Function MakeReportDataFooterLeft(ByVal dt As DataTable) As DataTable
            'フッター部分データ.STフッター 
            '生成項目一覧
            Dim res As New DataTable("ST_FOOTERLEFT")
            ' Builds ST_FOOTERLEFT from the date columns of header row 0; hiRitu is always empty.
            Try
                '列定義（フィールド）の作成
                res.Columns.Add("font", GetType(String))
                res.Columns.Add("fontSize", GetType(String))
                res.Columns.Add("tankaYmd", GetType(String))
                res.Columns.Add("kakakuYmd", GetType(String))
                res.Columns.Add("hiRitu", GetType(String))


                '元データから項目の値を取得する
                '戻りのデータ１行
                Dim resRow As DataRow = res.NewRow()

                Dim stTanYmd As String = String.Empty
                Dim stKaYmd As String = String.Empty

                ' ToString turns DBNull into an empty string, so a null date and an empty date
                ' both leave the field blank without conversion.
                If Not String.IsNullOrEmpty(dt.Rows(0)("tan_tek_ymd").ToString()) Then
                    stTanYmd = CommonDocumentPrint.ChangeWareki(CDate(dt.Rows(0)("tan_tek_ymd")))
                End If

                If Not String.IsNullOrEmpty(dt.Rows(0)("tan_tek_ymd2").ToString()) Then
                    ' Only the first eight characters of the ChangeWareki result are kept for the
                    ' second date, while the first date keeps the whole result.
                    stKaYmd = CommonDocumentPrint.ChangeWareki(CDate(dt.Rows(0)("tan_tek_ymd2").ToString())).ToString.Substring(0, 8)
                End If
                resRow("font") = FontName
                resRow("fontSize") = FontSize
                resRow("tankaYmd") = stTanYmd
                resRow("kakakuYmd") = stKaYmd
                resRow("hiRitu") = ""
                '行の追加
                res.Rows.Add(resRow)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return res

        End Function

        ''' <summary>
        ''' 労務費単価[実数] 作成メソッド
        ''' </summary>
        ''' <param name="value"></param>
        ''' <returns>変換後文字列</returns>
        ''' <remarks></remarks>
        Private Function SetLaborChargeIncrease(ByVal value As Decimal) As String
            ' Matches exact Decimal values only. 1 also matches 1.00, because Decimal compares by
            ' value, but any other rate, for example 1.10, returns an empty string.
            Dim res As String = String.Empty
            Select Case value
                Case 1
                    res = "昼間"
                Case 1.06D
                    res = "時間制限有(1.06)"
                Case 1.14D
                    res = "時間制限有(1.14)"
                Case 1.25D
                    res = "時間外割増(1.25)"
                Case 1.5D
                    res = "夜間割増(1.50)"
            End Select

            Return res

        End Function

        ''' <summary>
        ''' 経費表示
        ''' </summary>
        ''' <param name="value">経費区分</param>
        ''' <returns>変換後文字列</returns>
        ''' <remarks></remarks>
        Private Function ExpenseDivData(ByVal value As String) As String
            ' Matches the exact string. Each non-empty label starts with a space so it can be
            ' appended directly to bikou2 text.
            Dim strkey As String = String.Empty
            Select Case value
                Case "10000000"
                    strkey = String.Empty
                Case "20000000"
                    strkey = " 処分費"
                Case "30000010"
                    strkey = " 管材費"
                Case "41110000"
                    strkey = " 共通仮設費対象外"
                Case "42111000"
                    strkey = " 共通仮設・現場管理費対象外"
                Case "43111100"
                    strkey = " 共通仮設・現場管理費・一般管理費対象外"
                Case "44000000"
                    strkey = " 発生データ"
                Case "47000000"
                    strkey = " 売却費（スクラップ含む）"
                Case "50000101"
                    strkey = " 無償貸与機械評価額"
                Case "65000101"
                    strkey = " 支給品（一般材料）"
                Case "66000111"
                    strkey = " 支給品（管材費）"
                Case Else
                    strkey = " カスタム"
            End Select

            Return strkey

        End Function

        ''' <summary>
        ''' 契約明細帳票データの取得
        ''' </summary>
        ''' <returns>印刷データ</returns>
        ''' <remarks></remarks>
        Private Sub GetConstractionDataMain()
            ' _Header is seeded with the constructor keys first because GetConstractionData uses
            ' it as the query criteria. If no row comes back, _Header keeps only those keys.
            Try
                Dim dt As DataTable = Nothing

                _Header = New DocumentPrintEntity
                '工種区分
                _Header.WorkKubun = _estimateDivision
                '型式区分
                _Header.TypeNbr = _estimateType
                '工事番号
                _Header.ConstructionNumber = _constructionNumber

                '工事データの取得
                dt = GetConstractionData()

                ' Only row 0 is used. Fields are read through ToString, so DBNull becomes an empty
                ' string, except the two shukyu flags, which go through CInt and fail on an empty
                ' or non-numeric value.
                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    '工種区分
                    _Header.WorkKubun = dt.Rows(0)("work_kbn").ToString()
                    '型式区分
                    _Header.TypeNbr = dt.Rows(0)("type_nbr").ToString()
                    '工事番号
                    _Header.ConstructionNumber = dt.Rows(0)("kouji_nbr").ToString()

                    '工事名
                    _Header.KojiName = dt.Rows(0)("kouji_name").ToString()
                    '工事場所
                    _Header.KojiPlace = dt.Rows(0)("kouji_basyo").ToString()
                    '発注機関コード
                    _Header.OrderOrgan = dt.Rows(0)("hatyu").ToString()
                    'クラス
                    _Header.Kurai = dt.Rows(0)("kurai").ToString()
                    '工種
                    _Header.Kousyu = dt.Rows(0)("kousyu").ToString()
                    '諸経費補正率
                    _Header.ExpensesCorrectionRate = dt.Rows(0)("keihi_ritsu").ToString()
                    'エリア補正
                    _Header.AreaCorrection = dt.Rows(0)("tiku_hosei").ToString()
                    'ｲﾒｰｼﾞ補正
                    _Header.ImageUp = dt.Rows(0)("image_up").ToString()
                    '地紀補正
                    _Header.JikiHosei = dt.Rows(0)("jiki_hosei").ToString()
                    '低体補正
                    _Header.TeichoHeight = dt.Rows(0)("takasa").ToString()
                    '海象補正
                    _Header.SeaCorrection = dt.Rows(0)("kaijyo_hosei").ToString()
                    '前払い金率
                    _Header.BeforPayRate = dt.Rows(0)("maebarai").ToString()
                    '保証率
                    _Header.Hosyo = dt.Rows(0)("hosyou").ToString()
                    '着工・変更区分
                    _Header.FirstOrChange = dt.Rows(0)("kouji_kbn").ToString()

                    'エリアコード(施工エリア)
                    _Header.AreaCode = dt.Rows(0)("tiku_code").ToString()
                    'エリア名(施工エリア)
                    _Header.AreaName = dt.Rows(0)("tiku_name").ToString()
                    '単価適用年月日
                    _Header.TanTekYmd = dt.Rows(0)("tan_tek_ymd").ToString()
                    '単価公表年月日
                    _Header.PricePublications = dt.Rows(0)("tan_tek_ymd2").ToString()
                    '作成日付
                    _Header.MakeDate = dt.Rows(0)("sakusei").ToString()
                    '消費税
                    _Header.ShohiZei = dt.Rows(0)("shohi_zei").ToString()

                    '共通仮設費補正
                    _Header.CommonTemporaryCostsFirst = dt.Rows(0)("kyo_hosei").ToString()
                    'ｲﾒｰｼﾞ補正
                    _Header.ImageCorrectionFirst = dt.Rows(0)("image_hosei").ToString()
                    '現場管理費補正
                    _Header.SiteManagementCosts = dt.Rows(0)("gen_hosei").ToString()
                    '一般管理費補正
                    _Header.GeneralManagementCosts = dt.Rows(0)("ipn_hosei").ToString()
                    '工事価格
                    _Header.ConstractionCostsFirst = dt.Rows(0)("kouji_kakaku").ToString()

                    '共通仮設費補正
                    _Header.CommonTemporaryCostsChange = dt.Rows(0)("kyo_hosei2").ToString()
                    'ｲﾒｰｼﾞ補正
                    _Header.ImageCorrectionChange = dt.Rows(0)("image_hosei2").ToString()
                    '現場管理費補正
                    _Header.SiteManagementCostsChange = dt.Rows(0)("gen_hosei2").ToString()
                    '一般管理費補正
                    _Header.GeneralManagementCostsChange = dt.Rows(0)("ipn_hosei2").ToString()
                    '工事価格
                    _Header.ConstractionCostsChange = dt.Rows(0)("kouji_kakaku2").ToString()

                    '高熱補正区分1
                    _Header.HotsummerRateFirst = dt.Rows(0)("hotsummer_rate").ToString()
                    '高熱補正区分2
                    _Header.HotsummerRateChange = dt.Rows(0)("hotsummer_rate2").ToString()
                    '予定価格1
                    _Header.PlanedMoney1 = dt.Rows(0)("yotei_kingaku1").ToString()
                    '落札価格1
                    _Header.ContractPrice1 = dt.Rows(0)("rakusatu_kingaku1").ToString()
                    '備考
                    _Header.Remarks = dt.Rows(0)("bikou").ToString()

                    '週休２日制工事現場加算額（着工）
                    _Header.WeekCorrectionFirst = CInt(dt.Rows(0)("shukyu_flag").ToString())
                    '週休２日制工事現場加算額（変更）
                    _Header.WeekCorrectionChange = CInt(dt.Rows(0)("shukyu_flag2").ToString())

                    '標準歩掛適用年度
                    _Header.ProductivityYears = dt.Rows(0)("productivity_years").ToString()
                    '経費適用年度
                    _Header.ExpensesAppliedYears = dt.Rows(0)("costs_years").ToString()
                    '機械器具単価適用年度
                    _Header.MachineAppliedYears = dt.Rows(0)("machine_years").ToString()

                    '都道府県コード
                    _Header.PrefecturesCode = dt.Rows(0)("prefectures_code").ToString()
                    'ICT活用（設計・申請）工事のIDT係数 （着工）
                    _Header.IctFlagFirst = dt.Rows(0)("ict_flag").ToString()
                    'ICT活用（設計・申請）工事のIDT係数 （変更）
                    _Header.IctFlagChange = dt.Rows(0)("ict_flag2").ToString()

                    '発注機関名称
                    _Header.OrderOrganName = dt.Rows(0)("hatyu_name").ToString()
                    '工種名称
                    _Header.KousyuName = dt.Rows(0)("kousyu_name").ToString()
                    'エリア補正名称	
                    _Header.TikuHoseiName = dt.Rows(0)("tiku_hosei_name").ToString()
                    'イメージ名称
                    _Header.ImageUpName = dt.Rows(0)("image_up_name").ToString()
                    '保証名称
                    _Header.HosyouName = dt.Rows(0)("hosyou_name").ToString()
                    '海象名称
                    _Header.SeaCorrectionName = dt.Rows(0)("kaijyohosei_name").ToString()

                End If

                '検索用DataTable.Dispose()
                dt.Dispose()
                dt = Nothing

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 契約明細用に工事テーブルのデータ取得
        ''' </summary>
        ''' <returns>【DataTable】取得データ</returns>
        ''' <remarks></remarks>
        Private Function GetConstractionData() As DataTable
            '取得データ初期化
            Dim res As DataTable = Nothing
            '契約明細帳票出力用のデータを取得する
            Try
                ' The inner catch rethrows without logging and the outer catch logs once. The
                ' Using block disposes the operator on both paths.
                Using dpOp = New DocumentPrintDataOperator("local")

                    Try
                        res = dpOp.GetConstructionData(Me._Header)
                    Catch ex As Exception
                        Throw ex
                    End Try
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return res
        End Function

        ''' <summary>
        ''' 内訳書明細帳票データカウントの取得
        ''' </summary>
        ''' <returns>【DataTable】取得データ</returns>
        ''' <remarks>施工データテーブル(KJ_SEKOUCHIWAKE_H)から取得</remarks>
        Private Function GetBreakDownHeaderData() As DataTable
            ' Filters by the four constructor keys. The result may be Nothing or empty, and
            ' SelectPrintData checks for both before using row 0. The catch sits inside the Using
            ' block, so the operator is disposed after the log and rethrow.
            Dim result As DataTable = Nothing
            Dim entity As New KjSekouchiwakeEditEntity
            Using dao As New DocumentPrintDataOperator("local")
                Try

                    entity.WorkKbn = Me._estimateDivision
                    entity.TypeNbr = Me._estimateType
                    entity.KoujiNbr = Me._constructionNumber
                    entity.UchiwakeId = Me._breakdownId

                    'データの取得
                    result = dao.GetConstructionBreakdownData(entity)
                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using
            Return result
        End Function

        ''' <summary>
        ''' 内訳書明細帳票データカウントの取得
        ''' </summary>
        ''' <returns>【DataTable】取得データ</returns>
        ''' <remarks>施工データテーブル(KJ_SEKOUCHIWAKE_H)から取得</remarks>
        Private Function GetBreakDownDetailData() As DataTable
            ' Uses the same four keys as the header query, but with the detail entity type and
            ' operator method. The result goes to MakeConstDetailData without any Nothing check.
            Dim result As DataTable = Nothing
            Dim entity As New KjSekouchiwakeDEditEntity
            Using dao As New DocumentPrintDataOperator("local")
                Try

                    entity.WorkKbn = Me._estimateDivision
                    entity.TypeNbr = Me._estimateType
                    entity.KoujiNbr = Me._constructionNumber
                    entity.UchiwakeId = Me._breakdownId

                    'データの取得
                    result = dao.GetBreakDownDetailData(entity)
                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using
            Return result
        End Function

        ''' <summary>
        ''' 発注機関名の取得
        ''' </summary>
        ''' <param name="CodeKey">発注機関コード</param>
        ''' <param name="EffectiveDate">表示年月日</param>
        ''' <returns>発注機関名</returns>
        Private Function GetOrderingAgency(ByVal CodeKey As String, ByVal EffectiveDate As String) As String

            ' Looks up code ID "ZZA01009" by agency code and effective date. It returns name1 of
            ' the first row, or an empty string when nothing matches.
            Dim result As String = String.Empty
            Dim entity As New CodeDataEntity
            Using dao As New CodeDataMasterDataOperator("local")
                Try

                    entity.CodeId = "ZZA01009"
                    entity.CodeKey = CodeKey
                    entity.EffectiveDate = EffectiveDate

                    'データの取得
                    Dim dt As DataTable = dao.GetCodeDataMasterData(entity)

                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        result = dt.Rows(0)("name1").ToString()
                    End If

                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using

            Return result
        End Function

        ''' <summary>
        ''' エリア名の取得
        ''' </summary>
        ''' <param name="prefecturesCode"></param>
        ''' <param name="effectiveDate"></param>
        ''' <param name="areaCode"></param>
        ''' <returns></returns>
        Private Function GetAreaName(ByVal prefecturesCode As String, ByVal effectiveDate As String, ByVal areaCode As String) As String
            ' The query passes EvdadexEnvironment.BasePrefecturesCode, which is the same value the
            ' only caller supplies as prefecturesCode. The last two filters are empty strings. It
            ' returns area_name of the first row, or an empty string.
            Dim result As String = String.Empty
            Using dao As New AreaMasterDataOperator("local")

                Try
                    Dim dt As DataTable = dao.GetAreaMasterData(EvdadexEnvironment.BasePrefecturesCode, effectiveDate, areaCode, "", "")

                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        result = dt.Rows(0)("area_name").ToString()
                    End If

                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using

            Return result

        End Function

        ''' <summary>
        ''' 単位コードの取得
        ''' </summary>
        ''' <param name="CodeKey">単位コード</param>
        ''' <param name="EffectiveDate">適用年月日</param>
        ''' <returns>単位名称</returns>
        Private Function GetUnitName(ByVal CodeKey As String, ByVal EffectiveDate As String) As String

            ' Looks up code ID "ZZA01004" and returns name1 of the first row, or an empty string.
            ' The header and footer each call it with the same arguments, so the lookup runs twice
            ' per print.
            Dim result As String = String.Empty
            Dim entity As New CodeDataEntity
            Using dao As New CodeDataMasterDataOperator("local")
                Try

                    entity.CodeId = "ZZA01004"
                    entity.CodeKey = CodeKey
                    entity.EffectiveDate = EffectiveDate

                    'データの取得
                    Dim dt As DataTable = dao.GetCodeDataMasterData(entity)

                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        result = dt.Rows(0)("name1").ToString()
                    End If

                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using

            Return result
        End Function

        ''' <summary>
        ''' コードマスタデータの取得
        ''' </summary>
        ''' <param name="codeId">コードID</param>
        ''' <param name="codeKey">コードキー</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator, ByVal codeId As String,
                                               Optional ByVal codeKey As String = Nothing) As DataTable

            '戻り値.
            Dim retDattTbl As DataTable = Nothing
            '検索条件をセットするEntityをインスタンス化.
            Dim codeDataEntity As New Evdadex.Common.Entities.CodeDataEntity With {
                            .CodeId = codeId}

            ' When codeKey is Nothing or empty, CodeKey is left unset and only CodeId is given as
            ' the criterion. dop is passed ByRef but never reassigned here.
            If Not String.IsNullOrEmpty(codeKey) Then
                'コードキーがセットされている場合はフィールドに設定する.
                codeDataEntity.CodeKey = codeKey
            End If

            Try
                'データを取得する.
                retDattTbl = dop.GetCodeDataMasterData(codeDataEntity)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try


            Return retDattTbl
        End Function

#Region " IDisposable Support "
        ''' <summary>
        ''' Only records that Dispose(Boolean) has run. That method releases nothing, and reportData
        ''' is disposed inside ReportPrint instead.
        ''' </summary>
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then

            End If
            ' Set on every call, whether the disposing argument is True or False.
            Me.disposedValue = True
        End Sub

        'Visual Basic では IDisposable を実装するコードを以下のように追加します。
        ' このコードは変更しないでください。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。Dispose(disposing As Boolean) メソッドにクリーンアップ・コードを記述します。
            Dispose(True)
        End Sub
#End Region

    End Class
End Namespace
