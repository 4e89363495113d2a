' These helpers support printing construction estimate reports. They fetch user-master,
' construction, detail and breakdown data through data operators, and append the one-row footer
' tables to report DataTables. They also choose template and output paths per report kind,
' zero-fill and select the cost accumulation tables, and format numbers and labels for the sheets.
' State is shared through _baseParameter, reportData and two parallel sets of accumulators (suffix
' 1 and 2). SetHashTable must fill those accumulators before ChangeUseTables hands them out. For
' output, SetReportPath resolves the template and target file before MakeExcelReport reads the
' template's Config sheet and writes the DataSet.
Imports System.ComponentModel
Imports System.Globalization
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Services
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.Common.FlexParts
Imports Evdadex.Common.User
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports Evdadex.DocumentPrint.Definition

Imports CommonFunctions = Tortalix.Standard.CommonFunctions
Imports Constants = Tortalix.Standard.Constants
Imports Conversions = Tortalix.Standard.Conversions
Imports Utilities = Tortalix.Standard.Utilities
Imports Evdadex.Common.Utilities

Imports OriginalConstants = Evdadex.Common.Common.Constants
Imports OriginalFunctions = Evdadex.Operation.OriginalFunctions
Imports DocumentPrintConst = Evdadex.DocumentPrint.Definition.DocumentPrintDefinition

Namespace Utility
Partial Public Class PrintConstructionEstimate
    Implements IDisposable

#Region " メンバー宣言 "

    ''' <summary>
    ''' Class-level default for multi-sheet output; MakeExcelReport declares a parameter with the
    ''' same name, which hides this constant inside that method.
    ''' </summary>
    Private Const MultiOutput As Boolean = False

    ''' <summary>
    ''' Sheet in each template workbook that OutputReport.ReadConfig reads before any data is
    ''' written.
    ''' </summary>
    Private Const ConfigSheetName As String = "Config"

#End Region

#Region " 【03】ユーザーマスタ情報取得処理 "

    ''' <summary>
    ''' ユーザーマスタテーブルから必要なデータを取得する
    ''' </summary>
    ''' <returns>取得データ[DataTable]</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetUserMasterData() As DataTable

        Dim rDt As DataTable = Nothing

        ' The inner Catch only rethrows, so the error is logged once, by the outer Catch, after
        ' Using has already disposed the operator.
        Try
            'データオペレータインスタンス化
            Using dop As New DocumentPrintDataOperator("local")

                Try
                    'テーブルからデータ取得するメソッドを呼び出す
                    rDt = dop.GetUserMasterData(_baseParameter)
                Catch ex As Exception
                    Throw
                End Try
            End Using
        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try

        Return rDt

    End Function

#End Region

#Region " 【05】帳票出力用データの整形"
    ''' <summary>
    ''' Adds five string columns to the caller's table and appends exactly one row, so it can run
    ''' only once per table; a second call fails in Columns.Add on the duplicate names. Failures are
    ''' logged and rethrown, so the method returns True whenever it returns at all.
    ''' </summary>
    Private Function MakeReportDataFooterLeft(ByRef data As DataTable, entHeader As DocumentPrintEntity) As Boolean
        Try
            data.Columns.Add("font", GetType(String))
            data.Columns.Add("fontSize", GetType(String))

            data.Columns.Add("tankaYmd", GetType(String))
            data.Columns.Add("kakakuYmd", GetType(String))
            data.Columns.Add("hiRitu", GetType(String))

            Dim dtRow As DataRow = data.NewRow

            Dim _tankaYmd As String = String.Empty
            Dim _kakakuYmd As String = String.Empty
            Dim _hiRitu As String = String.Empty


            ' An empty TanTekYmd leaves tankaYmd blank; a non-date value makes CDate throw, which
            ' reaches the Catch below.
            If entHeader.TanTekYmd.ToString IsNot Nothing AndAlso entHeader.TanTekYmd.ToString <> String.Empty Then
                _tankaYmd = CommonDocumentPrint.ChangeWareki(CDate(entHeader.TanTekYmd.ToString))
            End If
            ' The price-date and ratio cells are filled only for ReportCategory 1 or 3; every
            ' other category prints them blank.
            If _baseParameter.ReportCategory = 1 OrElse _baseParameter.ReportCategory = 3 Then
                If entHeader.PricePublications.ToString IsNot Nothing AndAlso entHeader.PricePublications.ToString <> String.Empty Then
                    ' Keeps the first eight characters of the era-style date string; a shorter
                    ' result would make Substring throw.
                    _kakakuYmd = CommonDocumentPrint.ChangeWareki(CDate(entHeader.PricePublications.ToString)).ToString.Substring(0, 8)
                End If
            End If
            If _baseParameter.ReportCategory = 1 OrElse _baseParameter.ReportCategory = 3 Then
                ' A ratio of 1 or less prints blank, while 1.05 becomes the text "1.05".
                If _baseParameter.TankaHiritsu > 1 Then
                    _hiRitu = CStr(_baseParameter.TankaHiritsu)
                End If

            End If
            ' FontName and FontSize are class members, so every footer table carries the same font
            ' settings.
            dtRow("font") = FontName
            dtRow("fontSize") = FontSize

            dtRow("tankaYmd") = _tankaYmd
            dtRow("kakakuYmd") = _kakakuYmd
            dtRow("hiRitu") = _hiRitu

            data.Rows.Add(dtRow)


        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Builds the right footer as one row holding the font settings, a False page flag and the
    ''' trader name. Unlike the left footer, a failure here is logged and reported by returning
    ''' False instead of being rethrown, so callers must check the result.
    ''' </summary>
    Private Function MakeReportDataFooterRight(ByRef data As DataTable) As Boolean
        Try
            data.Columns.Add("font", GetType(String))
            data.Columns.Add("fontSize", GetType(String))

            data.Columns.Add("page", GetType(Boolean))

            data.Columns.Add("Tekiyo", GetType(String))
            Dim dtRow As DataRow = data.NewRow

            dtRow("font") = FontName
            dtRow("fontSize") = FontSize

            dtRow("page") = False

            dtRow("Tekiyo") = _baseParameter.TraderName

            data.Rows.Add(dtRow)


        Catch ex As Exception
            Logger.WriteError(ex)
            Return False
        End Try

        Return True

    End Function
