' Builds the print data for a construction estimate into a DataSet and turns it into Excel
' reports. A caller creates the class with either key values or a ready DocumentPrintEntity, then
' calls ReportPrint. ReportPrint settles the print parameters in _baseParameter and fills
' reportData through SelectPrintData, which adds the breakdown tables and the estimate title and
' detail tables. WritePrintData then first collects a template and output path pair for every
' report that the chosen category needs, stopping the whole batch if any output file is already
' open in an Excel window, and only after that generates and opens each file. The Hashtable and
' Dic3 fields marked Shared hold one copy for the whole process, so their contents are common to
' every instance.
Imports System.Runtime.InteropServices
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities.Parse
Imports Evdadex.Common
Imports Evdadex.Common.Database
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.Systems.Updater.Security
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports Tortalix.Standard.Utilities

Namespace Utility
Partial Public Class PrintConstructionEstimate
    Implements IDisposable
#Region "定数"
    Const ReportDataSetName As String = "REPORTDATASET"
#End Region

#Region "定義"
    ''' <summary>
    ''' The parameterless constructor is private, so callers must use one of the Friend
    ''' constructors, which chain to it with Me.New.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' The optional Integer parameters default to Nothing, which is 0 for Integer, so an omitted
    ''' Pfirstorchange is stored as the string "0" and an omitted expenseYear as 0.
    ''' </summary>
    Friend Sub New(estimateDivision As String, estimateType As String, constructinNbr As String, Optional documentId As String = Nothing, Optional expenseYear As Integer = Nothing, Optional Pfirstorchange As Integer = Nothing)
        Me.New
        Me._initData.WorkKubun = estimateDivision
        Me._initData.TypeNbr = estimateType
        Me._initData.ConstructionNumber = constructinNbr
        Me._initData.DocumentId = documentId
        ' The license number is read from the signed-in principal, and CType throws an
        ' InvalidCastException if that principal is not a UserPrincipal.
        Me._initData.LicenseNumber = CType(My.User.CurrentPrincipal, UserPrincipal).LicenseNumber
        Me._initData.ExpensesAppliedYears = expenseYear
        Me._initData.PFirstOrChange = CStr(Pfirstorchange)
    End Sub
    ''' <summary>
    ''' The same initData value becomes both the initial data and the base parameter, and the
    ''' total-report flag is switched on.
    ''' </summary>
    Friend Sub New(initData As DocumentPrintEntity)
        Me.New
        Me._initData = initData
        Me._baseParameter = initData
        Me._isOutputTotalReport = True
    End Sub
    ''' <summary>
    ''' ReportPrint calls Dispose on this DataSet once the reports have been written.
    ''' </summary>
    Public reportData As New DataSet
    Public _initData As New DocumentPrintEntity
    Public _baseParameter As New DocumentPrintEntity
    Private _directConstructionEx As Boolean = False '直接工事費印刷しないフラグ
    Private _commonTemporaryConstructionEx As Boolean = False '「共通仮設費印刷しないフラグ」
    Private _directConstructionDataCnt As Integer = 0 '直接工事費のデータ行数
    ''' <summary>
    ''' These tables are Shared, so rows stored by one instance stay visible to later instances
    ''' until something clears them.
    ''' </summary>
    Public Shared _reportDirectConstructionCosts1 As New Hashtable() '帳票ごとの一般設定用の直接工事費の明細の保持用　キー：書類区分　値：明細保持用クラス
    Public Shared _reportDirectConstructionCosts2 As New Hashtable() '帳票ごとの工種別合成単価用の直接工事費の明細の保持用　キー：書類区分　値：明細保持用クラス
    Public Shared _reportCommonTemporaryConstruction1 As New Dic3(Of String, String, Decimal) '帳票ごとの一般設定用の共通仮設費の明細の保持用　キー１：書類区分　キー２：改行コード　値：行数データ
    Public Shared _reportCommonTemporaryConstruction2 As New Dic3(Of String, String, Decimal) '帳票ごとの工種別合成単価用の共通仮設費の明細の保持用　キー１：書類区分　キー２：改行コード　値：行数データ
    Private _calckeihiList As New Evdadex.DocumentPrint.Definition.DocumentPrintDefinition.CalcKeihiList
    Private _keihiList As New Evdadex.DocumentPrint.Definition.DocumentPrintDefinition.KeihiList
    Private _himokuList As New Evdadex.DocumentPrint.Definition.DocumentPrintDefinition.Himoku
    Private _directConstructionCosts1 As New Hashtable() '直接工事費行数保存用ハッシュテーブル1
    Private _directConstructionCosts2 As New Hashtable() '直接工事費行数保存用ハッシュテーブル2
    Private _commonTemporaryConstruction1 As New Dic3(Of String, String, Decimal) '共通仮設費保存用1
    Private _commonTemporaryConstruction2 As New Dic3(Of String, String, Decimal) '共通仮設費保存用2
    Private _isOutputTotalReport As Boolean = False
    Private disposedValue As Boolean
