' Builds the data behind a construction estimate printout and hands it to printing. ReportPrint
' adjusts the caller's entity by work category and stores it in the header, init and parameter
' fields. It then fills a report path and folder, and stops if an open Excel window's title starts
' with that folder name. WriteReportData copies the tables built by PrintConstructionEstimate into
' reportData and drops its SK_HEADER and SK_DETAILS tables. It then calls SelectSekoReportMain
' twice with ChangeTableOfCommon set to 1 and then 2, and then SelectMaterialReport. Estimate
' title and detail tables are built here from the entity fields that
' SetConstructionBaseInformation maps out of a construction data row.
#Region " Option "

Option Explicit On

#End Region

#Region " Imports "

Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities

#End Region

Namespace Utility

    ''' <summary>
    ''' 内訳書印刷
    ''' </summary>
    Partial Public Class PrintGeneralReport
        Implements IDisposable

#Region " Fields "
        ''' <summary>
        ''' 報告データを格納するDataSet
        ''' </summary>
        Private reportData As New DataSet
        Dim wk_sekouchiwake_edit As DataTable
        Dim wk_sekouchiwake_d_edit As DataTable

        ''' <summary>初期表示データ</summary>
        Public _initData As New DocumentPrintEntity
        ''' <summary>基本パラメータ用エンティティ</summary>
        Public _baseParameter As New DocumentPrintEntity
        ''' <summary>ヘッダー部用エンティティ</summary>
        Public _entHeader As New DocumentPrintEntity
        Private _reportKbn As Integer = 0
        Public _kojiKbnFlg As String = String.Empty
        ''' <summary>工事費内訳書の直接工事費以外のフラグ</summary>
        Private _directConstructionEx As Boolean = False
        Private _commonTemporaryConstructionEx As Boolean = False

        ''' <summary>工事費内訳書の直接工事費の件数</summary>
        Private _directConstructionDataCnt As Integer = 0
        ''' <summary>計算式呼び出し用のリスト</summary>
        Private _calckeihiList As New DocumentPrintDefinition.CalcKeihiList
        ''' <summary>経費用項目リスト</summary>
        Private _keihiList As New DocumentPrintDefinition.KeihiList
        ''' <summary>費目用項目リスト</summary>
        Private _himokuList As New DocumentPrintDefinition.Himoku

        ''' <summary>直接工事費集計用ハッシュテーブル</summary>
        Private _directConstructionCosts1 As New System.Collections.Hashtable
        Private _directConstructionCosts2 As New System.Collections.Hashtable
        ''' <summary>共通仮設費用ハッシュテーブル</summary>
        Private _commonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)
        Private _commonTemporaryConstruction2 As New Dic3(Of String, String, Decimal)

        Private _reportDirectConstructionCosts1 As New System.Collections.Hashtable
        Private _reportDirectConstructionCosts2 As New System.Collections.Hashtable
        ''' <summary>共通仮設費用ハッシュテーブル</summary>
        Private _reportCommonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)
        Private _reportCommonTemporaryConstruction2 As New Dic3(Of String, String, Decimal)

        ''' <summary>一時作業用</summary>
        Private _tempData As New DataSet
        ''' <summary>一時作業用（明細部）</summary>
        Private _tempDetail As New DataTable(TempDetail)
        ''' <summary>表示順の採番用</summary>
        Private _dataSortNo As Integer = 0
        ''' <summary> 現在処理中のデータ区分格納用</summary>
        Private _dataKbn As String
        Private _total As Decimal
        Private _sekoCnt As Integer = 0      '←内訳書（施工）で使用
        Private _detailCnt As Integer = 0        '←内訳書（数量一覧）で使用
        ''' <summary>諸経費明細コード</summary>
        Private ReadOnly SundryExpensesCodeALL As String() = New String() {"Z00000000000110", "Z00000000000210", "Z00000000000310", "Z00000000000710", "Z00000000001010", "Z00000000002010", "Z00000000003010", "Z00000000004010", "Z00000000005010"}
        ''' <summary>プログレスバー</summary>
        Private _mitsuProgress As ProgressBarEx
        Private _tankaProgress As ProgressBarEx
        Private _kikaiProgress As ProgressBarEx
        Private _excelProgress As ProgressBarEx
        ''' <summary> 帳票出力用DataSet名</summary>
        Private Const ReportDataSetName As String = "REPORTDATASET"
        ''' <summary> 複数ファイル出力フラグ</summary>
        Private Const MultiOutput As Boolean = True
        Private Const FontName As String = "ＭＳ 明朝"
        Private Const FontSize As Integer = 10

        ''' <summary> 調整列幅　１つのセルの幅は全角4文字分 </summary>
        Private Const Adjust As String = "          "

        ''' <summary> 設計書/設計内訳単価段階の内訳書印刷時の表記名 </summary>
        Private Const ConfigSheetName As String = "Config"
        ''' <summary>
        ''' Caption text explaining that two-line amounts show the initial value on the upper line
        ''' and the changed value on the lower line.
        ''' </summary>
        Private Const Setumei As String = "上段：当初　下段：変更"
        ''' <summary>
        ''' Used above as the name of _tempDetail; a Const can be referenced by a field initializer
        ''' even though it is declared further down.
        ''' </summary>
        Private Const TempDetail As String = "TEMPDETAIL"


#End Region

        Private dList As New ArrayList
        Private sekoNoList As String = String.Empty
        ' IDisposable
        Private disposedValue As Boolean    ' To detect redundant calls

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Private Sub New()

        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="_initData">Excel列データ定義</param>
        Friend Sub New(ByVal _initData As DocumentPrintEntity)
            ' Chains to the private parameterless constructor. The field _initData gets its value
            ' in ReportPrint, which overwrites it with the header entity.
            MyClass.New()
        End Sub

        ''' <summary>
        ''' 帳票印刷
        ''' </summary>
        Friend Sub ReportPrint(Optional ByVal ent As DocumentPrintEntity = Nothing)
            ' Both start empty, are passed to SetReportPath, and are then used for the open-window
            ' check and by PrintReport.
            Dim reportFile As String = String.Empty
            Dim partialFolder As String = String.Empty
            Try
                ' ent is optional, but its properties are written at once. A missing entity
                ' therefore ends in a NullReferenceException, which the Catch logs and rethrows.
                _entHeader = ent

                ' Reset to 1 on every print, whatever value the caller set.
                _entHeader.TankaHiritsu = 1 ' 1 * 100 = 100
                ' WorkKubun is a string converted with CDbl, so a non-numeric value throws and is
                ' logged and rethrown below. Values 2 and 3 only ever set HasuAdjustment to True,
                ' so a True already set by the caller is kept for other values.
                If CDbl(_entHeader.WorkKubun) = 2 OrElse CDbl(_entHeader.WorkKubun) = 3 Then
                    _entHeader.HasuAdjustment = True
                End If

                ' Only work category 2 also forces KosyuSu to 2. For example, WorkKubun "3" gets
                ' the rounding adjustment but keeps its own KosyuSu.
                If CDbl(_entHeader.WorkKubun) = 2 Then
                    _entHeader.KosyuSu = 2
                End If

                ' From here the header, init and base-parameter fields all hold the caller's
                ' entity values, so later steps read the same header data whichever field they
                ' use.
                _initData = _entHeader
                _baseParameter = _entHeader
                'パスの設定、新規フォルダの作成
                SetReportPath(reportFile, partialFolder)

                'フォルダの初期化
                If CommonDocumentPrint._hasExcelWindowList IsNot Nothing Then
                    CommonDocumentPrint._hasExcelWindowList.Clear() '←初期化
                End If
                If CommonDocumentPrint.EnumWindows(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList, IntPtr.Zero) Then
                    ' Last path segment only. For example, a partialFolder ending in "\K123" gives
                    ' "K123", which is compared with window titles.
                    Dim _ExclepartialFolder As String = partialFolder.Substring(partialFolder.LastIndexOf("\") + 1)
                    For Each k As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys()
                        ' The title is taken up to three characters before "Excel", after "保存しました"
                        ' is treated as "Excel". For "K123 - Excel", IndexOf gives 7 and 7-3=4, so
                        ' the prefix is "K123" and it matches. The >0 test skips titles without
                        ' "Excel" (IndexOf -1 gives -4) and titles with nothing before " - ".
                        If CommonDocumentPrint._hasExcelWindowList(k).Replace("保存しました", "Excel").IndexOf("Excel") - 3 > 0 AndAlso _
                        CommonDocumentPrint._hasExcelWindowList(k).Substring(0, CommonDocumentPrint._hasExcelWindowList(k).Replace("保存しました", "Excel").IndexOf("Excel") - 3) = _ExclepartialFolder Then
                            ' Returning here skips data building and printing; the Finally block
                            ' still closes the progress screen.
                            MessageBox.Show(String.Format("{0}は開かれています。", partialFolder))
                            Return
                        End If
                    Next
                End If


                ' 印刷データ作成
                If WriteReportData() Then PrintReport(reportFile, partialFolder)

                ProgressScreen.Close()

            Catch ex As Exception
                ' 例外をログに出力
                Logger.WriteError(ex)
                ' A bare Throw keeps the original stack trace after the error has been logged.
                Throw

            Finally
                ' Also runs after the early Return for an open workbook and after an exception.
                ProgressScreen.Close() 'Progressバーを閉じる
            End Try
        End Sub

        ''' <summary>
        ''' 内訳書データ作成
        ''' </summary>
        Private Function WriteReportData() As Boolean
            Dim ks_kanrimei As String = String.Empty
            Dim kanriNo As String = String.Empty

            Try
                ' The estimate builder is disposed at End Using. Its ReportDatas is copied with
                ' DataSet.Copy first, so reportData holds its own structure and rows.
                Using prtCns As New PrintConstructionEstimate(_entHeader)
                    '内訳書（工事詳細）
                    prtCns.SelectUchiwakeReportMain()
                    ''見積書
                    prtCns.SelectMitumoriReport()

                    reportData = prtCns.ReportDatas.Copy
                End Using

                ' Contains is checked first because DataTableCollection.Remove by name throws
                ' ArgumentException when the table is absent.
                If reportData.Tables.Contains("SK_HEADER") Then
                    reportData.Tables.Remove("SK_HEADER")
                End If
                If reportData.Tables.Contains("SK_DETAILS") Then
                    reportData.Tables.Remove("SK_DETAILS")
                End If

                ' SelectSekoReportMain is called twice and reads ChangeTableOfCommon, so the flag
                ' must be set to 1 and then 2 before the matching call. Swapping the order changes
                ' which pass runs first.
                _initData.ChangeTableOfCommon = 1
                ''工事見積書(施工)
                SelectSekoReportMain()
                _initData.ChangeTableOfCommon = 2
                ''工事見積書(施工)
                SelectSekoReportMain()
                ''内訳書(数量一覧)
                SelectMaterialReport()

            Catch ex As Exception
                ' Rethrows unchanged, so Return True is only reached when every step completed.
                Throw
            End Try
            Return True
        End Function

        ''' <summary>
        ''' 工事データの取得
        ''' </summary>
        Private Function GetconstructionData() As DataTable
            Dim dtCns As DataTable = Nothing
            ' Uses the "local" connection, the same name SetConstructionBaseInformation writes
            ' into DatabaseConnectionName.
            Using doOp As New DocumentPrintDataOperator("local")
                Try
                    '工事データを取得
                    dtCns = doOp.GetConstructionData(_initData)

                Catch ex As Exception
                    ' 例外をスロー
                    Throw ex
                End Try
            End Using
            Return dtCns
        End Function

        ''' <summary>
        ''' 見積書データの作成
        ''' </summary>
        Private Sub SelectMitumoriReport()

            ' 作成区分を工事詳細(0)に切り替え
            _initData.ChangeTableOfCommon = 0

            ' Order matters: the title table and the detail table are added to reportData before
            ' SetUchiwakeDataFooter receives the data set. Only ArgumentException is logged here;
            ' other exceptions pass up unlogged.
            Try
                ' 見積書用データテーブル作成
                reportData.Tables.Add(MakeMitumoriDataTitle(_entHeader))
                ' 見積書データテーブル作成
                reportData.Tables.Add(MakeMitumoriDataDetailMain(_entHeader))

                ' 合計データ
                SetUchiwakeDataFooter(reportData, _entHeader)

            Catch ex As System.ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 工事データから工事の基本情報をエンティティにセットする
        ''' </summary>
        ''' <param name="data">工事データを格納したデータテーブル</param>
        ''' <returns>工事基本情報を収めたエンティティを返す</returns>
        Public Shared Function SetConstructionBaseInformation(ByVal data As DataTable) As DocumentPrintEntity
            ' Only Rows(0) is read and any further rows are ignored. An empty table throws on
            ' Rows(0), and a missing column name throws ArgumentException; both are logged and
            ' rethrown.
            Dim ent As New DocumentPrintEntity
            Try
                ent.WorkKubun = data.Rows(0)("work_kbn").ToString() '業務区分
                ent.TypeNbr = data.Rows(0)("type_nbr").ToString() 'タイプ番号
                ent.ConstructionNumber = data.Rows(0)("kouji_nbr").ToString() '工事番号
                ent.KojiName = data.Rows(0)("kouji_name").ToString() '工事名
                ent.KojiPlace = data.Rows(0)("kouji_basyo").ToString() '工事箇所
                ent.OrderOrgan = data.Rows(0)("hatyu").ToString() '発注機関 
                ent.Kurai = data.Rows(0)("kurai").ToString() '工事概要テキスト 
                ent.Kousyu = data.Rows(0)("kousyu").ToString() '工種コード 
                ' CInt of ToString needs a numeric value: a DBNull column gives "" and CInt("")
                ' throws. Fractions are rounded to even, so "7.5" becomes 8. The same rule holds
                ' for every CInt field below.
                ent.ExpensesCorrectionRate = CInt(data.Rows(0)("keihi_ritsu").ToString()) '経費率 
                ent.AreaCorrection = data.Rows(0)("tiku_hosei").ToString() '地区補正コード 
                ent.ImageUp = data.Rows(0)("image_up").ToString() 'イメージアップ補正
                ent.JikiHosei = CInt(data.Rows(0)("jiki_hosei").ToString()) '時期補正
                ent.TeichoHeight = CInt(data.Rows(0)("takasa").ToString()) '低増高
                ent.SeaCorrection = data.Rows(0)("kaijyo_hosei").ToString() '海上補正 
                ent.BeforPayRate = CInt(data.Rows(0)("maebarai").ToString()) '前払い率
                ent.Hosyo = data.Rows(0)("hosyou").ToString() '保証コード
                ent.FirstOrChange = data.Rows(0)("kouji_kbn").ToString() '工事区分
                ent.AreaCode = data.Rows(0)("tiku_code").ToString() '適用地区コード（定価コード）
                ent.AreaName = data.Rows(0)("tiku_name").ToString() '適用地区名（定価コード）
                ent.TanTekYmd = data.Rows(0)("tan_tek_ymd").ToString() '単価適用年月日 
                ent.PricePublications = data.Rows(0)("tan_tek_ymd2").ToString() '物価公表
                ent.MakeDate = data.Rows(0)("sakusei").ToString() '作成日
                ent.ShohiZei = CInt(data.Rows(0)("shohi_zei").ToString()) '消費税率 
                ent.CommonTemporaryCostsFirst = data.Rows(0)("kyo_hosei").ToString() '共通仮設費率率（当初）
                ent.ImageCorrectionFirst = data.Rows(0)("image_hosei").ToString() 'イメージアップ（当初）
                ent.SiteManagementCosts = data.Rows(0)("gen_hosei").ToString() '現場管理費
                ent.GeneralManagementCosts = data.Rows(0)("ipn_hosei").ToString() '一般管理費等
                ent.ConstractionCostsFirst = data.Rows(0)("kouji_kakaku").ToString() '工事原価（総額）
                ent.CommonTemporaryCostsChange = data.Rows(0)("kyo_hosei2").ToString() '共通仮設費率率（変更）
                ent.ImageCorrectionChange = data.Rows(0)("image_hosei2").ToString() 'イメージアップ（変更）
                ent.SiteManagementCostsChange = data.Rows(0)("gen_hosei2").ToString() '現場管理費（変更）
                ent.GeneralManagementCostsChange = data.Rows(0)("ipn_hosei2").ToString() '一般管理費等（変更）
                ent.ConstractionCostsChange = data.Rows(0)("kouji_kakaku2").ToString() '工事原価（総額）（変更）
                ent.HotsummerRateFirst = data.Rows(0)("hotsummer_rate").ToString() '猛暑日補正（当初）
                ent.HotsummerRateChange = data.Rows(0)("hotsummer_rate2").ToString() '猛暑日補正（変更）
                ' Money values are parsed with CDec, so the columns must hold numeric text. A null
                ' column throws, as with CInt.
                ent.PlanedMoney1 = CDec(data.Rows(0)("yotei_kingaku1").ToString()) '予定金額
                ent.ContractPrice1 = CDec(data.Rows(0)("rakusatu_kingaku1").ToString()) '落札金額
                ent.Remarks = data.Rows(0)("bikou").ToString() '工事用備考
                ' The round trip through CInt normalizes the flag text, so "01" is stored as "1".
                ent.WeekCorrectionFirst = CStr(CInt(data.Rows(0)("shukyu_flag").ToString())) '週休補正（当初）
                ent.WeekCorrectionChange = CStr(CInt(data.Rows(0)("shukyu_flag2").ToString())) '週休補正（変更）
                ent.ProductivityYears = CInt(data.Rows(0)("productivity_years").ToString()) '生産性向上適用年度
                ent.ExpensesAppliedYears = CInt(data.Rows(0)("costs_years").ToString()) '経費適用年度
                ent.MachineAppliedYears = CInt(data.Rows(0)("machine_years").ToString()) '機械経費精査適用年度
                ent.PrefecturesCode = data.Rows(0)("prefectures_code").ToString() '都道府県コード
                ent.IctFlagFirst = data.Rows(0)("ict_flag").ToString() 'ICT（当初）
                ent.IctFlagChange = data.Rows(0)("ict_flag2").ToString() 'ICT（変更）

                ent.OrderOrganName = data.Rows(0)("hatyu_name").ToString() '発注機関名
                ent.KousyuName = data.Rows(0)("kousyu_name").ToString() '工種名
                ent.TikuHoseiName = data.Rows(0)("tiku_hosei_name").ToString() '地区補正名
                ent.ImageUpName = data.Rows(0)("image_up_name").ToString() 'イメージアップ補正名
                ent.HosyouName = data.Rows(0)("hosyou_name").ToString() '保証名
                ent.SeaCorrectionName = data.Rows(0)("kaijyohosei_name").ToString() '海上補正名
                ent.DatabaseConnectionName = "local"      '接続区分

                ' 週休補正名、ICT名をセットする。
                CommonDocumentPrint.GetSyukyuHosei(ent)
                CommonDocumentPrint.GetIctRate(ent)

            Catch ex As Exception
                ' 例外をログに出力
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return ent
        End Function

        ''' <summary>
        ''' 見積書タイトル用のデータテーブルのデータ作成
        ''' </summary>
        Private Function MakeMitumoriDataTitle(ByVal ent As DocumentPrintEntity) As DataTable
            ' The title table's name comes from SetTableName(1) and the detail table's from
            ' SetTableName(2), so the two tables in reportData are told apart by those indexes.
            Dim tbl As New DataTable(SetTableName(1))

            Try
                '見積書一行目
                tbl.Columns.Add("Title", GetType(String))
                tbl.Columns.Add("Tousyo", GetType(String))
                tbl.Columns.Add("KojiNo", GetType(String))
                tbl.Columns.Add("KojiName", GetType(String))
                tbl.Columns.Add("KojiBasho", GetType(String))
                tbl.Columns.Add("Hacchu", GetType(String))
                tbl.Columns.Add("Kousyu", GetType(String))
                tbl.Columns.Add("Area", GetType(String))
                tbl.Columns.Add("AreaHosei", GetType(String))
                tbl.Columns.Add("Kaizen", GetType(String))
                tbl.Columns.Add("Maebarai", GetType(String))
                tbl.Columns.Add("HosyoHi", GetType(String))
                tbl.Columns.Add("TanTekYmd", GetType(String))
                tbl.Columns.Add("WeekCorrectionName", GetType(String))
                tbl.Columns.Add("IctFlagName", GetType(String))
                tbl.Columns.Add("SeaTran", GetType(String))
                ' The title table holds exactly one row.
                Dim row As DataRow = tbl.NewRow
                row("Title") = "工　事　見　積　書"
                row("Tousyo") = ""
                ' A leading apostrophe makes Excel keep the number as text, so for example "00123"
                ' keeps its leading zeros.
                row("KojiNo") = "'" & ent.ConstructionNumber.ToString
                row("KojiName") = ent.KojiName.ToString
                row("KojiBasho") = ent.KojiPlace.ToString
                row("Hacchu") = ent.OrderOrganName.ToString
                row("Kousyu") = ent.KousyuName.ToString
                row("Area") = ent.AreaName.ToString
                row("AreaHosei") = ent.TikuHoseiName.ToString
                row("Kaizen") = ent.ImageUpName.ToString
                row("Maebarai") = ent.BeforPayRate.ToString
                row("HosyoHi") = ent.HosyouName.ToString

                Dim TanTekStr As String = String.Empty
                row("TanTekYmd") = ""
                ' An empty date leaves the cell blank. Otherwise the date is parsed with CDate and
                ' converted to the Japanese era form; text that CDate cannot parse throws an
                ' InvalidCastException, which this ArgumentException handler does not catch.
                If ent.TanTekYmd.ToString() IsNot Nothing AndAlso ent.TanTekYmd.ToString() <> String.Empty Then
                    TanTekStr = CommonDocumentPrint.ChangeWareki(CDate(ent.TanTekYmd.ToString())) '和暦に変換する
                    row("TanTekYmd") = TanTekStr
                End If

                row("SeaTran") = ent.SeaCorrectionName

                ' FirstOrChange is compared with the number 1, so "1" matches. For any other value
                ' the week correction and ICT name columns stay DBNull.
                If ent.FirstOrChange = 1 Then
                    row("WeekCorrectionName") = ent.WeekCorrectionName 'WEEKCORRECTION
                    row("IctFlagName") = ent.IctFlagName
                End If

                tbl.Rows.Add(row)

            Catch ex As System.ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return tbl
        End Function

        ''' <summary>
        ''' 見積書明細部データ作成
        ''' </summary>
        ''' <param name="ent">見積書用データ</param>
        Private Function MakeMitumoriDataDetailMain(ByVal ent As DocumentPrintEntity) As DataTable
            Dim tbl As New DataTable(SetTableName(2))

            Try
                SetMitumoriDataColumn(tbl)

                ' Exact string match on the work type code: only "081" takes the
                ' telecommunications branch, so "81" or "0081" go to the general branch.
                If ent.Kousyu.ToString = "081" Then
                    MakeMitumoriDataDetail(tbl, ent) '通信設備
                Else
                    MakeMitumoriDataNormalIndustrialSpecies(tbl, ent) '一般土木および機械設備
                End If

            Catch ex As Exception
                ' 例外をログに出力
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return tbl
        End Function

        ''' <summary>
        ''' Defines the detail table's eight columns before either detail builder runs, so those
        ''' builders can fill rows by these names. Volume and Kingaku are Decimal and Indent is
        ''' Integer, so a value that cannot convert to those types is rejected when it is assigned
        ''' to the row.
        ''' </summary>
        Private Sub SetMitumoriDataColumn(ByRef tbl As DataTable)
            Try
                ' --数量一覧--------------------------------
                tbl.Columns.Add("Indent", GetType(Integer))
                tbl.Columns.Add("Himoku1", GetType(String))
                tbl.Columns.Add("Himoku2", GetType(String))
                tbl.Columns.Add("Himoku3", GetType(String))
                tbl.Columns.Add("Volume", GetType(Decimal))
                tbl.Columns.Add("Tani", GetType(String))
                tbl.Columns.Add("Kingaku", GetType(Decimal))
                tbl.Columns.Add("Tekiyo", GetType(String))
                ' -----------------------------------------

            Catch ex As Exception
                ' 例外をログに出力
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
    End Class

End Namespace