#End Region

#Region " 【07】帳票出力処理 "

    ''' <summary>
    ''' 帳票作成処理
    ''' </summary>
    ''' <param name="reportData">出力対象データテーブル</param>
    ''' <param name="templateFileName">雛形フォーマットファイル</param>
    ''' <param name="outputFileName">出力ファイル名</param>
    ''' <param name="MultiOutput"></param>
    ''' <remarks></remarks>
    Private Sub MakeExcelReport(reportData As DataSet, templateFileName As String, outputFileName As String, MultiOutput As Boolean)

        '変数宣言
        Dim sortKey As New ArrayList
        ' ReadConfig runs outside the Try, so a failure while loading the template's Config sheet
        ' propagates without being logged here; sortKey is passed empty.
        Dim Report As New OutputReport

        'xlsファイルから読み込み対象シート名
        Report.ReadConfig(templateFileName, ConfigSheetName)

        Try
            Report.MultiExecuteWrite(reportData, outputFileName, templateFileName, sortKey, MultiOutput)
        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try
    End Sub
#End Region
#Region " 【08】帳票出力パス情報取得処理 "

    ''' <summary>
    ''' 帳票出力用のパス、ファイル名を取得する
    ''' </summary>
    ''' <returns>取得データ[DataTable]</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetReportPath() As DataTable

        ' Reads the code-master list for the fixed keys "ZZA03002" and "02". SetReportPath only
        ' checks that rows came back and never reads their contents.
        Dim rDt As DataTable = Nothing

        Try
            'データオペレータインスタンス化
            Using dop As New CodeDataMasterDataOperator("local")

                'テーブルからデータ取得するメソッドを呼び出す
                rDt = GetCodeMasterDataList(dop, "ZZA03002", "02")
            End Using
        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try

        Return rDt

    End Function

    ''' <summary>
    ''' レポートパスの設定
    ''' </summary>
    ''' <param name="inputfile">入力ファイル名</param>
    ''' <param name="outputfile">出力ファイル名</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String, ByVal kbn As Integer)

        ' Resolves the template and output paths for report kind kbn (1 to 4) and writes them back
        ' through the ByRef arguments.
        Try

            Dim templateName As String = String.Empty 'ファイル名
            ' The file name starts with the construction number, an underscore and today's date
            ' with its slashes removed; the report title from the Select Case is appended below.
            Dim outputName As String = _baseParameter.ConstructionNumber + "_" + Replace(CStr(Today), "/", "")
            Dim dtReportPath As DataTable = GetReportPath()
            ' When the path lookup returns no rows, inputfile and outputfile keep whatever values
            ' the caller passed in.
            If dtReportPath IsNot Nothing AndAlso dtReportPath.Rows.Count > 0 Then
                ' A kbn outside 1 to 4 leaves templateName empty, yet both paths are still built
                ' from it.
                Select Case kbn
                    Case 1
                        outputName &= "工事見積書"
                        templateName = "E0001_ReportTemplate.xlsx"

                    Case 2
                        ' With OutputTekiyo set, kind 2 uses D0012 and kind 3 uses D0013 (titles
                        ' marked 摘要なし); otherwise D0010 and D0011 are used.
                        If _baseParameter.OutputTekiyo = True Then
                            outputName &= "工事内訳書(摘要なし)"
                            templateName = "D0012_ReportTemplate.xlsx"
                        Else
                            outputName &= "工事内訳書"
                            templateName = "D0010_ReportTemplate.xlsx"
                        End If

                    Case 3
                        If _baseParameter.OutputTekiyo = True Then
                            outputName &= "工事内訳書(共通仮設費_摘要なし)"
                            templateName = "D0013_ReportTemplate.xlsx"
                        Else
                            outputName &= "工事内訳書（共通仮設費）"
                            templateName = "D0011_ReportTemplate.xlsx"
                        End If
                    Case 4
                        outputName &= "経費算定根拠"
                        templateName = "E0011_ReportTemplate.xlsx"
                    Case Else
                End Select
                ' MakeReportTemplatePath and MakeOutputReportDirectory are given only the file
                ' name and the construction number; the folder layout is decided there.
                inputfile = MakeReportTemplatePath(templateName)
                outputfile = MakeOutputReportDirectory(_baseParameter.ConstructionNumber, outputName)

            End If

        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try

    End Sub

#End Region

#Region " 【09】前処理 "

    ''' <summary>
    ''' 工事内訳書‐工事原価退避用HashTableクリア処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetHashTable()
        ' Seeds all eight accumulators with zero. The calculation set keys its direct costs as "D"
        ' plus the CalcKeihi key, while the report set uses the Keihi keys unchanged. Any
        ' exception, such as a duplicate key from Hashtable.Add when the tables are already
        ' filled, is only logged. The method then returns normally with the remaining tables
        ' unfilled.
        Try
            '経費計算の項目名を取得
            For Each _key As String In _calckeihiList.CalcKeihi.Keys
                _directConstructionCosts1.Add("D" & _key, 0)
            Next _key
            For Each _key As String In _calckeihiList.CalcKeihi.Keys
                _directConstructionCosts2.Add("D" & _key, 0)
            Next _key

            For Each _himoku As KeyValuePair(Of String, String) In _himokuList.n
                For Each _key As String In _calckeihiList.CalcKeihi.Keys
                    ' The nested loops write a zero into every pairing of an entry key from
                    ' _himokuList.n with an expense key, giving a full grid for later additions.
                    _commonTemporaryConstruction1(_himoku.Key, _key) = 0
                Next _key
            Next _himoku

            For Each _himoku As KeyValuePair(Of String, String) In _himokuList.n
                For Each _key As String In _calckeihiList.CalcKeihi.Keys
                    _commonTemporaryConstruction2(_himoku.Key, _key) = 0
                Next _key
            Next _himoku

            '経費計算の項目名を取得
            For Each _key As String In _keihiList.Keihi.Keys
                ' The report-side tables take the Keihi keys, which may differ from the CalcKeihi
                ' keys used above.
                _reportDirectConstructionCosts1.Add(_key, 0)
            Next _key
            For Each _key As String In _keihiList.Keihi.Keys
                _reportDirectConstructionCosts2.Add(_key, 0)
            Next _key

            For Each _himoku As KeyValuePair(Of String, String) In _himokuList.n
                For Each _key As String In _keihiList.Keihi.Keys
                    _reportCommonTemporaryConstruction1(_himoku.Key, _key) = 0
                Next _key
            Next _himoku

            For Each _himoku As KeyValuePair(Of String, String) In _himokuList.n
                For Each _key As String In _keihiList.Keihi.Keys
                    _reportCommonTemporaryConstruction2(_himoku.Key, _key) = 0
                Next _key
            Next _himoku


        Catch ex As Exception
            Logger.WriteError(ex)
        End Try

    End Sub
#End Region

#Region " 【12】工事データ取得処理 "

    ''' <summary>
    ''' 工事データを取得し、返す
    ''' </summary>
    ''' <returns>取得データ[DataTable]</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetconstructionData() As DataTable

        ' Returning from inside Using disposes the operator before the caller receives the table.
        Dim rDt As DataTable = Nothing

        '工事データオペレータインスタンス化
        Using dop As New DocumentPrintDataOperator("local")

            ' Failures are logged and rethrown, so a Nothing result can only come from the
            ' operator itself.
            Try
                'テーブルからデータ取得するメソッドを呼び出す
                rDt = dop.GetConstructionData(_baseParameter)
                Return rDt
                'エラーハンドリング
            Catch ex As Exception
                WriteError(ex)
                Throw
            End Try
        End Using

    End Function

    ''' <summary>
    ''' 工事明細データを取得し、返す
    ''' </summary>
    ''' <returns>取得データ[DataTable]</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetDetailData() As DataTable

        Dim rDt As DataTable = Nothing

        '工事データオペレータインスタンス化
        Using dop As New DocumentPrintDataOperator("local")

            Try
                'テーブルからデータ取得するメソッドを呼び出す
                rDt = dop.GetDetailData(_baseParameter)
                Return rDt
            Catch ex As Exception
                WriteError(ex)
                Throw
            End Try
        End Using

    End Function

#End Region

#Region " 【15】選択工事内訳明細データ取得処理 "

    ''' <summary>
    ''' 工事内訳明細タイトルデータを取得し、返す
    ''' </summary>
    ''' <returns>取得データ[DataTable]</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetBreakdownTitleData(ByRef dop As DocumentPrintDataOperator) As DataTable

        ' The caller creates and owns the operator, so the title and detail reads can share one
        ' instance; neither method disposes or replaces it.
        Dim rDt As DataTable = Nothing

        Try
            'テーブルからデータ取得するメソッドを呼び出す
            rDt = dop.GetConstructionBreakdownTitleData(_baseParameter)

        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try

        Return rDt

    End Function
    ''' <summary>
    ''' 工事内訳明細の詳細データを取得し、返す
    ''' </summary>
    ''' <returns>取得データ[DataTable]</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetBreakdownDetailData(ByRef dop As DocumentPrintDataOperator) As DataTable

        ' Uses the same filter source as the title read (_baseParameter), so both tables describe
        ' the same construction breakdown.
        Dim rDt As DataTable = Nothing

        Try
            'テーブルからデータ取得するメソッドを呼び出す
            rDt = dop.GetConstructionBreakDownDetailData(_baseParameter)

        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try

        Return rDt

    End Function

#End Region

#Region " 差額文字列設定処理 "

    ''' <summary>
    ''' 項目(差額)の設定処理
    ''' </summary>
    ''' <param name="changeItem">差額を設定する項目名</param>
    ''' <remarks>
    ''' </remarks>
    Private Function SetChangeItem(ByVal changeItem As String) As String
        ' For an initial report (FirstOrChange = 1) the label is suppressed and an empty string is
        ' returned; otherwise changeItem comes back unchanged.
        Dim retText As String = String.Empty

        Try
            If _baseParameter.FirstOrChange = 1 Then
                retText = ""
            Else
                retText = changeItem
            End If
        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try
        Return retText

    End Function
#End Region

#Region " 変動工事原価テーブル用、固定工事原価テーブル用使用テーブル用テーブル切り替え処理 "

    ''' <summary>
    ''' 並べ替え処理
    ''' </summary>
    ''' <param name="directConstructionCosts">工事原価テーブル[ByRef]</param>
    ''' <param name="commonTemporaryConstruction">工事原価テーブル[ByRef]</param>
    ''' <param name="changeTable">入れ替えフラグ[ByVal]</param>
    ''' <param name="reportDirectConstructionCosts"></param>
    ''' <param name="reportCommonTemporaryConstruction"></param>
    ''' <remarks></remarks>
    Private Sub ChangeUseTables(ByRef directConstructionCosts As Hashtable, _
                                ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), _
                                ByVal changeTable As Integer, _
                                Optional ByRef reportDirectConstructionCosts As Hashtable = Nothing, _
                                Optional ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal) = Nothing)

        ' Points the ByRef arguments at one of the two report accumulator sets. With changeTable 0
        ' the set follows FirstOrChange (1 selects set 1, anything else set 2); 1 and 2 force that
        ' set; any other value leaves the arguments as passed. Both argument pairs receive
        ' references to the same _report* objects, so writes through either pair land in the same
        ' tables.
        Try
            If changeTable = 0 Then
                If _baseParameter.FirstOrChange = 1 Then
                    directConstructionCosts = _reportDirectConstructionCosts1
                    commonTemporaryConstruction = _reportCommonTemporaryConstruction1

                    reportDirectConstructionCosts = _reportDirectConstructionCosts1
                    reportCommonTemporaryConstruction = _reportCommonTemporaryConstruction1

                Else
                    directConstructionCosts = _reportDirectConstructionCosts2
                    commonTemporaryConstruction = _reportCommonTemporaryConstruction2

                    reportDirectConstructionCosts = _reportDirectConstructionCosts2
                    reportCommonTemporaryConstruction = _reportCommonTemporaryConstruction2

                End If
            ElseIf changeTable = 1 Then
                directConstructionCosts = _reportDirectConstructionCosts1
                commonTemporaryConstruction = _reportCommonTemporaryConstruction1
                reportDirectConstructionCosts = _reportDirectConstructionCosts1
                reportCommonTemporaryConstruction = _reportCommonTemporaryConstruction1

            ElseIf changeTable = 2 Then
                directConstructionCosts = _reportDirectConstructionCosts2
                commonTemporaryConstruction = _reportCommonTemporaryConstruction2
                reportDirectConstructionCosts = _reportDirectConstructionCosts2
                reportCommonTemporaryConstruction = _reportCommonTemporaryConstruction2
            End If

        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try

    End Sub