#End Region

    ''' <summary>
    ''' Exposes the DataSet that SelectPrintData fills; after ReportPrint finishes it is the
    ''' disposed instance.
    ''' </summary>
    Friend ReadOnly Property ReportDatas As DataSet
        Get
            Return reportData
        End Get
    End Property

    ''' <summary>
    ''' Settles the print parameters, then builds the data and writes the reports in that order,
    ''' because WritePrintData reads the tables and flags that SelectPrintData produces. Only
    ''' ArgumentException is logged here before it is rethrown; other exceptions pass up unlogged.
    ''' </summary>
    Friend Sub ReportPrint(Optional ent As DocumentPrintEntity = Nothing)
        Try
            ' A caller-supplied entity keeps its own report settings, and only the construction
            ' keys, expense year and first/change code are copied onto it from the initial data.
            ' LicenseNumber is not copied in this branch.
            If ent IsNot Nothing Then
                _baseParameter = ent
                _baseParameter.WorkKubun = _initData.WorkKubun
                _baseParameter.TypeNbr = _initData.TypeNbr
                _baseParameter.ConstructionNumber = _initData.ConstructionNumber
                _baseParameter.ExpensesAppliedYears = _initData.ExpensesAppliedYears
                _baseParameter.FirstOrChange = _initData.PFirstOrChange
            Else
                _baseParameter.WorkKubun = _initData.WorkKubun
                _baseParameter.TypeNbr = _initData.TypeNbr
                _baseParameter.ConstructionNumber = _initData.ConstructionNumber
                _baseParameter.LicenseNumber = _initData.LicenseNumber
                _baseParameter.ExpensesAppliedYears = _initData.ExpensesAppliedYears
                _baseParameter.FirstOrChange = _initData.PFirstOrChange
                ' Without an entity, the stored construction record overrides the keys from the
                ' constructor, and the report category is forced to 1, so only the estimate report
                ' is produced.
                Dim constructionTable As DataTable = GetconstructionData()
                If constructionTable IsNot Nothing AndAlso constructionTable.Rows.Count > 0 Then
                    _baseParameter.WorkKubun = constructionTable.Rows(0)("work_kbn").ToString()
                    _baseParameter.TypeNbr = constructionTable.Rows(0)("type_nbr").ToString()
                    _baseParameter.ConstructionNumber = constructionTable.Rows(0)("kouji_nbr").ToString()
                    _baseParameter.FirstOrChange = constructionTable.Rows(0)("kouji_kbn").ToString()
                    _baseParameter.OrderOrgan = constructionTable.Rows(0)("hatyu").ToString()
                    ' The expense year comes from costs_years through Parse.ToInteger, rather than
                    ' from the value passed to the constructor.
                    _baseParameter.ExpensesAppliedYears = Parse.ToInteger(constructionTable.Rows(0)("costs_years"), False)
                    _baseParameter.ReportCategory = 1
                    ' The trader name is filled only when a construction row exists and the user
                    ' master also returns at least one row; otherwise it keeps its earlier value.
                    Dim userTable As DataTable = GetUserMasterData()
                    If userTable IsNot Nothing AndAlso userTable.Rows.Count > 0 Then
                        _baseParameter.TraderName = userTable.Rows(0)("contract_name").ToString()
                    End If
                End If
            End If
            ' Normalises the flag to 0 or 1 on the initial data, so any non-zero value, for
            ' example 5, is stored as 1.
            If _baseParameter.ImageUpForWaterAndSewage = 0 Then
                _initData.ImageUpForWaterAndSewage = 0
            Else
                _initData.ImageUpForWaterAndSewage = 1
            End If
            ' Writes the effective parameters to the console so a run can be checked without a
            ' debugger.
            Console.WriteLine("当初・変更     FirstOrChange  = " & _baseParameter.FirstOrChange)
            Console.WriteLine("変更回数　     NumberOfChange = " & _baseParameter.NumberOfChange)
            Console.WriteLine("帳票種類       ReportCategory = " & _baseParameter.ReportCategory)
            Console.WriteLine("摘要の出力有無 OutputTekiyo   = " & _baseParameter.OutputTekiyo)
            Console.WriteLine("業者名         TraderName     = " & _baseParameter.TraderName)
            Console.WriteLine("単価比率       TankaRate      = " & _baseParameter.TankaHiritsu)
            Console.WriteLine("端数調整       HasuAdjustment = " & _baseParameter.HasuAdjustment)
            Console.WriteLine("工種数         KosyuSu        = " & _baseParameter.KosyuSu)
            Console.WriteLine("発注機関       OrderOrgan     = " & _baseParameter.OrderOrgan)
            SelectPrintData()
            WritePrintData()
            reportData.Dispose()
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the detail rows twice, with ChangeTableOfCommon set to 1 and then 2. Because
    ''' tableIndex is also increased inside the body, the body runs for tableIndex 0 and 2. Returns
    ''' False after warning about the first row whose kousyu_nbr equals 6 and whose syubetsu_nbr is
    ''' empty.
    ''' </summary>
    Private Function CheckSyubetsuCode() As Boolean
        Try
            For tableIndex As Integer = 0 To 2
                If tableIndex = 0 Then
                    _baseParameter.ChangeTableOfCommon = 1
                Else
                    _baseParameter.ChangeTableOfCommon = 2
                End If
                Dim detailTable As DataTable = GetDetailData()
                Dim costName As String = String.Empty
                For Each row As DataRow In detailTable.Rows
                    ' CDbl throws if kousyu_nbr is empty or not numeric, and the outer handler
                    ' logs that exception and rethrows it.
                    If CDbl(row("kousyu_nbr").ToString()) = 6 AndAlso row("syubetsu_nbr").ToString() = "" Then
                        If _baseParameter.ChangeTableOfCommon = 1 Then
                            costName = "直接工事費"
                        Else
                            costName = "共通仮設費"
                        End If
                        MsgBox(String.Format("{0}の{1}番目の種別番号が設定されていません。", costName, row("nbr").ToString()), MsgBoxStyle.Exclamation)
                        Return False
                    End If
                Next
                tableIndex += 1
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The breakdown tables are always built, and the estimate tables are added for categories 1
    ''' and 3. Afterwards the unit prices are blanked on certain rows of the KK and KU detail
    ''' tables.
    ''' </summary>
    Private Sub SelectPrintData()
        Try
            SelectUchiwakeReportMain()
            If _baseParameter.ReportCategory = 3 Then
                SelectMitumoriReport()
            ElseIf _baseParameter.ReportCategory = 1 Then
                SelectMitumoriReport()
            End If
            If Not CommonFunctions.IsNull(reportData) AndAlso reportData.Tables.Count > 0 Then
                Dim tableIndex As Integer = 0
                ' tableIndex takes the values 1 and 2 to pick the KK_DETAILS and KU_DETAILS
                ' tables. The value 3 reaches Case Else and leaves the loop, and a table that is
                ' missing is skipped.
                Do
                    tableIndex += 1
                    Dim detailTable As DataTable = Nothing
                    Select Case tableIndex
                        Case 1
                            If reportData.Tables.Contains(String.Format("{0}_DETAILS", "KK")) Then
                                detailTable = reportData.Tables(String.Format("{0}_DETAILS", "KK"))
                            End If
                        Case 2
                            If reportData.Tables.Contains(String.Format("{0}_DETAILS", "KU")) Then
                                detailTable = reportData.Tables(String.Format("{0}_DETAILS", "KU"))
                            End If
                        Case Else
                            Exit Do
                    End Select
                    If Not CommonFunctions.IsNull(detailTable) Then
                        If detailTable.Rows.Count > 0 Then
                            For Each row As DataRow In detailTable.Rows
                                ' Tanka1 and Tanka2 are emptied only on rows where Indent is 6 and
                                ' RoundCode is 3; every other row keeps its prices.
                                If Parse.ToInteger(row("Indent"), False) = 6 AndAlso Parse.ToInteger(row("RoundCode"), False) = 3 Then
                                    row("Tanka1") = String.Empty
                                    row("Tanka2") = String.Empty
                                End If
                            Next
                        End If
                    End If
                Loop
            End If
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Category 3 needs reports 1, 2 and 3, category 1 needs report 1, and category 2 needs reports
    ''' 2 and 3. Report 3 is dropped when _commonTemporaryConstructionEx is set, and any other
    ''' category writes nothing.
    ''' </summary>
    Private Sub WritePrintData()
        Dim reportList As New List(Of List(Of String))
        Try
            If _baseParameter.ReportCategory = 3 Then
                ' A False from WriteReport means an output file is already open, so the method
                ' returns before any Excel file has been generated for the batch.
                If Not WriteReport(reportData, 1, reportList) Then
                    Return
                End If
                If Not WriteReport(reportData, 2, reportList) Then
                    Return
                End If
                If Not _commonTemporaryConstructionEx Then
                    If Not WriteReport(reportData, 3, reportList) Then
                        Return
                    End If
                End If
            ElseIf _baseParameter.ReportCategory = 1 Then
                If Not WriteReport(reportData, 1, reportList) Then
                    Return
                End If
            ElseIf _baseParameter.ReportCategory = 2 Then
                If Not WriteReport(reportData, 2, reportList) Then
                    Return
                End If
                If Not _commonTemporaryConstructionEx Then
                    If Not WriteReport(reportData, 3, reportList) Then
                        Return
                    End If
                End If
            Else
                Return
            End If
            ' When SanteiFlag is -1, report 4 is added, and its result is ignored, so an open file
            ' there does not stop the reports already collected.
            If _baseParameter.SanteiFlag = -1 Then
                WriteReport(reportData, 4, reportList)
            End If
            ' Each entry holds the template path at index 0 and the output path at index 1. Each
            ' file is generated and then opened before the next one is made.
            For Each report As List(Of String) In reportList
                MakeExcelReport(reportData, report(0), report(1), False)
                OutputReport.FileOpen(report(1))
            Next
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds a code-master query on codeId and narrows it by codeKey only when the key is not null
    ''' or empty. The query is passed an empty column array.
    ''' </summary>
    Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator, codeId As String, Optional codeKey As String = Nothing) As DataTable
        Dim result As DataTable = Nothing
        Dim condition As New CodeDataEntity With {.CodeId = codeId}
        If Not String.IsNullOrEmpty(codeKey) Then
            condition.CodeKey = codeKey
        End If
        Try
            result = dop.GetCodeDataMasterData(condition, New String() {})
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
        Return result
    End Function

    ''' <summary>
    ''' ChangeTableOfCommon is reset to 0 before the estimate tables are built. The progress bar
    ''' maximum is set only when the bar exists, while UpdateProgressbarValue is called
    ''' unconditionally.
    ''' </summary>
    Friend Sub SelectMitumoriReport()
        _baseParameter.ChangeTableOfCommon = 0
        Try
            Dim entity As New DocumentPrintEntity
            If CommonDocumentPrint.MitumoriProgressBar IsNot Nothing Then
                CType(CommonDocumentPrint.MitumoriProgressBar, ProgressBar).Maximum = 5
            End If
            CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.MitumoriProgressBar, 1)
            Dim constructionTable As DataTable = GetconstructionData()
            CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.MitumoriProgressBar, 1)
            ' With no construction row, the method returns without adding any estimate tables, and
            ' the report paths are still collected later.
            If constructionTable IsNot Nothing AndAlso constructionTable.Rows.Count > 0 Then
                entity = SetConstructionBaseInformation(constructionTable)
                ' The first/change codes, unit-price ratio and rounding adjustment come from the
                ' base parameter, so the caller's settings override the values loaded from the
                ' database row.
                entity.FirstOrChange = _baseParameter.FirstOrChange
                entity.PFirstOrChange = _baseParameter.PFirstOrChange
                entity.TankaHiritsu = _baseParameter.TankaHiritsu
                entity.HasuAdjustment = _baseParameter.HasuAdjustment
            Else
                Return
            End If
            entity.FirstOrChange = _baseParameter.FirstOrChange
            CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.MitumoriProgressBar, 1)
            ' The title table is added before the detail table, and SetUchiwakeDataFooter then
            ' receives the DataSet that already holds both tables.
            reportData.Tables.Add(MakeMitumoriDataTitle(entity))
            CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.MitumoriProgressBar, 1)
            reportData.Tables.Add(MakeMitumoriDataDetailMain(entity))
            CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.MitumoriProgressBar, 1)
            SetUchiwakeDataFooter(reportData, entity)
            CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.MitumoriProgressBar, 1)
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies every needed column of the first row into a new entity. CInt and CDec throw on an
    ''' empty or non-numeric value, for example an empty keihi_ritsu, and that exception is logged
    ''' and rethrown.
    ''' </summary>
    Private Function SetConstructionBaseInformation(data As DataTable) As DocumentPrintEntity
        Dim entity As New DocumentPrintEntity
        Try
            entity.WorkKubun = data.Rows(0)("work_kbn").ToString()
            entity.TypeNbr = data.Rows(0)("type_nbr").ToString()
            entity.ConstructionNumber = data.Rows(0)("kouji_nbr").ToString()
            entity.KojiName = data.Rows(0)("kouji_name").ToString()
            entity.KojiPlace = data.Rows(0)("kouji_basyo").ToString()
            entity.OrderOrgan = data.Rows(0)("hatyu").ToString()
            entity.Kurai = data.Rows(0)("kurai").ToString()
            entity.Kousyu = data.Rows(0)("kousyu").ToString()
            entity.ExpensesCorrectionRate = CInt(data.Rows(0)("keihi_ritsu").ToString())
            entity.AreaCorrection = data.Rows(0)("tiku_hosei").ToString()
            entity.ImageUp = data.Rows(0)("image_up").ToString()
            entity.JikiHosei = CInt(data.Rows(0)("jiki_hosei").ToString())
            entity.TeichoHeight = CInt(data.Rows(0)("takasa").ToString())
            entity.SeaCorrection = data.Rows(0)("kaijyo_hosei").ToString()
            entity.BeforPayRate = CInt(data.Rows(0)("maebarai").ToString())
            entity.Hosyo = data.Rows(0)("hosyou").ToString()
            entity.FirstOrChange = data.Rows(0)("kouji_kbn").ToString()
            entity.AreaCode = data.Rows(0)("tiku_code").ToString()
            entity.AreaName = data.Rows(0)("tiku_name").ToString()
            entity.TanTekYmd = data.Rows(0)("tan_tek_ymd").ToString()
            entity.PricePublications = data.Rows(0)("tan_tek_ymd2").ToString()
            entity.MakeDate = data.Rows(0)("sakusei").ToString()
            entity.ShohiZei = CInt(data.Rows(0)("shohi_zei").ToString())
            entity.CommonTemporaryCostsFirst = data.Rows(0)("kyo_hosei").ToString()
            entity.ImageCorrectionFirst = data.Rows(0)("image_hosei").ToString()
            entity.SiteManagementCosts = data.Rows(0)("gen_hosei").ToString()
            entity.GeneralManagementCosts = data.Rows(0)("ipn_hosei").ToString()
            entity.ConstractionCostsFirst = data.Rows(0)("kouji_kakaku").ToString()
            entity.CommonTemporaryCostsChange = data.Rows(0)("kyo_hosei2").ToString()
            entity.ImageCorrectionChange = data.Rows(0)("image_hosei2").ToString()
            entity.SiteManagementCostsChange = data.Rows(0)("gen_hosei2").ToString()
            entity.GeneralManagementCostsChange = data.Rows(0)("ipn_hosei2").ToString()
            entity.ConstractionCostsChange = data.Rows(0)("kouji_kakaku2").ToString()
            entity.HotsummerRateFirst = data.Rows(0)("hotsummer_rate").ToString()
            entity.HotsummerRateChange = data.Rows(0)("hotsummer_rate2").ToString()
            entity.PlanedMoney1 = CDec(data.Rows(0)("yotei_kingaku1").ToString())
            entity.ContractPrice1 = CDec(data.Rows(0)("rakusatu_kingaku1").ToString())
            entity.Remarks = data.Rows(0)("bikou").ToString()
            ' Passing the value through CInt and then CStr normalises it, so a stored "01" becomes
            ' "1".
            entity.WeekCorrectionFirst = CStr(CInt(data.Rows(0)("shukyu_flag").ToString()))
            entity.WeekCorrectionChange = CStr(CInt(data.Rows(0)("shukyu_flag2").ToString()))
            entity.ProductivityYears = CInt(data.Rows(0)("productivity_years").ToString())
            entity.ExpensesAppliedYears = CInt(data.Rows(0)("costs_years").ToString())
            entity.MachineAppliedYears = CInt(data.Rows(0)("machine_years").ToString())
            entity.PrefecturesCode = data.Rows(0)("prefectures_code").ToString()
            entity.IctFlagFirst = data.Rows(0)("ict_flag").ToString()
            entity.IctFlagChange = data.Rows(0)("ict_flag2").ToString()
            entity.OrderOrganName = data.Rows(0)("hatyu_name").ToString()
            entity.KousyuName = data.Rows(0)("kousyu_name").ToString()
            entity.TikuHoseiName = data.Rows(0)("tiku_hosei_name").ToString()
            entity.ImageUpName = data.Rows(0)("image_up_name").ToString()
            entity.HosyouName = data.Rows(0)("hosyou_name").ToString()
            entity.SeaCorrectionName = data.Rows(0)("kaijyohosei_name").ToString()
            ' The connection name is set before the two lookups because they are the last steps
            ' and receive the fully populated entity.
            entity.DatabaseConnectionName = "local"
            CommonDocumentPrint.GetSyukyuHosei(entity)
            CommonDocumentPrint.GetIctRate(entity)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
        Return entity
    End Function

    ''' <summary>
    ''' Collects the template and output paths for report kbn, using the values both variables hold
    ''' after SetReportPath has run. Returns False without adding anything when the output file is
    ''' open in Excel.
    ''' </summary>
    Private Function WriteReport(reportData As DataSet, kbn As Integer, ByRef outputReport As List(Of List(Of String))) As Boolean
        Dim templatePath As String = String.Empty
        Dim outputPath As String = String.Empty
        Try
            SetReportPath(templatePath, outputPath, kbn)
            If Not CheckFileExist(outputPath) Then
                Return False
            End If
            outputReport.Add(New List(Of String)(New String() {templatePath, outputPath}))
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The shared window list is cleared first so that titles from an earlier check cannot match.
    ''' If CommonDocumentPrint.EnumWindows does not report success, no titles are compared and the
    ''' method returns True.
    ''' </summary>
    Private Function CheckFileExist(outputFile As String) As Boolean
        Try
            If CommonDocumentPrint._hasExcelWindowList IsNot Nothing Then
                CommonDocumentPrint._hasExcelWindowList.Clear()
            End If
            If CommonDocumentPrint.EnumWindows(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList, IntPtr.Zero) Then
                ' Only the file name after the last backslash is compared, so "C:\out\a.xlsx" is
                ' matched as "a.xlsx". A path with no backslash gives LastIndexOf -1, so the whole
                ' string is used.
                Dim fileName As String = outputFile.Substring(outputFile.LastIndexOf("\") + 1)
                For Each windowHandle As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys
                    ' "保存しました" is first replaced by "Excel", and the title text before the
                    ' position of "Excel" minus 3 is compared with the file name. For "a.xlsx -
                    ' Excel", "Excel" is at index 9, and Substring(0, 6) gives "a.xlsx", which
                    ' matches.
                    If CommonDocumentPrint._hasExcelWindowList(windowHandle).Replace("保存しました", "Excel").IndexOf("Excel") - 3 > 0 AndAlso CommonDocumentPrint._hasExcelWindowList(windowHandle).Substring(0, CommonDocumentPrint._hasExcelWindowList(windowHandle).Replace("保存しました", "Excel").IndexOf("Excel") - 3) = fileName Then
                        MessageBox.Show(String.Format("{0}は開かれています。", outputFile))
                        Return False
                    End If
                Next
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds a one-row header table named by SetTableName(1) from the entity's descriptive names.
    ''' </summary>
    Private Function MakeMitumoriDataTitle(ent As DocumentPrintEntity) As DataTable
        Dim table As New DataTable(SetTableName(1))
        Try
            table.Columns.Add("Title", GetType(String))
            table.Columns.Add("Tousyo", GetType(String))
            table.Columns.Add("KojiNo", GetType(String))
            table.Columns.Add("KojiName", GetType(String))
            table.Columns.Add("KojiBasho", GetType(String))
            table.Columns.Add("Hacchu", GetType(String))
            table.Columns.Add("Kousyu", GetType(String))
            table.Columns.Add("Area", GetType(String))
            table.Columns.Add("AreaHosei", GetType(String))
            table.Columns.Add("Kaizen", GetType(String))
            table.Columns.Add("Maebarai", GetType(String))
            table.Columns.Add("HosyoHi", GetType(String))
            table.Columns.Add("TanTekYmd", GetType(String))
            table.Columns.Add("WeekCorrectionName", GetType(String))
            table.Columns.Add("IctFlagName", GetType(String))
            table.Columns.Add("SeaTran", GetType(String))
            Dim row As DataRow = table.NewRow()
            row("Title") = "工　事　見　積　書"
            row("Tousyo") = SetFirstOrChange()
            ' A leading apostrophe makes Excel keep the construction number as text, so leading
            ' zeros stay.
            row("KojiNo") = "'" & ent.ConstructionNumber.ToString()
            row("KojiName") = ent.KojiName.ToString()
            row("KojiBasho") = ent.KojiPlace.ToString()
            row("Hacchu") = ent.OrderOrganName.ToString()
            row("Kousyu") = ent.KousyuName.ToString()
            row("Area") = ent.AreaName.ToString()
            row("AreaHosei") = ent.TikuHoseiName.ToString()
            row("Kaizen") = ent.ImageUpName.ToString()
            row("Maebarai") = ent.BeforPayRate.ToString()
            row("HosyoHi") = ent.HosyouName.ToString()
            Dim warekiDate As String = String.Empty
            row("TanTekYmd") = ""
            ' An empty date leaves the cell as an empty string. Otherwise the text goes through
            ' CDate and then CStr before ChangeWareki, so a value that is not a date throws at
            ' CDate.
            If ent.TanTekYmd.ToString() IsNot Nothing AndAlso ent.TanTekYmd.ToString() <> String.Empty Then
                warekiDate = CommonDocumentPrint.ChangeWareki(CStr(CDate(ent.TanTekYmd.ToString())))
                row("TanTekYmd") = warekiDate
            End If
            row("SeaTran") = ent.SeaCorrectionName.ToString()
            ' A FirstOrChange of 1 selects the first-version ICT and weekly-holiday values, and
            ' any other number, for example 2, selects the change-version values. CDbl throws when
            ' the code is empty.
            If CDbl(ent.FirstOrChange) = 1 Then
                row("IctFlagName") = ent.IctFlagFirst.ToString()
                row("WeekCorrectionName") = WeeklyHolidayCorrectionCodes.GetName(ent.WeekCorrectionFirst).ToString()
            Else
                row("IctFlagName") = ent.IctFlagChange.ToString()
                row("WeekCorrectionName") = WeeklyHolidayCorrectionCodes.GetName(ent.WeekCorrectionChange).ToString()
            End If
            table.Rows.Add(row)
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw
        End Try
        Return table
    End Function

    ''' <summary>
    ''' The table is named by SetTableName(2) and its columns are added before the rows. A Kousyu of
    ''' "081" is filled by MakeMitumoriDataDetail, and every other value by
    ''' MakeMitumoriDataNormalIndustrialSpecies.
    ''' </summary>
    Private Function MakeMitumoriDataDetailMain(ent As DocumentPrintEntity) As DataTable
        Dim table As New DataTable(SetTableName(2))
        Try
            SetMitumoriDataColumn(table)
            If ent.Kousyu.ToString() = "081" Then
                MakeMitumoriDataDetail(table, ent)
            Else
                MakeMitumoriDataNormalIndustrialSpecies(table, ent)
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
        Return table
    End Function

    ''' <summary>
    ''' Defines the detail columns that both fill methods write. Indent is Integer and Volume and
    ''' Kingaku are Decimal, so values written there must convert to those types.
    ''' </summary>
    Private Sub SetMitumoriDataColumn(ByRef tbl As DataTable)
        Try
            tbl.Columns.Add("Indent", GetType(Integer))
            tbl.Columns.Add("Himoku1", GetType(String))
            tbl.Columns.Add("Himoku2", GetType(String))
            tbl.Columns.Add("Himoku3", GetType(String))
            tbl.Columns.Add("Volume", GetType(Decimal))
            tbl.Columns.Add("Tani", GetType(String))
            tbl.Columns.Add("Kingaku", GetType(Decimal))
            tbl.Columns.Add("Tekiyo", GetType(String))
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub
End Class
End Namespace
