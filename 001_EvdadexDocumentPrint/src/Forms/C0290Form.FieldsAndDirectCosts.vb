' Builds the direct-construction-cost part of a breakdown report for a document-print form, and
' holds the many accumulator tables that part fills. The first-sheet (suryo1/kingaku) and
' second-sheet (suryo2/kingaku2) amounts go to separate table families: S tables take the stored
' amounts and T tables take recalculated ones. Form start-up sets the title, clears inputs, fills
' combo lists and grids, and reads _initData, which SettingInitializeData copies from
' InitializeData. HimokuReadDirect reads detail, title and breakdown data, adds each row's amounts
' into the report tables, feeds unit-price rows into the breakdown lists, and then derives the
' display expense tables from the report tables.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.ApplicationMessages
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Enums
Imports Evdadex.DocumentPrint.Forms.Common
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Private reportData As DataSet = New DataSet
    ' 初期値データ保持クラス
    'クエリーの引数と条件
    Private _baseParameter As New DocumentPrintEntity
    '検査写真種別区分（1:5枚写真、2:1枚写真）
    Private _reportKbn As Integer = 0
    '共通仮設工事費のデータ件数（情報データ）
    Private _commonTemporaryConstructionEx As Boolean = False
    '直工工事費のデータ件数
    Private _directConstructionDataCnt As Integer = 0
    '計算式リスト
    Private _calckeihiList As New DocumentPrintDefinition.CalcKeihiList
    '経費リスト
    Private _keihiList As New DocumentPrintDefinition.KeihiList
    '項目リスト
    Private _himokuList As New DocumentPrintDefinition.Himoku
    '地区コードリスト
    Private _AreaList As New DocumentPrintDefinition.AreaList

    '直接工事費のテーブル作成_名称マスタから設定
    '直接工事費テーブル（終工時）
    Private _directConstructionCosts As Hashtable = New Hashtable
    '直接工事費テーブル（更新又は最新可変時。１枚金額（最新時完工変更分）及び原契約時）
    Private _directConstructionCostsS1 As Hashtable = New Hashtable
    '直接工事費テーブル（利益又は減額が発生している時）
    Private _directConstructionCostsS2 As Hashtable = New Hashtable

    '直接工事費テーブル（更新又は最新可変時。１枚金額（最新総額）（更新時完工変更分）及び完成時）
    Private _directConstructionCostsT1 As Hashtable = New Hashtable

    '直接工事費テーブル（利益又は減額が発生している時）
    Private _directConstructionCostsT2 As Hashtable = New Hashtable

    '共通仮設費テーブル
    Private _commonTemporaryConstruction As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '共通仮設費テーブル（更新又は最新可変時。１枚金額（最新時完工変更分）及び原契約時）
    Private _commonTemporaryConstructionS1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '共通仮設費テーブル（既定又は減額が発生している時）
    Private _commonTemporaryConstructionS2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '共通仮設費テーブル（更新又は最新可変時。１枚金額（最新総額）（更新時完工変更分）及び完成時）
    Private _commonTemporaryConstructionT1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '共通仮設費テーブル（既定又は減額が発生している時）
    Private _commonTemporaryConstructionT2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '内訳書データのテーブル作成_名称マスタ、DBから設定
    '直接工事費テーブル（終工時）
    Private _reportDirectConstructionCosts As Hashtable = New Hashtable
    '直接工事費テーブル（更新又は最新可変時。１枚金額（最新時完工変更分）及び原契約時）
    Private _reportDirectConstructionCostsS1 As Hashtable = New Hashtable
    '直接工事費テーブル（利益又は減額が発生している時）
    Private _reportDirectConstructionCostsS2 As Hashtable = New Hashtable

    '直接工事費テーブル（更新又は最新可変時。１枚金額（最新総額）（更新時完工変更分）及び完成時）
    Private _reportDirectConstructionCostsT1 As Hashtable = New Hashtable

    '直接工事費テーブル（利益又は減額が発生している時）
    Private _reportDirectConstructionCostsT2 As Hashtable = New Hashtable

    '共通仮設費テーブル
    Private _reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '共通仮設費テーブル（更新又は最新可変時。１枚金額（最新時完工変更分）及び原契約時）
    Private _reportCommonTemporaryConstructionS1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '共通仮設費テーブル（既定又は減額が発生している時）
    Private _reportCommonTemporaryConstructionS2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '共通仮設費テーブル（更新又は最新可変時。１枚金額（最新総額）（更新時完工変更分）及び完成時）
    Private _reportCommonTemporaryConstructionT1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '共通仮設費テーブル（既定又は減額が発生している時）
    Private _reportCommonTemporaryConstructionT2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '表示経費テーブル（直接工事費）
    Private _dispExpensesDirectS1 As Dic3(Of String, String, Decimal) =
                                                        New Dic3(Of String, String, Decimal)
    '総括表の各種経費データを作成（直接工事費）
    Private _dispExpensesDirectT1 As Dic3(Of String, String, Decimal) =
                                                        New Dic3(Of String, String, Decimal)
    ''' <summary>
    ''' Filled from _reportDirectConstructionCostsT2 at the end of HimokuReadDirect, just as the T1
    ''' and S1 display tables are filled from their matching report tables.
    ''' </summary>
    Private _dispExpensesDirectT2 As Dic3(Of String, String, Decimal) =
                                                        New Dic3(Of String, String, Decimal)

    '表示経費テーブル（共通仮設費）
    Private _dispExpensesCommonT1 As Dic3(Of String, String, Decimal) =
                                                        New Dic3(Of String, String, Decimal)
    ''' <summary>
    ''' Common-temporary counterparts of the direct display tables, using the same Dic3 shape of two
    ''' String keys mapping to a Decimal amount.
    ''' </summary>
    Private _dispExpensesCommonT2 As Dic3(Of String, String, Decimal) =
                                                        New Dic3(Of String, String, Decimal)
    Private _dispExpensesCommonS1 As Dic3(Of String, String, Decimal) =
                                                        New Dic3(Of String, String, Decimal)

    '共通仮設費で印字する明細データ（条件:「共通仮設費」として保持している項目以外の明細を一旦「中分類：0400」にて保持したもの）
    Private _wkReportCommonTemporaryConstruction As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)

    '落札率（完工契約金額の計算に使用）
    Private _rakusatuRate As Double = 1
    '落札率計算のために使用
    Private _rakusatuKingaku1 As Decimal = 0

    '経費項目作成用のディクショナリーを作成
    Private _workExpensesBasic As New Dictionary(Of String, DocumentPrintEntity)
    '直接工事費
    Private _workExpensesDirect As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '更新又は最新可変時における１枚目工期
    Private _workExpensesDirectS1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '共通仮設費
    Private _workExpensesCommon As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '更新又は最新可変時における１枚目工期
    Private _workExpensesCommonS1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '内訳書で作成する直接工事費計の汎用ハッシュテーブル（ヘッダーにメモリーしておく）
    Private _workAllChoku As Hashtable = New Hashtable
    ''' <summary>
    ''' First-sheet counterpart of _workAllChoku, for the updated or latest-variable period,
    ''' following the S1 naming used by the other work tables.
    ''' </summary>
    Private _workAllChokuS1 As Hashtable = New Hashtable
    '既定又は減額が発生している時（DB更新後）
    '直接工事費
    Private _workExpensesDirectS2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '共通仮設費
    Private _workExpensesCommonS2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '内訳書で作成する直接工事費計の汎用ハッシュテーブル（ヘッダーにメモリーしておく）
    Private _workAllChokuS2 As Hashtable = New Hashtable
    '最新可変時及び完工変更時
    '直接工事費
    Private _workExpensesDirectT1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '共通仮設費
    Private _workExpensesCommonT1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '内訳書で作成する直接工事費計の汎用ハッシュテーブル（ヘッダーにメモリーしておく）
    Private _workAllChokuT1 As Hashtable = New Hashtable
    '利益又は減額が発生している時
    '直接工事費
    Private _workExpensesDirectT2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '共通仮設費
    Private _workExpensesCommonT2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
    '内訳書で作成する直接工事費計の汎用ハッシュテーブル（ヘッダーにメモリーしておく）
    Private _workAllChokuT2 As Hashtable = New Hashtable

    '更新又は最新可変時に印字する更新部分の工事費データを保持する変数を準備
    Private _workConstructionS1 As Hashtable = New Hashtable
    '既定又は減額が発生している時の工事費データを保持する変数を準備
    Private _workConstructionS2 As Hashtable = New Hashtable
    '最新可変時及び完工変更時
    Private _workConstructionT1 As Hashtable = New Hashtable
    '利益又は減額が発生している時
    Private _workConstructionT2 As Hashtable = New Hashtable
    '地区数カウント
    Private _workAreaCnt As Integer = 0
    'コンボリスト設定変更用フラグ
    Private _comboChangeFlg As Boolean = False

    Private _initDispFlg As Boolean = True

    'イベント処理全体制御（主にクリアメソッドを動作させるために使用する）
    Private _eventFlg As Boolean = True