#End Region

#Region " 当初又は第○回変更パラメータ文字列設定処理 "

    ''' <summary>
    ''' 当初又は第○回変更パラメータ文字列設定処理
    ''' </summary>
    ''' <returns>対象文字列(String)</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function SetFirstOrChange() As String
        ' Builds the heading suffix shown on each report.
        Dim retText As String = String.Empty
        Try
            If _baseParameter.FirstOrChange = 1 Then
                retText = "(当 初)"
            Else
                ' StrConv Wide turns the change number into full-width digits, so NumberOfChange 2
                ' gives "(第２回変更)".
                retText = "(" & String.Format("第{0}回変更", StrConv(CStr(_baseParameter.NumberOfChange), VbStrConv.Wide, 0)) & ")"
            End If
        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try
        Return retText

    End Function
#End Region

#Region " 空白or0表示処理 "

    ''' <summary>
    ''' 数量等の空白or0表示処理
    ''' </summary>
    ''' <param name="inputValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetBlankOrZero(ByVal inputValue As Decimal, ByVal identityIdCd As String) As String
        ' Quantities of 0 and 1 both print as "0" when identityIdCd is "4" and as "1.0" for any
        ' other code. Any other value is converted implicitly, so 2.5 gives "2.5".
        Dim retText As String = String.Empty
        Try
            If inputValue = 0 Or inputValue = 1 Then
                If identityIdCd = "4" Then
                    retText = "0"
                Else
                    retText = "1.0"
                End If
            Else
                retText = inputValue
            End If
        Catch ex As Exception
            WriteError(ex)
            Throw
        End Try
        Return retText

    End Function
