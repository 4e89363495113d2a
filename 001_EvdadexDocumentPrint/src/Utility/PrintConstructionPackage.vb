' Builds a unit-price detail report for one construction breakdown and writes it into a copy of an
' Excel template. ReportPrint fixes the order: Initialize resets the composition-rate fields,
' SelectPrintData turns the header and detail query results into named DataTables inside
' reportData, and WritePrintData picks the template and output paths, skips writing when a window
' for the same output file name is open, then fills and opens the workbook. _commonCode is the
' shared state that links the steps. It is set while the header table is built and later names the
' output file, so SelectPrintData must run before WritePrintData. Each master lookup opens its own
' data operator for one query and disposes it through Using.
Imports System.Data.Common
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities

Namespace Utility
''' <summary>
''' パッケージ単価明細書の印刷
''' </summary>
Public Class PrintConstructionPackage
    Implements IDisposable

    ''' <summary>
    ''' 帳票データセット
    ''' </summary>
    Private reportData As New DataSet
    ''' <summary>
    ''' データセット名
    ''' </summary>
    Private Const ReportDataSetName As String = "REPORTDATASET"
    ''' <summary>
    ''' 複数出力
    ''' </summary>
    ''' <remarks></remarks>
    Private Const MultiOutput As Boolean = False
    ''' <summary>
    ''' フォント名
    ''' </summary>
    Private Const FontName As String = "ＭＳ 明朝"
    ''' <summary>
    ''' フォントサイズ
    ''' </summary>
    Private Const FontSize As Integer = 10

    ''' <summary>
    ''' 調整
    ''' </summary>
    Private Const Adjust As String = "        "

    ''' <summary>
    ''' シート名（設定）
    ''' </summary>
    Private Const ConfigSheetName As String = "Config"


#Region "損率構成比計"
    ''' <summary>
    ''' 労務率区分
    ''' </summary>
    Private Structure CompositionRate
        Public CompositionRatio As Double                    '構成比
        Public UnitPrice As Double               '単価　　
        Public DistrictPrice As Double           '内訳価格　　
        Public Quantity As Double                'その他
    End Structure

    ''' <summary>
    ''' 機械
    ''' </summary>
    ''' <remarks></remarks>
    Private Machine(3) As CompositionRate

    ''' <summary>
    ''' 労務
    ''' </summary>
    ''' <remarks></remarks>
    Private Labor(4) As CompositionRate
    ''' <summary>
    ''' 材料
    ''' </summary>
    ''' <remarks></remarks>
    Private Material(4) As CompositionRate
    ''' <summary>
    ''' 機械経費
    ''' </summary>
    ''' <remarks></remarks>
    Private Market As CompositionRate