#Region " Overrides "

    ''' <summary>
    ''' Calls the base initialization before the local one, so the base form's setup is done before
    ''' InitializeLocalForm clears inputs and fills lists and grids.
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        'Formに関わる初期化処理
        InitializeLocalForm()
    End Sub

    ''' <summary>
    ''' 画面起動時に渡された情報があれば処理する
    ''' </summary>
    Protected Overrides Sub SettingInitializeData()
        ' When no start-up data was passed, _initData keeps whatever value it already had.
        If Me.InitializeData IsNot Nothing Then
            ' CType throws InvalidCastException if the start-up object is not a
            ' DocumentPrintEntity.
            Me._initData = CType(Me.InitializeData, DocumentPrintEntity)
        End If
    End Sub

#End Region   ' Overrides

#Region " Form特有の関数・処理など "

    ''' <summary>
    ''' フォーム初期設定
    ''' </summary>
    Private Sub InitializeLocalForm()
        ' Any failure during set-up is logged and shown to the user here and is not rethrown.
        Try

            '画面Formタイトル設定
            Dim divisionKbn As Integer = Integer.Parse(Me._initData.WorkKubun.ToString)
            ' WorkKubun must be numeric text, or Integer.Parse throws into the catch below. The
            ' number is cast to the WorkKbn enum, and the enum's name is the lookup key for the
            ' division name. A value that the enum does not define gives its digits as the name.
            Dim estimateDivision As String =
                Evdadex.Common.EstimateDivisionNames.GetValue(
                    CType(divisionKbn, DocumentPrintDefinition.WorkKbn).ToString)
            ' The designer text of the form is used as a format template, so it needs a {0}
            ' placeholder for the division name to appear. Without one the title stays unchanged.
            Me.Text = String.Format(Me.Text, estimateDivision)

            'コントロールの初期化
            MyBase.ClearInputItems()

            'コンボリスト設定
            Call Me.SetComboBoxListItems()

            '複数工事
            Me.SettingGappeiConstractionData()

            '内訳書部分（DataGridViewEx）を設定
            Call Me.SettingKoukuDataGridViewEx()
            '施工・完工日指定部分
            Me.KojiNbrLabelEx2.Text = NewKojiNbr    '先頭にゼロ無
            Me.BeforPayRateTextBoxEx.Text = Maebarai
            Me.ConsumptionTaxTextBoxEx.Text = Shohizei

            'Cb_Kasen_UnitValueDataGridViewEx　Cb_Kasen_Kei_UnitValueDataGridViewEx　初期化
            Call SettingKoukuDataGridViewExToSetComboboxList()

        Catch ex As Exception
            ' Logs the error before showing the error screen, so the error is recorded even if the
            ' screen display fails.
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try

    End Sub
#Region "内訳書帳票データ作成"


#Region "直接工事費"

#Region "項目データの作成"

    ''' <summary>
    '''  明細データを作成クラスに移行
    ''' </summary>
    Private Function SetDirectDetailData(ByVal rowData As DataRow, ByVal volume As Decimal) As DirectConstructionDataEditEntity
        ' The blank entity created here is replaced by the one built below. Because the catch
        ' rethrows, the caller never receives a partly filled entity.
        Dim detailEntity As New DirectConstructionDataEditEntity

        Try
            ' Suryo1 comes from the volume argument, not from the row's suryo1 column, so callers
            ' can pass an adjusted quantity. Each numeric column goes through ToString and then
            ' CInt, CDec, CDbl or Integer.Parse. A DBNull or non-numeric value therefore throws,
            ' so every numeric column must hold a value. Codes and remark fields are trimmed;
            ' names and specifications are kept as stored.
            detailEntity = New DirectConstructionDataEditEntity With
                {
                    .ContractId = rowData("contract_id").ToString,
                    .WorkKubun = rowData("work_kbn").ToString,
                    .TypeNbr = rowData("type_nbr").ToString,
                    .KoujiNbr = Trim(rowData("kouji_nbr").ToString),
                    .Nbr = Integer.Parse(rowData("nbr").ToString),
                    .KousyuNbr = CInt(rowData("kousyu_nbr").ToString),
                    .SyubetsuNbr = Trim(rowData("syubetsu_nbr").ToString),
                    .Meisyo = rowData("meisyo").ToString,
                    .Kikaku = rowData("kikaku").ToString,
                    .Tekiyo1 = rowData("tekiyo1").ToString,
                    .Tekiyo2 = rowData("tekiyo2").ToString,
                    .Suryo1 = volume,
                    .Suryo2 = CDbl(rowData("suryo2").ToString),
                    .TaniCode = rowData("tani_code").ToString,
                    .TaniName = rowData("tani_name").ToString,
                    .KeijyoRitsu = CDec(rowData("keijyo_ritsu").ToString),
                    .Roumu = CDec(Trim(rowData("roumu").ToString)),
                    .KeihiKbn = rowData("keihi_kbn").ToString,
                    .KadouKbn1 = CDec(rowData("kadou_kbn1").ToString),
                    .KadouKbn2 = CInt(rowData("kadou_kbn2").ToString),
                    .KadouKbn3 = CInt(rowData("kadou_kbn3").ToString),
                    .KadouKbn4 = CInt(rowData("kadou_kbn4").ToString),
                    .TikuCode = rowData("tiku_code").ToString,
                    .TanTekYmd = rowData("tan_tek_ymd").ToString,
                    .Tanka = CDbl(rowData("tanka").ToString),
                    .Kingaku = CDec(rowData("kingaku").ToString),
                    .Tanka2 = CDbl(rowData("tanka2").ToString),
                    .Kingaku2 = CDec(rowData("kingaku2").ToString),
                    .Bikou1 = Trim(rowData("bikou1").ToString),
                    .Bikou2 = Trim(rowData("bikou2").ToString),
                    .Bikou3 = Trim(rowData("bikou3").ToString),
                    .Bikou4 = Trim(rowData("bikou4").ToString),
                    .TaiwaSentakuJyoken = rowData("taiwa_sentaku_jyoken").ToString,
                    .TaiwaKumiawase = Trim(rowData("taiwa_kumiawase").ToString),
                    .TeikyomotoCode = Trim(rowData("teikyomoto_code").ToString)
                }

        Catch ex As Exception
            Logger.WriteError(ex)
            ' Rethrows with the original stack trace after logging, so the caller decides how to
            ' handle a bad row.
            Throw
        End Try

        Return detailEntity

    End Function