#End Region

#Region " テーブル名のセット "

    ''' <summary>テーブル名のセットを実施する</summary>
    ''' <param name="Category">対象帳票データカテゴリー</param>
    ''' <remarks></remarks>
    Private Function SetTableName(ByVal Category As Integer) As String

        'テーブル名退避用変数、テーブル名元称退避用、変更テーブル名
        Dim TableName As String = String.Empty
        ' Category picks the suffix (1 _HEADER, 2 _DETAILS, 3 _HEADERRIGHT, 4 _FOOTERRIGHT, 5
        ' _FOOTERLEFT). ChangeTableOfCommon picks the prefix (0 M, 1 KU, 2 KK), so Category 2 with
        ' value 1 gives "KU_DETAILS". An unknown category yields an empty name; an unknown switch
        ' value leaves the prefix empty, for example "_HEADER".
        Dim BaseTableName As String = String.Empty
        Dim ChangeTableName As String = String.Empty

        'データカテゴリーにより、基本テーブル名取得
        Select Case Category

            Case 1
                BaseTableName = "{0}_HEADER"
            Case 2
                BaseTableName = "{0}_DETAILS"
            Case 3
                BaseTableName = "{0}_HEADERRIGHT"
            Case 4
                BaseTableName = "{0}_FOOTERRIGHT"
            Case 5
                BaseTableName = "{0}_FOOTERLEFT"
            Case Else

        End Select

        'テーブル切換パラメータにより、基本テーブル名に置換・要素削除
        Select Case _baseParameter.ChangeTableOfCommon
            Case 0
                ChangeTableName = "M"
            Case 1
                ChangeTableName = "KU"
            Case 2
                ChangeTableName = "KK"
            Case Else
        End Select

        '書式文字を置換
        TableName = String.Format(BaseTableName, ChangeTableName)

        '参照したテーブル名の要素を削除  
        For i As Integer = 0 To reportData.Tables.Count - 1
            ' Drops any existing table with that name from reportData, so the caller can add a
            ' fresh one under it; the loop exits right after the removal, so it never indexes past
            ' the shrunken collection.
            If reportData.Tables(i).TableName = TableName Then
                reportData.Tables.Remove(TableName)
                Exit For
            End If
        Next

        '変更テーブル名の返却
        Return TableName

    End Function

#End Region

#Region " USING関数 "

    ''' <summary>
    ''' Formats Number into a fixed-width field of DspDigit characters. AllDigit minus DecDigit is
    ''' the allowed integer width, and DecDigit is the number of decimals kept. EditType flags: "0"
    ''' zero-fills, "," inserts thousands commas, "\" prefixes a yen sign, "." shows the point, "+"
    ''' prints a plus on non-negatives, and "L" suppresses left padding. Example: USNG(7, 2, 9, ".",
    ''' -12.5) gives "   -12.50".
    ''' </summary>
    Public Function USNG(ByVal AllDigit As Integer, ByVal DecDigit As Integer, ByVal DspDigit As Integer, ByVal EditType As String, ByVal Number As Decimal) As String

        ''================================
        '' AllDigit DecDigit  DspDigit 
        ''================================
        ''変数宣言
        Dim rtn As String
        Dim BufIntg As String = ""
        Dim BufDec As String = ""
        Dim BufPre As String = ""
        Dim BufLen As Integer
        Dim bufPoint As Integer
        Dim bufNum As String
        Dim EditZeroIn As Boolean
        Dim EditComma As Boolean
        Dim EditYen As Boolean
        Dim EditPoint As Boolean
        Dim I As Integer
        Dim J As Integer
        Dim BufEdt As String
        Dim BufBlank As String
        Dim BufAns As String
        EditZeroIn = (0 <> InStr(EditType, "0")) '0-->zero_in
        EditComma = (0 <> InStr(EditType, ",")) ',-->COMMA
        EditYen = (0 <> InStr(EditType, "\")) '\ -->yen
        EditPoint = (0 <> InStr(EditType, ".")) '.  -->point
        '=== 符号チェック
        InStr(1, EditType, "L", CompareMethod.Text)  'L  -->left
        BufLen = AllDigit - DecDigit                                    '整数部の桁数
        bufNum = Trim(CStr(Number))                                     '対象数値
        ' A minus sign is stripped here and re-applied after comma editing, so commas are counted
        ' on the absolute value.
        If InStr(bufNum, "-") <> 0 Then                                         '編集符号
            BufPre = "-"
            bufNum = Mid(bufNum, 2, Len(bufNum) - 1)                   '    '負の絶対値
        ElseIf InStr(EditType, "+") <> 0 Then
            BufPre = "+"
        End If
        '=== 整数部、小数部の抽出
        bufPoint = InStr(bufNum, ".")                               'ポイント位置
        ' Splits on the point; CStr of -12.5 after stripping gives "12.5", so BufIntg is "12" and
        ' BufDec is "5".
        If bufPoint > 0 Then
            BufDec = Mid(bufNum, bufPoint + 1, Len(bufNum) - bufPoint)   '小数部
            BufIntg = Left(bufNum, bufPoint - 1)                               '整数部
        ElseIf bufPoint = 0 Then
            BufIntg = bufNum                                            '整数部
            bufPoint = Len(bufNum)
        End If

        '=== 編集
        If Len(BufIntg) > BufLen Then
            BufEdt = New String("*"c, DspDigit)
            GoTo USNG_END
        Else
            '=== 小数部
            If DecDigit > 0 Then
                ' Pads or cuts the decimals to exactly DecDigit places, so "5" with two places
                ' becomes "50" and "123" becomes "12".
                BufDec = Left(BufDec & New String("0"c, DecDigit), DecDigit)
            Else
                BufDec = ""
            End If
            '=== 整数部
            If EditZeroIn Then
                ' Zero-fills to the full integer width, so "12" with width 5 becomes "00012"; the
                ' overflow check above keeps the pad count from going negative.
                BufIntg = Right(New String("0"c, BufLen - Len(BufIntg)) & BufIntg, BufLen)
            End If
            If EditPoint Then
                BufDec = "." & BufDec
            End If
            '=== カンマ編集付加
            J = 0
            ' The digits are right-aligned in a 22-character buffer and copied right to left into
            ' BufBlank, skipping one slot before every third digit. For 1234567 with width 9 this
            ' yields "1 234 567"; INSPECT then turns the gaps into commas, giving "1,234,567".
            If EditComma Then
                BufBlank = New String(" "c, 22)
                BufIntg = Right(New String(" "c, 22) & BufIntg, 22)
                For I = 0 To BufLen
                    If I Mod 3 = 0 Then                                   '３桁毎にカンマ挿入
                        J = J + 1
                    End If
                    Mid$(BufBlank, 22 - J, 1) = Mid(BufIntg, 22 - I, 1)
                    J = J + 1
                Next
                BufIntg = Right(Trim(BufBlank), Len(Trim(BufBlank)))
                Call INSPECT(BufIntg, " ", ",")
            End If
            ' The sign goes in front of the comma-edited digits, and the yen sign is added in
            ' front of that, giving for example "\-1,234".
            If BufPre = "-" Then                                            '「編集符号＋前置符号」
                BufIntg = BufPre & BufIntg
            ElseIf BufPre = "+" Then
                BufIntg = BufPre & BufIntg
            End If
            If EditYen Then                                     '「前置符号＋編集符号（＼）」
                BufIntg = "\" & BufIntg
            End If
            '=== 整数部＋小数部の結合
            BufAns = BufIntg & BufDec

            '長さのチェック
            If Len(BufAns) > DspDigit Then
                BufEdt = New String("*"c, DspDigit)
            ElseIf (Len(BufAns) <> DspDigit) AndAlso (InStr(1, EditType, "L", CompareMethod.Text) = 0) Then
                'L があれば左づめ
                BufEdt = New String(" "c, DspDigit - Len(BufAns)) & BufAns
            Else
                BufEdt = BufAns
            End If
        End If

USNG_END:

        rtn = BufEdt

        Return rtn

    End Function

    ''' <summary>
    ''' 消費税計算関数
    ''' </summary>
    ''' <param name="entHeader"></param>
    ''' <param name="KGENC"></param>
    ''' <param name="Keihi"></param>
    ''' <param name="Hosyo"></param>
    ''' <param name="KeihiC"></param>
    ''' <param name="KOUZI"></param>
    ''' <param name="koujikakaku"></param>
    ''' <param name="CostIkkatu"></param>
    ''' <remarks></remarks>
    Public Sub Syokeihikeisan(ByVal entHeader As DocumentPrintEntity, ByVal KGENC As Decimal, ByVal Keihi As Decimal, ByVal Hosyo As Decimal,
        ByRef KeihiC As Decimal, ByRef KOUZI As Decimal, Optional ByVal koujikakaku As Decimal = 0, Optional ByVal CostIkkatu As Decimal = 0)

        ' Produces the total (KOUZI) and the expense amount (KeihiC) through ByRef parameters, and
        ' in both branches KeihiC is KOUZI minus Hosyo, KGENC and CostIkkatu. Example: koujikakaku
        ' 1,000,000, KGENC 700,000, Hosyo 50,000 and CostIkkatu 0 leave 250,000 above zero. That
        ' takes the first branch, giving KOUZI 1,000,000 and KeihiC 250,000.
        Try
            Dim KeihiTotal As Decimal = 0
            '工事価格の取得
            If koujikakaku <> 0 AndAlso IsNumeric(koujikakaku) Then
                koujikakaku = koujikakaku
            End If

            KeihiTotal = KGENC + Keihi + Hosyo + CostIkkatu

            ' With the default koujikakaku of 0 and non-negative parts, this test fails and the
            ' total is derived from the parts instead; Keihi is used only in that branch.
            If koujikakaku - KGENC - Hosyo - CostIkkatu > 0 Then
                KOUZI = koujikakaku
                KeihiC = KOUZI - Hosyo - KGENC - CostIkkatu
            Else
                ' For any WorkKubun other than 1, the Keihi part of the total is replaced by
                ' OriginalFunctions.TC applied to Keihi + Hosyo + CostIkkatu with argument -2,
                ' minus Hosyo.
                If entHeader.WorkKubun.ToString <> 1 Then
                    Dim KEIHITAISYOU As Decimal = OriginalFunctions.TC(Keihi + Hosyo + CostIkkatu, -2) - Hosyo
                    KeihiTotal = KGENC + KEIHITAISYOU + Hosyo + CostIkkatu
                End If

                ' OrderOrgan must parse as an integer, or CInt throws. Values above 10 scale the
                ' total by 1000, others by 10000, before it passes through TC and is scaled back.
                If CInt(entHeader.OrderOrgan.ToString) > 10 Then
                    KOUZI = OriginalFunctions.TC((KeihiTotal / 1000), 1) * 1000
                Else
                    KOUZI = OriginalFunctions.TC((KeihiTotal / 10000), 1) * 10000
                End If

                KeihiC = KOUZI - Hosyo - KGENC - CostIkkatu
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Computed as a ratio of natural logarithms; zero gives negative infinity and negative input
    ''' gives NaN, following Math.Log.
    ''' </summary>
    Public Function Log10(ByVal X As Double) As Double
        Log10 = Math.Log(X) / Math.Log(10)
    End Function

    ''' <summary>
    ''' Replaces each occurrence of Str1 in buf with Str2, rescanning from the start after every
    ''' change. When Str2 is empty or its first character is Chr(0), one character is removed at
    ''' each match instead. USNG uses it to turn the blanks left in its comma buffer into commas.
    ''' </summary>
    Public Sub INSPECT(ByRef buf As String, ByVal Str1 As String, ByVal Str2 As String)

        While InStr(buf, Str1) <> 0
            Dim intI As Integer = InStr(buf, Str1)
            If (Len(Str2) = 0) OrElse (Asc(Str2) = 0) Then
                buf = Left(buf, intI - 1) & Mid(buf, intI + 1, Len(buf) - intI)
            Else
                buf = Left(buf, intI - 1) & Str2 & Mid(buf, intI + Len(Str1), Len(buf) - (intI - Len(Str1) + 1))
            End If

        End While

    End Sub

#End Region

#Region " IDisposable Support "

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeated Dispose calls harmless; no resources are released in either
        ' branch.
        If Not Me.disposedValue Then
            If disposing Then
            End If

        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
    End Sub
#End Region

#Region " 内訳項目追加処理 "
    ''' <summary>
    ''' 内訳項目追加処理
    ''' </summary>
    ''' <param name="data"></param>
    ''' <param name="commonCode"></param>
    ''' <param name="combinationText"></param>
    ''' <param name="quantity">工事明細の数量</param>
    ''' <param name="breakdownTitleData">工事明細の項目</param>
    ''' <param name="breakdownDetailData">工事明細の項目に対する詳細データ</param>
    ''' <remarks></remarks>
    Private Sub AdditionSekoUchiawakeData(ByRef data As DataTable, _
                                          ByVal commonCode As String, _
                                          ByVal combinationText As String, _
                                          ByVal quantity As Double, _
                                          ByVal breakdownTitleData As DataTable, _
                                          ByVal breakdownDetailData As DataTable)

        ' Finds the breakdown title row matching commonCode and combinationText, then takes the
        ' detail rows that share the first match's uchiwake_id. For each detail row whose
        ' keihi_kbn is not matched by MatchingValues against the listed codes, one entry is added
        ' to data. Rows already in data with the same SyubetsuNbr, TaiwaKumiawase and KeihiKbn are
        ' skipped, so repeated calls do not duplicate entries.
        Try
            '最初に工事明細の項目から特定の項目を取得する
            Dim sql As String = String.Format("{0} = '{1}' And {2} = '{3}'", _
                                              "common_code", commonCode, "taiwa_kumiawase", combinationText)
            ' Only the first matching title row is used when several share the same code and
            ' combination.
            Dim findTitleRows() As DataRow = breakdownTitleData.Select(sql)
            If Not CommonFunctions.IsNull(findTitleRows) AndAlso findTitleRows.Count > 0 Then
                Dim findDetailSQL = String.Format("{0} = {1}", _
                                                  "uchiwake_id", Parse.ToInteger(findTitleRows(0)("uchiwake_id"), False))
                Dim findDetailRows() As DataRow = breakdownDetailData.Select(findDetailSQL)
                If Not CommonFunctions.IsNull(findDetailRows) AndAlso findDetailRows.Count > 0 Then
                    For Each findRow As DataRow In findDetailRows
                        Dim keihiKbn As String = Parse.ToString(findRow("keihi_kbn"), False).Trim
                        If Not CommonFunctions.MatchingValues(keihiKbn, "10000000", "10110000", "10000000") Then
                            '-- （仮）共仮設・計 直接計

                            '保存対象の明細に既に内訳データが存在し、
                            '処理対象の工事原価の直接原価の内訳が存在する場合、
                            '以下の処理を行わない。
                            Dim sqlExisting As String = String.Format( _
                              "{0} = '{1}' And {2} = '{3}'", _
                              "SyubetsuNbr", commonCode, "TaiwaKumiawase", combinationText)
                            Dim findExistingFlag As Boolean = False
                            ' The existing-row check runs against data for each detail row, so it
                            ' also sees entries added earlier in this same call.
                            Dim findExistingRows() As DataRow = data.Select(sqlExisting)
                            If Not CommonFunctions.IsNull(findExistingRows) AndAlso findExistingRows.Count > 0 Then
                                For Each findRowFromDetailData As DataRow In findExistingRows
                                    If keihiKbn = Parse.ToString(findRowFromDetailData("KeihiKbn"), False).Trim Then
                                        findExistingFlag = True
                                        Exit For
                                    End If
                                Next
                                ' Continue For moves on to the next detail row, leaving the
                                ' matching entry in data untouched.
                                If findExistingFlag Then Continue For
                            End If
                            ' EditSekouUchiwakeDetailData fills this entity from the quantity, the
                            ' title row and the detail row, and SetUchiwakeDetailData then appends
                            ' it to data.
                            Dim setDr As New ConstructionDetailEntity

                            '保存対象の明細に承認前データを結合する
                            Call EditSekouUchiwakeDetailData(quantity, findTitleRows(0), _
                                                   findRow, setDr, data)

                            'データセットへの追加
                            Call SetUchiwakeDetailData(setDr, data)

                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' Rethrown without logging, so the caller is responsible for recording the failure.
            Throw
        End Try

    End Sub
#End Region

End Class
End Namespace