#End Region

    ''' <summary>
    ''' The constructor fills the division, type, construction number and breakdown id, and both the
    ''' header query and the detail query use these four as keys, so the two tables describe the
    ''' same breakdown.
    ''' </summary>
    Private _documentId As String = String.Empty
    Private _estimateDivision As String = String.Empty
    Private _estimateType As String = String.Empty
    Private _constructionNumber As String = String.Empty
    Private _breakdownId As Integer = 0
    ''' <summary>
    ''' Stays empty until MakeConstHeadData copies common_code from the first header row.
    ''' WriteReport then passes it on as the prefix of the output file name, so it is empty if no
    ''' header row was found.
    ''' </summary>
    Private _commonCode As String = String.Empty
    Private _Total As Double = 0

    ''' <summary>
    ''' Kept private so that any instance must come through the keyed constructor below.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="estimateDivision">区分</param>
    ''' <param name="estimateType">型番</param>
    ''' <param name="constructinNbr">工事番号</param>
    ''' <param name="breakdownID">内訳ID</param>
    ''' <remarks></remarks>
    Friend Sub New(estimateDivision As String, estimateType As String, constructinNbr As String, breakdownID As Integer, documentID As String)
        Me.New()
        Me._estimateDivision = estimateDivision
        Me._estimateType = estimateType
        Me._constructionNumber = constructinNbr
        Me._breakdownId = breakdownID
        Me._documentId = documentID
    End Sub

    ''' <summary>
    ''' 単価明細書
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ReportPrint()
        ' Any exception from the three steps is logged and rethrown to the caller. reportData is
        ' disposed only after output has finished without an exception.
        Try
            ' 初期化
            Initialize()
            '対象データの収集
            SelectPrintData()
            'リポートデータの出力
            WritePrintData()
            ' データセットリソースの解放
            reportData.Dispose()
        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Initialize()
        ' Assigning Nothing to a Double field stores 0. The loops reset indexes 0 to 2 of Machine,
        ' 0 to 3 of Labor and Material, and the single Market value.
        Dim ix As Integer

        '機械
        For ix = 0 To 2
            Machine(ix).CompositionRatio = Nothing         '構成比
            Machine(ix).UnitPrice = Nothing                '単価　　
            Machine(ix).DistrictPrice = Nothing            '内訳価格　　
            Machine(ix).Quantity = Nothing                 'その他
        Next
        '労務
        For ix = 0 To 3
            Labor(ix).CompositionRatio = Nothing         '構成比
            Labor(ix).UnitPrice = Nothing                '単価　　
            Labor(ix).DistrictPrice = Nothing            '内訳価格　　
            Labor(ix).Quantity = Nothing                  'その他
            Material(ix).CompositionRatio = Nothing       '構成比
            Material(ix).UnitPrice = Nothing              '単価　　
            Material(ix).DistrictPrice = Nothing          '内訳価格　　
            Material(ix).Quantity = Nothing                'その他
        Next

        '機械経費
        Market.CompositionRatio = Nothing         '構成比
        Market.UnitPrice = Nothing                '単価　　
        Market.DistrictPrice = Nothing            '内訳価格　　
        Market.Quantity = Nothing                 'その他
    End Sub

    ''' <summary>
    ''' 対象データの収集
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectPrintData()
        Try
            Dim dtHeadData As DataTable = GetBreakDownHeaderData()
            ' The header and footer tables are added only when rows were found, since
            ' MakeConstHeadData, MakeConstFooterData and MakeReportDataFooterLeft read row 0 of
            ' dtHeadData.
            If dtHeadData IsNot Nothing AndAlso dtHeadData.Rows.Count > 0 Then
                reportData.Tables.Add(MakeConstHeadData(dtHeadData))
            End If
            ' The detail table is added whether or not header rows exist. dt must not be Nothing
            ' here, because MakeConstDetailData reads dt.Rows directly.
            Dim dt As DataTable = GetBreakDownDetailData()
            reportData.Tables.Add(MakeConstDetailData(dt))
            If dtHeadData IsNot Nothing AndAlso dtHeadData.Rows.Count > 0 Then
                reportData.Tables.Add(MakeConstFooterData(dtHeadData))
            End If
            ' The font and adjustment table depends on no query data and is added in every case.
            reportData.Tables.Add(MakeReportDataHeader())
            If dtHeadData IsNot Nothing AndAlso dtHeadData.Rows.Count > 0 Then
                reportData.Tables.Add(MakeReportDataFooterLeft(dtHeadData))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Excel帳票出力(控)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WritePrintData()
        ' WriteReport puts at most one {template, output} pair into outputReports. The list stays
        ' empty when the output file name is found open, and then nothing is written or opened.
        Dim outputReports As New List(Of List(Of String))
        Try
            '帳票出力(控)
            WriteReport(reportData, Me._commonCode, outputReports)
            '帳票出力
            For Each reportItem As List(Of String) In outputReports
                '帳票出力
                MakeExcelReport(reportData,
                                reportItem(0),
                                reportItem(1),
                                MultiOutput)
                ' reportItem(1) is the output path after WriteReport has removed its '|'
                ' characters, so the file opened is the one that was just written.
                Call OutputReport.FileOpen(reportItem(1))
            Next

        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 帳票作成
    ''' </summary>
    ''' <param name="reportData">帳票データ</param>
    ''' <param name="templateFileName">テンプレートファイル名</param>
    ''' <param name="outputFileName">出力ファイル名</param>
    ''' <param name="MultiOutput">複数出力ﾌﾗｸと</param>
    ''' <remarks></remarks>
    Private Sub MakeExcelReport(reportData As DataSet,
                                templateFileName As String,
                                outputFileName As String,
                                MultiOutput As Boolean)
        Dim outputReports As New ArrayList
        Dim report As New OutputReport

        'Excel操作の初期設定
        report.ReadConfig(templateFileName, ConfigSheetName)

        ' ReadConfig runs outside this Try, so a failure there is not logged in this method but
        ' does reach WritePrintData's handler. The only caller passes the class constant False as
        ' MultiOutput.
        Try
            report.MultiExecuteWrite(reportData, outputFileName, templateFileName, outputReports, MultiOutput)
        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 帳票作成
    ''' </summary>
    ''' <param name="reportData">帳票データ</param>
    ''' <param name="commonCode">帳票作成対象</param>
    ''' <param name="outputReport">出力物リスト</param>
    ''' <remarks></remarks>
    Private Function WriteReport(reportData As DataSet, commonCode As String, ByRef outputReport As List(Of List(Of String))) As Boolean
        '帳票作成対象のテンプレートファイル名と出力ファイル名を作成
        Dim inputFileName As String = String.Empty
        Dim outputFileName As String = String.Empty

        Try
            ' If the path lookup returns no rows, SetReportPath leaves both paths as the empty
            ' strings set above.
            SetReportPath(inputFileName, outputFileName, commonCode)
            ' Returns False without adding an entry when the file is open. WritePrintData does not
            ' read this result; it relies on the list staying empty.
            If CheckFileExist(outputFileName) = False Then Return False

            ' Strings.Replace with Start 1 and no count removes every '|' in the path. For
            ' example, a path ending in 'AB|12_単価明細' becomes one ending in 'AB12_単価明細'.
            outputFileName = Strings.Replace(outputFileName, "|", "", 1) '作業工種=Step003304対応
            outputReport.Add(New List(Of String)({inputFileName, outputFileName}))

        Catch ex As ArgumentException
            ' ログ出力
            Logger.WriteError(ex)
            ' Only ArgumentException is logged here. Any other exception passes straight to
            ' WritePrintData, which logs it and rethrows.
            Throw ex
        End Try

        Return True

    End Function

    ''' <summary>
    ''' ファイルが開いているかチェック
    ''' </summary>
    ''' <param name="outputFile">出力ファイルパス</param>
    ''' <returns>チェック結果  True:存在なし、False:存在した場合</returns>
    ''' <remarks></remarks>
    Private Function CheckFileExist(ByVal outputFile As String) As Boolean
        Try
            ' The shared window list is cleared first so that entries left from an earlier check
            ' are not compared again.
            If CommonDocumentPrint._hasExcelWindowList IsNot Nothing Then
                CommonDocumentPrint._hasExcelWindowList.Clear() '管理クラスに初期値設定（クリア）
            End If
            ' EnumWindows calls the given callback once for each top-level window. The list is
            ' examined only when the enumeration returns True.
            If CommonDocumentPrint.EnumWindows(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList, IntPtr.Zero) Then 'メソッドはデリゲートに渡す前にAddressOfで呼び出す
                ' Keeps the part after the last backslash, so 'C:\out\X_単価明細.xlsx' gives
                ' 'X_単価明細.xlsx'. With no backslash, LastIndexOf returns -1 and the whole string is
                ' kept.
                Dim workFile As String = outputFile.Substring(outputFile.LastIndexOf("\") + 1)
                For Each hWnd As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys
                    ' Cuts the window title three characters before the first 'Excel'. For
                    ' example, 'X.xlsx - Excel' has 'Excel' at index 9, and Substring(0, 6) gives
                    ' 'X.xlsx'. The '保存しました' marker is swapped for 'Excel' only to locate that
                    ' position, and the text before it is unchanged, so the index is valid for the
                    ' original title.
                    Dim fileName As String = CommonDocumentPrint._hasExcelWindowList(hWnd).Substring(0, CommonDocumentPrint._hasExcelWindowList(hWnd).Replace("保存しました", "Excel").IndexOf("Excel") - 3)
                    ' Only the file name part is compared, not the folder, so a file with the same
                    ' name open from any folder also stops the output.
                    If fileName = workFile Then 'ファイル名が同じなわけだが
                        ' The message shows the full output path, while the match itself was made
                        ' on the file name only.
                        MessageBox.Show(String.Format("{0}は開かれています。", outputFile))
                        Return False
                    End If
                Next
            End If
        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 帳票パスを取得
    ''' </summary>
    ''' <param name="inputfile">入力ファイルパス</param>
    ''' <param name="outputfile">出力ファイルパス</param>
    ''' <param name="commonCode">帳票作成対象</param>
    ''' <remarks></remarks>
    Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String, ByVal commonCode As String)
        Try
            Dim outputName As String
            ' The lookup result serves only as a presence test; none of its columns are read.
            ' Without rows, the ByRef paths keep the values the caller passed in.
            Dim result As DataTable = GetReportPath()
            If result IsNot Nothing AndAlso result.Rows.Count > 0 Then
                ' The output name is the common code plus '_単価明細'; for example, common code 'A123'
                ' gives 'A123_単価明細'. MakeOutputReportDirectory combines it with the construction
                ' number, and the template file name is fixed.
                outputName = commonCode + "_単価明細"
                inputfile = Utilities.MakeReportTemplatePath("P0001_ReportTemplate.xlsx")
                outputfile = Utilities.MakeOutputReportDirectory(Me._constructionNumber, outputName)
            End If
        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 帳票パス取得用レコードを取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetReportPath() As DataTable
        Dim dt As DataTable = Nothing

        Try
            ' The operator is created here and handed to GetCodeMasterDataList by reference. The
            ' Using block disposes it before the table is returned.
            Using _dop As New CodeDataMasterDataOperator("local")
                dt = GetCodeMasterDataList(_dop, "ZZA03002", "02")
            End Using
        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' 帳票テーブル作成
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <remarks></remarks>
    Private Function MakeConstHeadData(ByVal dt As DataTable) As DataTable
        ' Builds the one-row SP_HEADER table from row 0 of the header query. Every column is typed
        ' String, so lookup results and raw field values are stored as text.
        Dim reportDt As New DataTable("SP_HEADER")

        Try

            reportDt.Columns.Add("SekouNo", GetType(String))
            reportDt.Columns.Add("PacNo", GetType(String))
            reportDt.Columns.Add("Hacchu", GetType(String))
            reportDt.Columns.Add("AreaName", GetType(String))
            reportDt.Columns.Add("Warimasi", GetType(String))
            reportDt.Columns.Add("Meisho", GetType(String))
            reportDt.Columns.Add("Kikaku", GetType(String))
            reportDt.Columns.Add("Tekiyo", GetType(String))
            reportDt.Columns.Add("Atari", GetType(String))

            Dim reportRow As DataRow = reportDt.NewRow

            ' CStr throws on DBNull, so a null common_code stops the report at this point, and
            ' ReportPrint logs the exception.
            Me._commonCode = CStr(dt.Rows(0)("common_code"))
            reportRow("SekouNo") = dt.Rows(0)("common_code")
            ' The package number column is always left blank.
            reportRow("PacNo") = ""
            ' The unit-price effective date, tan_tek_ymd, is the effective date for the
            ' ordering-agency, area and unit lookups alike.
            reportRow("Hacchu") = GetOrderingAgency(dt.Rows(0)("hatyu"), dt.Rows(0)("tan_tek_ymd"))
            reportRow("AreaName") = GetAreaName(EvdadexEnvironment.BasePrefecturesCode, dt.Rows(0)("tan_tek_ymd"), dt.Rows(0)("tiku_code"))
            ' roumu is converted to Decimal and mapped to a fixed label. Any factor not in the
            ' list gives an empty string.
            reportRow("Warimasi") = SetLaborChargeIncrease(dt.Rows(0)("roumu"))
            reportRow("Meisho") = dt.Rows(0)("meisyo")
            reportRow("Kikaku") = dt.Rows(0)("kikaku")
            reportRow("Tekiyo") = dt.Rows(0)("tekiyo")
            ' When no unit row matches, GetUnitName returns '' and the column holds only '当たり'.
            reportRow("Atari") = GetUnitName(dt.Rows(0)("tani_code"), dt.Rows(0)("tan_tek_ymd")) + "当たり"
            reportDt.Rows.Add(reportRow)

        Catch ex As ArgumentException
            ' ログ出力
            Logger.WriteError(ex)
            ' Only ArgumentException is logged here. Other exceptions, such as the cast failures
            ' above, reach ReportPrint's handler.
            Throw ex
        End Try

        Return reportDt
    End Function

    ''' <summary>
    ''' 帳票テーブル作成
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <remarks></remarks>
    Private Function MakeConstDetailData(ByVal dt As DataTable) As DataTable
        ' Produces one SP_DETAILS row per detail record. The columns ending in _tokyo feed the
        ' Tokyo2x and Tokyo3x cells, the unsuffixed ones feed the Tekiyo cells, and tani_name
        ' fills both the Tokyo32 and Tekiyo32 cells.
        Dim reportDt As New DataTable("SP_DETAILS")

        Try

            reportDt.Columns.Add("Indent", GetType(String))
            reportDt.Columns.Add("Tokyo11", GetType(String))
            reportDt.Columns.Add("Tokyo12", GetType(String))
            reportDt.Columns.Add("Tokyo13", GetType(String))
            reportDt.Columns.Add("Tokyo21", GetType(String))
            reportDt.Columns.Add("Tokyo22", GetType(String))
            reportDt.Columns.Add("Tokyo23", GetType(String))
            reportDt.Columns.Add("Tokyo31", GetType(String))
            reportDt.Columns.Add("Tokyo32", GetType(String))
            reportDt.Columns.Add("Tokyo33", GetType(String))
            reportDt.Columns.Add("Tekiyo13", GetType(String))
            reportDt.Columns.Add("Tekiyo21", GetType(String))
            reportDt.Columns.Add("Tekiyo22", GetType(String))
            reportDt.Columns.Add("Tekiyo23", GetType(String))
            reportDt.Columns.Add("Tekiyo31", GetType(String))
            reportDt.Columns.Add("Tekiyo32", GetType(String))
            reportDt.Columns.Add("Tekiyo33", GetType(String))

            For Each row As DataRow In dt.Rows
                Dim reportRow As DataRow = reportDt.NewRow

                reportRow("Indent") = "0"
                ' The format '##0' prints an id of 5 as '5'. CInt throws if uchiwake_shosai_id is
                ' DBNull.
                reportRow("Tokyo11") = CInt(row("uchiwake_shosai_id")).ToString("##0")
                ' '##0.00' always prints two decimals, so a kouseihi of 12.5 becomes '12.50'.
                reportRow("Tokyo12") = CDbl(row("kouseihi")).ToString("##0.00")
                reportRow("Tokyo13") = row("meisai_common_code_tokyo")
                reportRow("Tokyo21") = row("meisyo_tokyo")
                reportRow("Tokyo22") = row("kikaku_tokyo")
                reportRow("Tokyo23") = row("tekiyo_tokyo")
                ' '#,##0.00' adds thousands separators, so a tanka_tokyo of 1234.5 becomes
                ' '1,234.50'.
                reportRow("Tokyo31") = CDbl(row("tanka_tokyo")).ToString("#,##0.00")
                reportRow("Tokyo32") = row("tani_name")
                ' ToString on a DBNull value returns an empty string, so a missing ratio prints as
                ' blank rather than failing.
                reportRow("Tokyo33") = row("denominator_ratio").ToString
                reportRow("Tekiyo13") = row("meisai_common_code")
                reportRow("Tekiyo21") = row("meisyo")
                reportRow("Tekiyo22") = row("kikaku")
                reportRow("Tekiyo23") = row("tekiyo")
                reportRow("Tekiyo31") = CDbl(row("tanka")).ToString("#,##0.00")
                reportRow("Tekiyo32") = row("tani_name")
                reportRow("Tekiyo33") = row("numerator_ratio").ToString

                reportDt.Rows.Add(reportRow)
            Next


            ' When exactly seven detail rows were produced, one blank row with Indent '0' is
            ' appended, giving eight rows. Any other count is left unchanged.
            If reportDt.Rows.Count = 7 Then
                Dim addRow As DataRow = reportDt.NewRow

                addRow("Indent") = "0"
                addRow("Tokyo11") = ""
                addRow("Tokyo12") = ""
                addRow("Tokyo13") = ""
                addRow("Tokyo21") = ""
                addRow("Tokyo22") = ""
                addRow("Tokyo23") = ""
                addRow("Tokyo31") = ""
                addRow("Tokyo32") = ""
                addRow("Tokyo33") = ""
                addRow("Tekiyo13") = ""
                addRow("Tekiyo21") = ""
                addRow("Tekiyo22") = ""
                addRow("Tekiyo23") = ""
                addRow("Tekiyo31") = ""
                addRow("Tekiyo32") = ""
                addRow("Tekiyo33") = ""

                reportDt.Rows.Add(addRow)
            End If


        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return reportDt
    End Function

    ''' <summary>
    ''' 帳票テーブル作成
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <remarks></remarks>
    Private Function MakeConstFooterData(ByVal dt As DataTable) As DataTable
        Dim reportDt As New DataTable("SP_BOTTOMS")

        Try

            reportDt.Columns.Add("Line1", GetType(String))
            reportDt.Columns.Add("Line2", GetType(String))
            reportDt.Columns.Add("Line3", GetType(String))
            reportDt.Columns.Add("Line4", GetType(String))
            reportDt.Columns.Add("Line5", GetType(String))
            reportDt.Columns.Add("Line6", GetType(String))
            reportDt.Columns.Add("SentakuJoken1", GetType(String))
            reportDt.Columns.Add("SentakuJoken2", GetType(String))
            reportDt.Columns.Add("SentakuJoken3", GetType(String))

            Dim reportRow As DataRow = reportDt.NewRow

            ' The text is split on '|' and the first six parts fill Line1 to Line6; for example,
            ' 'a|b|c|d|e|f' fills all six. Because str(5) is read unconditionally, the text needs
            ' at least five '|' separators. Fewer give an IndexOutOfRangeException, and parts
            ' after the sixth are dropped.
            Dim str As String() = Split(dt.Rows(0)("tanka_sanshutsu_mojiretsu").ToString(), "|")
            reportRow("Line1") = str(0)
            reportRow("Line2") = str(1)
            reportRow("Line3") = str(2)
            reportRow("Line4") = str(3)
            reportRow("Line5") = str(4)
            reportRow("Line6") = str(5)

            If Tortalix.Standard.CommonFunctions.IsNull(dt.Rows(0)("taiwa_sentaku_jyoken_meisyo")) = False Then
                ' '[@SP]' markers in the selection-condition text become spaces before the byte
                ' length is measured.
                Dim work As String = Replace(dt.Rows(0)("taiwa_sentaku_jyoken_meisyo"), "[@SP]", " ")

                ' A text of at most 180 Shift_JIS bytes, for example 90 full-width characters,
                ' goes whole into the middle line and leaves the other two blank.
                If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(work) <= 180 Then
                    reportRow("SentakuJoken1") = ""
                    reportRow("SentakuJoken2") = work
                    reportRow("SentakuJoken3") = ""

                Else
                    ' Longer text is split on ';', and each piece is written back with a ';' after
                    ' it, so the filled lines end in ';'.
                    Dim workArr As String() = Strings.Split(work, ";")

                    Dim joken() As String = {String.Empty, String.Empty, String.Empty}
                    Dim idx As Integer = 0

                    For ix As Integer = 0 To workArr.Length - 1
                        ' Pieces are packed greedily into at most three lines by Shift_JIS byte
                        ' count, where full-width characters count 2 bytes and ASCII 1. A line
                        ' holding 170 bytes cannot take a 10-byte piece and its ";" (181 > 180), so
                        ' that piece starts the next line.
                        If (System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(joken(idx)) + System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(workArr(ix) & ";")) > 180 Then
                            ' If a single piece is longer than 180 bytes, idx still advances even
                            ' when the current line is empty. That leaves the line blank and puts
                            ' the piece on the next line. Once idx passes 2, the remaining pieces
                            ' are dropped.
                            idx += 1
                            If idx > 2 Then Exit For
                        End If

                        joken(idx) &= workArr(ix) & ";"
                    Next

                    reportRow("SentakuJoken1") = joken(0)
                    reportRow("SentakuJoken2") = joken(1)
                    reportRow("SentakuJoken3") = joken(2)
                End If
            Else
                reportRow("SentakuJoken1") = ""
                reportRow("SentakuJoken2") = ""
                reportRow("SentakuJoken3") = ""
            End If

            reportDt.Rows.Add(reportRow)


        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return reportDt
    End Function

    ''' <summary>
    ''' 帳票テーブル作成(ヘッダー)
    ''' </summary>
    ''' <remarks></remarks>
    Private Function MakeReportDataHeader() As DataTable
        ' Builds the one-row SP_HEADERRIGHT table: font name, size 10 stored as the text '10', the
        ' page flag True, and the eight-space Adjust string.
        Dim reportDt As New DataTable("SP_HEADERRIGHT")

        Try
            reportDt.Columns.Add("font", GetType(String))
            reportDt.Columns.Add("fontSize", GetType(String))
            reportDt.Columns.Add("page", GetType(Boolean))
            reportDt.Columns.Add("Adjust", GetType(String))

            Dim reportRow As DataRow = reportDt.NewRow
            reportRow("font") = FontName
            reportRow("fontSize") = FontSize
            reportRow("page") = True
            reportRow("Adjust") = Adjust

            reportDt.Rows.Add(reportRow)

        Catch ex As DbException
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return reportDt
    End Function

    ''' <summary>
    ''' 帳票テーブル作成(フッター)
    ''' </summary>
    ''' <remarks></remarks>
    Private Function MakeReportDataFooterLeft(dt As DataTable) As DataTable
        Dim reportDt As New DataTable("SP_FOOTERLEFT")

        Try
            reportDt.Columns.Add("font", GetType(String))
            reportDt.Columns.Add("fontSize", GetType(String))
            reportDt.Columns.Add("tankaYmd", GetType(String))
            reportDt.Columns.Add("kakakuYmd", GetType(String))
            reportDt.Columns.Add("hiRitu", GetType(String))

            Dim reportRow As DataRow = reportDt.NewRow

            Dim setTankaYmd As String = String.Empty
            Dim setKakakuYmd As String = String.Empty

            ' A DBNull date gives an empty string from ToString, so a missing tan_tek_ymd leaves
            ' tankaYmd blank instead of failing CDate.
            If Not String.IsNullOrEmpty(dt.Rows(0)("tan_tek_ymd").ToString) Then
                setTankaYmd = CommonDocumentPrint.ChangeWareki(CDate(dt.Rows(0)("tan_tek_ymd")))
            End If

            If Not String.IsNullOrEmpty(dt.Rows(0)("tan_tek_ymd2").ToString) Then
                ' Only the first eight characters of ChangeWareki's result are kept for the price
                ' date. Substring(0, 8) throws if that result is shorter than eight characters.
                setKakakuYmd = CommonDocumentPrint.ChangeWareki(CDate(dt.Rows(0)("tan_tek_ymd2").ToString)).ToString().Substring(0, 8)
            End If

            reportRow("font") = FontName
            reportRow("fontSize") = FontSize
            reportRow("tankaYmd") = setTankaYmd
            reportRow("kakakuYmd") = setKakakuYmd
            ' The ratio column is always blank.
            reportRow("hiRitu") = ""

            reportDt.Rows.Add(reportRow)

        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return reportDt
    End Function

    ''' <summary>
    ''' 労務割増 コード設定
    ''' </summary>
    Private Function SetLaborChargeIncrease(ByVal value As Decimal) As String
        Dim workStr As String = String.Empty

        ' Matches the exact Decimal factor. For example, 1.25 gives '時間外割増(1.25)', while any other
        ' value, such as 1.10, returns the empty string set above.
        Select Case value
            Case 1D
                workStr = "昼間"
            Case 1.06D
                workStr = "時間制限有(1.06)"
            Case 1.14D
                workStr = "時間制限有(1.14)"
            Case 1.25D
                workStr = "時間外割増(1.25)"
            Case 1.5D
                workStr = "夜間割増(1.50)"
        End Select

        Return workStr

    End Function

    ''' <summary>
    ''' ヘッダー項目取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetBreakDownHeaderData() As DataTable
        Dim dt As DataTable = Nothing
        ' Keys the header entity on the four constructor values. The Using block disposes the
        ' operator even when the query throws, after the exception has been logged.
        Dim _entity As New KjSekouchiwakeEditEntity

        Using _dop As New DocumentPrintDataOperator("local")
            Try
                _entity.WorkKbn = _estimateDivision
                _entity.TypeNbr = _estimateType
                _entity.KoujiNbr = _constructionNumber
                _entity.UchiwakeId = _breakdownId
                dt = _dop.GetConstructionBreakdownData(_entity)
            Catch ex As Exception
                ' ログ出力
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return dt
    End Function

    ''' <summary>
    ''' 明細項目取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetBreakDownDetailData() As DataTable
        Dim dt As DataTable = Nothing
        ' Uses the same four keys as the header query, so the detail rows belong to the same
        ' breakdown as the header row.
        Dim _entity As New KjSekouchiwakeDEditEntity

        Using _dop As New DocumentPrintDataOperator("local")
            Try
                _entity.WorkKbn = _estimateDivision
                _entity.TypeNbr = _estimateType
                _entity.KoujiNbr = _constructionNumber
                _entity.UchiwakeId = _breakdownId
                dt = _dop.GetBreakDownDetailData(_entity)
            Catch ex As Exception
                ' ログ出力
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return dt
    End Function

    ''' <summary>
    ''' 発注機関名取得
    ''' </summary>
    ''' <param name="CodeKey">コード値</param>
    ''' <param name="EffectiveDate">有効日</param>
    ''' <remarks></remarks>
    Private Function GetOrderingAgency(ByVal CodeKey As String, ByVal EffectiveDate As String) As String
        Dim workStr As String = String.Empty
        Dim _entity As New CodeDataEntity

        Using _dop As New CodeDataMasterDataOperator("local")
            Try
                ' Reads the code master under a fixed code id with the given code and effective
                ' date. It returns name1 from the first row, or an empty string when nothing
                ' matches.
                _entity.CodeId = "ZZA01009"
                _entity.CodeKey = CodeKey
                _entity.EffectiveDate = EffectiveDate
                Dim datatable = _dop.GetCodeDataMasterData(_entity)

                If datatable IsNot Nothing AndAlso datatable.Rows.Count > 0 Then
                    workStr = datatable.Rows(0)("name1").ToString()
                End If
            Catch ex As Exception
                ' ログ出力
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return workStr

    End Function

    ''' <summary>
    ''' エリア区分名取得
    ''' </summary>
    ''' <param name="prefecturesCode">都道府県コード</param>
    ''' <param name="effectiveDate">有効日</param>
    ''' <param name="areaCode">エリアコード</param>
    Private Function GetAreaName(ByVal prefecturesCode As String, ByVal effectiveDate As String, ByVal areaCode As String) As String
        Dim workStr As String = String.Empty

        Using operators As New AreaMasterDataOperator("local")
            Try
                ' The lookup uses EvdadexEnvironment.BasePrefecturesCode directly, which is the
                ' same value the only caller passes as prefecturesCode. It returns area_name from
                ' the first row, or '' when no row matches.
                Dim dt As DataTable = operators.GetAreaMasterData(EvdadexEnvironment.BasePrefecturesCode, effectiveDate, areaCode, "", "")

                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    workStr = dt.Rows(0)("area_name").ToString()
                End If
            Catch ex As Exception
                ' ログ出力
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return workStr
    End Function

    ''' <summary>
    ''' 単位名取得
    ''' </summary>
    ''' <param name="CodeKey">コード値</param>
    ''' <param name="EffectiveDate">有効日</param>
    ''' <remarks></remarks>
    Private Function GetUnitName(ByVal CodeKey As String, ByVal EffectiveDate As String) As String
        Dim workStr As String = String.Empty
        Dim _entity As New CodeDataEntity

        Using _dop As New CodeDataMasterDataOperator("local")
            Try
                ' Same pattern as GetOrderingAgency but under a different fixed code id.
                ' MakeConstHeadData appends '当たり' to the result.
                _entity.CodeId = "ZZA01004"
                _entity.CodeKey = CodeKey
                _entity.EffectiveDate = EffectiveDate
                Dim datatable = _dop.GetCodeDataMasterData(_entity)

                If datatable IsNot Nothing AndAlso datatable.Rows.Count > 0 Then
                    workStr = datatable.Rows(0)("name1").ToString()
                End If
            Catch ex As Exception
                ' ログ出力
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return workStr

    End Function

    ''' <summary>
    ''' 汎用マスタ一覧取得
    ''' </summary>
    ''' <param name="dop">汎用マスタDEO</param>
    ''' <param name="codeId">コードID</param>
    ''' <param name="codeKey">コード値</param>
    ''' <returns>データテーブル</returns>
    ''' <remarks></remarks>
    Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator,
                                           codeId As String,
                                           Optional ByVal codeKey As String = Nothing) As DataTable
        ' Uses the operator the caller owns and does not dispose it; the caller's Using block does
        ' that.
        Dim dt As DataTable = Nothing
        Dim _entity As New CodeDataEntity
        _entity.CodeId = codeId

        ' CodeKey is set only for a non-empty key, so Nothing or '' leaves the entity's CodeKey at
        ' its default, and only the code id is supplied.
        If Not String.IsNullOrEmpty(codeKey) Then
            _entity.CodeKey = codeKey
        End If

        Try
            dt = dop.GetCodeDataMasterData(_entity)
        Catch ex As Exception
            ' ログ出力
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return dt
    End Function

#Region "IDisposable Support"

    ''' <summary>
    ''' リソースを解放する
    ''' </summary>
    ''' <param name="disposing">True:開放/False:解放しない</param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Records the disposed state on every call. The reportData DataSet is disposed by
        ' ReportPrint, not here.
        If (Not Me.disposedValue) Then
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' 多重呼び出しを検出するために使用されます。
    ''' </summary>
    Private disposedValue As Boolean

    ''' <summary>
    ''' リソースの破棄
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
    End Sub
#End Region

End Class
End Namespace