#End Region

    ''' <summary>
    ''' 帳票データの作成（直接工事費）
    ''' </summary>
    Private Sub HimokuReadDirect(construction As DataTable, areaCnt As Integer)

        ' Covers the whole build. Errors are logged and then passed to the caller, so a failure
        ' leaves the report tables partly accumulated.
        Try

            ' SetUchiwakeDataColumn defines this table's breakdown columns before any rows exist.
            Dim wkDetailDataTable As New DataTable("WK_DETAILS")

            ' Console markers bracket the direct-cost pass and each unit-price row, which makes
            ' the order of processing visible in a debug console.
            Console.WriteLine("※※※　直接工事費　START ※※※")

            ' Per-row construction detail, with suryo, kingaku, shinki_kosyu_flg, keihi_kbn and
            ' related columns.
            Dim rowDetail As DataTable = Nothing    '工事詳細データテーブル
            ' Breakdown title rows. They are searched by common_code and taiwa_kumiawase for the
            ' rounding code, and passed on to the unit-price addition.
            Dim titleData As DataTable = Nothing    '内訳書タイトルデータテーブル
            ' Breakdown detail rows, which are only passed through to
            ' AdditionSekoUchiawakeDataDirect.
            Dim breakdownData As DataTable = Nothing '内訳書詳細データテーブル

            '内訳書データテーブルの項目定義
            Call Me.SetUchiwakeDataColumn(wkDetailDataTable)

            'DBから工事詳細情報を取得
            rowDetail = Me.GetDetailData

            ' One "local" operator serves both reads and is disposed once both tables are fetched.
            ' The DataTables stay usable afterwards because they hold their rows in memory.
            Using dataOpe As New DocumentPrintDataOperator("local")
                'DBから内訳書タイトルデータを取得
                titleData = Me.GetBreakdownTitleData(dataOpe, areaCnt)

                'DBから内訳書詳細データを取得
                breakdownData = Me.GetBreakdownDetailData(dataOpe, areaCnt)
            End Using

            'レポートハッシュテーブルのクリア
            Me.ClearReportDirectConstructionCosts(areaCnt)

            ' Declared outside the loop but reassigned from keihi_kbn at the start of every
            ' processed row, so no value carries over between rows.
            Dim strKeihiKbn As String = String.Empty

            'レポートハッシュテーブルのクリア
            ClearReportDirectConstructionCosts(areaCnt)

            '直工内訳データが存在する場合
            If rowDetail IsNot Nothing AndAlso rowDetail.Rows.Count > 0 Then

                ' Only rows whose kousyu_nbr converts to 6 are processed; both "6" and "06"
                ' qualify. All other rows add nothing to any table.
                For Each row As DataRow In rowDetail.Rows

                    ' Created fresh for each row. Its second-sheet volume, unit price and amount
                    ' are set only when suryo2 is nonzero.
                    Dim projDetailEntity As New ConstructionDetailEntity

                    '工種番号が「06」の場合
                    If CInt(row.Item("kousyu_nbr").ToString) = 6 Then

                        'common_codeと一致するタイトル行を検索するために文字列を整形
                        Dim commonCode As String = Parse.ToString(row.Item("syubetsu_nbr"), False).Trim
                        '見出し単価区分が手入力または見出し単価の取込単価の場合、丸め処理を行う
                        Dim marumeFlg As Boolean = False

                        '経費項目を再設定
                        strKeihiKbn = row.Item("keihi_kbn").ToString()

                        ' Starts as the zero value of the enum. It stays zero unless the code
                        ' begins with "U" or "T" and the user unit-price type is looked up.
                        Dim sekoUnitPriceType As Evdadex.Common.UserCommonCodeDataTypes = CType(0, Evdadex.Common.UserCommonCodeDataTypes)
                        ' syubetsu_nbr must be non-empty here, because Substring(0, 1) on an empty
                        ' code throws and the catch logs and rethrows it.
                        If CommonFunctions.MatchingValues(commonCode.Substring(0, 1), {"U", "T"}) Then ' 見出し単価区分が手入力または見出し単価の取込単価の場合

                            '施工単価が手入力の場合、小数点以下の丸め処理を行う？

                            ' 工事施工単価タイプ区分取得
                            sekoUnitPriceType = Evdadex.Common.Utilities.GetUserUnitPriceType(Parse.ToString(Me._initData.WorkKubun, False), Parse.ToString(Me._initData.ConstructionNumber, False), commonCode)

                            ' The rounding check runs only for unit-price types other than
                            ' EstimationUnitPriceFile and UnitPriceUtilization. Otherwise
                            ' marumeFlg stays False.
                            If sekoUnitPriceType <> Evdadex.Common.UserCommonCodeDataTypes.EstimationUnitPriceFile AndAlso
                                sekoUnitPriceType <> Evdadex.Common.UserCommonCodeDataTypes.UnitPriceUtilization Then
                                Dim taiwaKumiawase As String = Parse.ToString(row.Item("taiwa_kumiawase"), False).Trim
                                ' Builds a DataTable.Select filter. For example, commonCode "U12"
                                ' and combination "A" give common_code = 'U12' And taiwa_kumiawase
                                ' = 'A'.
                                Dim whereText As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode, "taiwa_kumiawase", taiwaKumiawase)
                                Dim marumeCodeData() As DataRow = titleData.Select(whereText)
                                ' Both the null check and the count guard must pass before the
                                ' first element is read. Only the first matching title row decides
                                ' the flag, and only a marume_code of "3" turns rounding on.
                                If Not CommonFunctions.IsNull(marumeCodeData) Then
                                    If marumeCodeData.Count > 0 Then
                                        '該当データがあり
                                        If marumeCodeData(0)("marume_code").ToString = "3" Then
                                            '丸め処理対象の場合
                                            marumeFlg = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Rows flagged "*" add kingaku2 unchanged to both S2 and T2, as line
                        ' amounts and as subtotals. They skip the recalculation and add nothing to
                        ' S1 or T1.
                        If row.Item("shinki_kosyu_flg").ToString = "*" Then
                            'レポートハッシュテーブルに直接工事費を加算（更新又は最新可変及び完工変更部分。１枚金額（更新時完工変更分））
                            CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsS2, strKeihiKbn, CDec(row.Item("kingaku2").ToString))

                            'レポートハッシュテーブルに直接工事費を加算（更新又は最新可変及び完工変更部分。１枚金額（最新総額））
                            CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsT2, strKeihiKbn, CDec(row.Item("kingaku2").ToString))


                            'レポートハッシュテーブルの直接工事費に小計を加算（更新又は最新可変及び完工変更部分。１枚金額（更新時完工変更分））
                            CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsS2, strKeihiKbn, CDec(row.Item("kingaku2").ToString))


                            'レポートハッシュテーブルの直接工事費に小計を加算（更新又は最新可変及び完工変更部分。１枚金額（最新総額））
                            CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsT2, strKeihiKbn, CDec(row.Item("kingaku2").ToString))

                        Else
                            ' Empty lists filled in by CalcHoseiKingaku_Direct. Index 0 holds the
                            ' first-sheet amount and index 1 the second-sheet amount.
                            Dim retValue As New List(Of Decimal)
                            ' Recalculated unit prices as text, indexed the same way as retValue.
                            Dim retTanka As New List(Of String)
                            ' 工事施工単価、金額の変動チェック
                            CalcHoseiKingaku_Direct(row, retValue, retTanka, marumeFlg)
                            ' suryo1 must convert to Decimal. With a zero first-sheet quantity,
                            ' the row adds nothing to S1 or T1. S1 receives the stored kingaku and
                            ' T1 the recalculated retValue(0).
                            If CDec(row("suryo1")) <> 0 Then
                                '更新又は最新可変及び完工変更部分。１枚金額（更新時完工変更分）
                                'レポートハッシュテーブルに直接工事費を加算
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(
                                    _reportDirectConstructionCostsS1, strKeihiKbn, CDec(row.Item("kingaku").ToString))

                                '更新又は最新可変及び完工変更部分。１枚金額（更新時完工変更分）
                                'レポートハッシュテーブルの直接工事費に小計を加算
                                CommonDocumentPrint.CalcReportDirectTotal(
                                    _reportDirectConstructionCostsS1, strKeihiKbn, CDec(row.Item("kingaku").ToString))

                                '更新又は最新可変及び完工変更部分。１枚金額（最新総額）
                                'レポートハッシュテーブルに直接工事費を加算
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsT1,
                                    strKeihiKbn, retValue(0))

                                '更新又は最新可変及び完工変更部分。１枚金額（最新総額）
                                'レポートハッシュテーブルの直接工事費に小計を加算
                                CommonDocumentPrint.CalcReportDirectTotal(
                                    _reportDirectConstructionCostsT1, strKeihiKbn, retValue(0))

                            End If

                            ' When suryo2 is nonzero, retValue and retTanka must each have at
                            ' least two entries. S2 gets the stored kingaku2 and T2 the
                            ' recalculated retValue(1).
                            If CDec(row.Item("suryo2")) <> 0 Then
                                projDetailEntity.Volume2 = row.Item("suryo2").ToString

                                ' Takes the recalculated second-sheet unit price, not the stored
                                ' tanka2.
                                projDetailEntity.Tanka2 =
                                    retTanka(1)

                                ' The recalculated amount is stored as text with CStr, for example
                                ' 1234.5 becomes "1234.5".
                                projDetailEntity.Kingaku2 =
                                    CStr(retValue(1))

                                '更新又は最新可変及び完工変更部分。１枚金額（更新時完工変更分）
                                'レポートハッシュテーブルに直接工事費を加算
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsS2, strKeihiKbn, CDec(row.Item("kingaku2").ToString))

                                '更新又は最新可変及び完工変更部分。１枚金額（更新時完工変更分）
                                'レポートハッシュテーブルの直接工事費に小計を加算
                                CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsS2, strKeihiKbn, CDec(row.Item("kingaku2").ToString))

                                '更新又は最新可変及び完工変更部分。１枚金額（最新総額）
                                'レポートハッシュテーブルに直接工事費を加算
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCostsT2,
                                                        strKeihiKbn, retValue(1))

                                '更新又は最新可変及び完工変更部分。１枚金額（最新総額）
                                'レポートハッシュテーブルの直接工事費に小計を加算
                                CommonDocumentPrint.CalcReportDirectTotal(_reportDirectConstructionCostsT2,
                                                          strKeihiKbn, retValue(1))

                            End If

                        End If

                        '直接工事で施工単価印字を行うのは　経費項目：10000000または　70000000の場合
                        If strKeihiKbn = "10000000" OrElse
                            strKeihiKbn = "70000000" Then
                            '工事施工単価の場合
                            Console.WriteLine("※※※　直工施工単価　START ※※※" & row.Item("syubetsu_nbr").ToString.Trim)

                            ' 見出し単価区分が手入力または見出し単価の取込単価の場合、工事施工単価を計算
                            If CommonFunctions.MatchingValues(commonCode.Trim.Substring(0, 1), {"U", "T"}) Then

                                ' 見出し単価区分が「手入力」の場合は「Common」、共通名称マスタにて
                                ' 見出し単価区分が「見出し単価の取込み」の場合「タイトル」にて、マスタ種類を取得する
                                Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(commonCode, True)

                                '工事施工単価タイプ区分取得
                                sekoUnitPriceType = CType(0, Evdadex.Common.UserCommonCodeDataTypes)
                                ' Only codes beginning with "U" get a unit-price type here. "T"
                                ' codes keep the zero value.
                                If commonCode.Trim.Substring(0, 1) = "U" Then
                                    sekoUnitPriceType = Evdadex.Common.Utilities.GetUserUnitPriceType(Parse.ToString(Me._initData.WorkKubun, False), Parse.ToString(Me._initData.ConstructionNumber, False), commonCode)
                                End If

                                '複数工事の場合
                                Dim commonCode2 As String = commonCode

                                '対話選択条件
                                Dim taiwaSentakuJyoken As String = Parse.ToString(row.Item("taiwa_kumiawase"), False).Trim

                                ' 数量（1枚目）「原契約時」～「更新又は最新可変時及び完工変更部分（最新総額）」処理
                                '数量単位がC1ならば、小数点を移動すべき

                                Dim suryo1 As List(Of Double) = New List(Of Double)
                                ' Quantities with unit name "C1" are stored scaled by 100, so both
                                ' sheets are divided, for example 250 becomes 2.5. Index 0 is the
                                ' first-sheet quantity and index 1 the second.
                                If row.Item("tani_name").ToString = "C1" Then
                                    suryo1.Add(Parse.ToDouble(row.Item("suryo1"), False) / 100)
                                    suryo1.Add(Parse.ToDouble(row.Item("suryo2"), False) / 100)
                                Else
                                    suryo1.Add(Parse.ToDouble(row.Item("suryo1"), False))
                                    suryo1.Add(Parse.ToDouble(row.Item("suryo2"), False))
                                End If

                                ' The "*" flag is passed on, so the unit-price addition can treat
                                ' flagged rows the same way the cost totals above do.
                                Dim shinkiFlg As Boolean = False
                                If row.Item("shinki_kosyu_flg").ToString = "*" Then
                                    shinkiFlg = True
                                End If
                                '加算処理を行い、各リストを更新する
                                AdditionSekoUchiawakeDataDirect(shinkiFlg, commonCode2,
                                                  taiwaSentakuJyoken, suryo1(0),
                                                  suryo1(1), titleData, breakdownData)

                            End If

                        End If
                    End If

                Next

                ' The area count is turned into text by ChangeStrings and then converted back with
                ' CInt. Its result must therefore be numeric text.
                Dim ToKeihiKbn As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

                '「更新又は最新可変時及び完工変更部分（最新総額）」の１枚金額に「直接工事費計」を表示する場合は、下記追加
                SetDispExpensesTableDirectT2(CInt(ToKeihiKbn), _reportDirectConstructionCostsT2)

                '「更新又は最新可変時及び完工変更部分（最新総額）」の常に「直接工事費計」を表示する場合は、下記追加
                SetDispExpensesTableDirectT1(CInt(ToKeihiKbn), _reportDirectConstructionCostsT1)

                ' The display tables are built in the order T2, T1, S1, and only when detail rows
                ' exist. With no rows, the display tables are left as they were.
                SetDispExpensesTableDirectS1(CInt(ToKeihiKbn), _reportDirectConstructionCostsS1)

            End If

        Catch ex As Exception
            ' Logs before rethrowing, so the caller sees the exception after it has been recorded.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region
#End Region ' 帳票データ作成

#End Region ' Form特有の関数

End Class
End Namespace
