' Loads an estimate's header, expense figures and detail rows into the form, and saves a new
' estimate to the database. Header data comes from one of two sources. GetConstractionDataMain
' reads construction data and also builds the _Header print entity. GetGeneralCivilEngineeringData
' reads general civil engineering data, renames its columns to the same names, and shows the
' _Expense totals. GetGeneralCivilEngineeringDetailData rebuilds _DetailData for the breakdown
' grid. GetConstructionlist fills the list grid and sets _NewNo. InsertEstimateData writes the
' header and its detail rows in one transaction. Every query goes through a
' DocumentPrintDataOperator opened in a Using block, and the methods share form state through
' _initData, _Header, _Expense, _DetailData and _MotoKojiNbr.
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.Controls
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
    Partial Public Class C0210Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "クラス内定数定義"
        ''' <summary>
        ''' Index into _Expense of the entry that GetGeneralCivilEngineeringData reads for the
        ''' disposal, site management, expense and supplies fields of the common-cost group box.
        ''' </summary>
        Private Const CombinedSlot As Integer = 10
#End Region

#Region "クラス内共有変数定義"

#End Region

#Region "クラス内変数定義"
        ' ''' <summary>ヘッダー情報を設定済みかどうか</summary>
#End Region

        ''' <summary>
        ''' 構築データを取得
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetConstractionDataMain()
            Try
                Dim ret As DataTable = Nothing

                ' The query is keyed by _initData, so _initData must already hold the construction
                ' number before this call.
                ret = GetConstractionData()
                ' _MotoKojiNbr is set from _initData whether or not any row comes back, so it
                ' holds the requested number even when nothing is displayed.
                _MotoKojiNbr = _initData.ConstructionNumber

                ' With no rows, the controls, _Header and _GetHeadFlg all keep their previous
                ' values.
                If ret IsNot Nothing Then
                    If ret.Rows.Count > 0 Then
                        ' Fills HyodaiTabPage from the result and passes PrintDetailGroupBox as
                        ' the third argument; GetUserMasterDataMail fills that group box
                        ' separately.
                        DisplayData(Me.HyodaiTabPage, ret, {Me.PrintDetailGroupBox})
                        '歩掛り率チェック  
                        If Me.HirituTextBoxEx.Text.Equals(String.Empty) Then
                            ' The rate box falls back to "1.000" when it is empty or not numeric.
                            ' For example, "abc" becomes "1.000", while "1.2" is kept as it is.
                            Me.HirituTextBoxEx.Text = "1.000"
                        Else
                            If Not IsNumeric(Me.HirituTextBoxEx.Text) Then
                                Me.HirituTextBoxEx.Text = "1.000"
                            End If
                        End If
                        '単価適用年月
                        Dim culture As New System.Globalization.CultureInfo("ja-JP", True)
                        ' Setting the Japanese calendar makes "gg" print the era name and "yy" the
                        ' year within that era, not the Gregorian year.
                        culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
                        Dim obTanDate As Date
                        Dim obTanDate2 As Date

                        ' CDate throws if tan_tek_ymd is null or cannot be parsed; the Catch below
                        ' logs the error and rethrows it.
                        obTanDate = CDate(ret.Rows(0).Item("tan_tek_ymd"))
                        Dim stTanDate As String = obTanDate.ToString("ggyy年MM月dd日", culture)
                        ' The first year of an era is rewritten as "01年", so it has the same
                        ' two-digit year width as the other years.
                        stTanDate = Replace(stTanDate, "元年", "01年")
                        Me.TankaTekiyoTextBoxEx.Text = stTanDate

                        ' tan_tek_ymd2 holds only a year and month. Appending "/01" gives CDate a
                        ' full date on the first of that month, and only the era, year and month
                        ' are then formatted.
                        obTanDate2 = CDate(ret.Rows(0).Item("tan_tek_ymd2") & "/01")
                        Dim stTanDate2 As String = obTanDate2.ToString("ggyy年MM月", culture)
                        stTanDate2 = Replace(stTanDate2, "元年", "01年")
                        Me.KakakuKankoTextBoxEx.Text = stTanDate2

                        '--印刷用ヘッダー項目保存--
                        _Header = New DocumentPrintEntity
                        ' Every header field is read from the first row only; any further rows are
                        ' ignored.
                        _Header.WorkKubun = ret.Rows(0).Item("work_kbn").ToString            '工事区分
                        _Header.TypeNbr = ret.Rows(0).Item("type_nbr").ToString              'タイプNo
                        _Header.ConstructionNumber = ret.Rows(0).Item("kouji_nbr").ToString  '工事No
                        _Header.KojiName = ret.Rows(0).Item("kouji_name").ToString           '工事名
                        _Header.KojiPlace = ret.Rows(0).Item("kouji_basyo").ToString         '工事場所
                        _Header.OrderOrgan = ret.Rows(0).Item("hatyu").ToString              '発注機関
                        _Header.Kurai = ret.Rows(0).Item("kurai").ToString                   '位
                        _Header.Kousyu = ret.Rows(0).Item("kousyu").ToString                 '工種
                        ' CInt and CDec on the text throw when a column is empty or non-numeric,
                        ' so a header with a blank numeric field fails to load.
                        _Header.ExpensesCorrectionRate = CInt(ret.Rows(0).Item("keihi_ritsu").ToString) '経費率
                        _Header.AreaCorrection = ret.Rows(0).Item("tiku_hosei").ToString    '地区補正
                        _Header.ImageUp = ret.Rows(0).Item("image_up").ToString             'イメージアップ
                        _Header.JikiHosei = CInt(ret.Rows(0).Item("jiki_hosei").ToString)   '事業加算
                        _Header.TeichoHeight = CInt(ret.Rows(0).Item("takasa").ToString)    '低所得高齢者
                        _Header.SeaCorrection = ret.Rows(0).Item("kaijyo_hosei").ToString   '海上補正
                        _Header.BeforPayRate = CInt(ret.Rows(0).Item("maebarai").ToString)  '前払金
                        _Header.Hosyo = ret.Rows(0).Item("hosyou").ToString                 '保証
                        _Header.FirstOrChange = ret.Rows(0).Item("kouji_kbn").ToString      '初回、変更
                        _Header.AreaCode = ret.Rows(0).Item("tiku_code").ToString           '地区CD
                        _Header.AreaName = ret.Rows(0).Item("tiku_name").ToString           '地区名
                        _Header.TanTekYmd = ret.Rows(0).Item("tan_tek_ymd").ToString        '単価適用日
                        _Header.PricePublications = ret.Rows(0).Item("tan_tek_ymd2").ToString  '単価発行月
                        _Header.MakeDate = ret.Rows(0).Item("sakusei").ToString              '作成日
                        _Header.ShohiZei = CInt(ret.Rows(0).Item("shohi_zei").ToString)     '消費税（初回）
                        _Header.CommonTemporaryCostsFirst = ret.Rows(0).Item("kyo_hosei").ToString  '共通仮設費率補正
                        _Header.ImageCorrectionFirst = ret.Rows(0).Item("image_hosei").ToString     'イメージアップ
                        _Header.SiteManagementCosts = ret.Rows(0).Item("gen_hosei").ToString        '現場管理費率補正
                        _Header.GeneralManagementCosts = ret.Rows(0).Item("ipn_hosei").ToString     '一般管理費率補正
                        _Header.ConstractionCostsFirst = ret.Rows(0).Item("kouji_kakaku").ToString  '工事価格（初回）
                        _Header.CommonTemporaryCostsChange = ret.Rows(0).Item("kyo_hosei2").ToString  '変更時共通仮設費率補正
                        _Header.ImageCorrectionChange = ret.Rows(0).Item("image_hosei2").ToString     '変更時イメージアップ
                        _Header.SiteManagementCostsChange = ret.Rows(0).Item("gen_hosei2").ToString   '変更時現場管理費率補正
                        _Header.GeneralManagementCostsChange = ret.Rows(0).Item("ipn_hosei2").ToString  '変更時一般管理費率補正
                        _Header.ConstractionCostsChange = ret.Rows(0).Item("kouji_kakaku2").ToString    '変更時工事価格
                        _Header.PlanedMoney1 = CDec(ret.Rows(0).Item("yotei_kingaku1").ToString)        '予定金額１
                        _Header.ContractPrice1 = CDec(ret.Rows(0).Item("rakusatu_kingaku1").ToString)   '落札率による金額
                        _Header.Remarks = ret.Rows(0).Item("bikou").ToString  '備考
                        ' Converting through CInt normalizes the text, so "01" is stored as "1".
                        ' An empty flag throws here as well.
                        _Header.WeekCorrectionFirst = CStr(CInt(ret.Rows(0).Item("shukyu_flag").ToString))   '週休補正（初回）
                        _Header.WeekCorrectionChange = CStr(CInt(ret.Rows(0).Item("shukyu_flag2").ToString))   '週休補正（変更時）
                        _Header.ProductivityYears = CInt(ret.Rows(0).Item("productivity_years").ToString)   '歩掛適用年度
                        _Header.ExpensesAppliedYears = CInt(ret.Rows(0).Item("costs_years").ToString)   '経費適用年度
                        _Header.MachineAppliedYears = CInt(ret.Rows(0).Item("machine_years").ToString)   '機械経費適用年度
                        _Header.PrefecturesCode = ret.Rows(0).Item("prefectures_code").ToString   '都道府県コード
                        _Header.IctFlagFirst = ret.Rows(0).Item("ict_flag").ToString   'マイクロトンネル工法率（初回）
                        _Header.IctFlagChange = ret.Rows(0).Item("ict_flag2").ToString   'マイクロトンネル工法率（変更）
                        _Header.HotsummerRateFirst = ret.Rows(0).Item("hotsummer_rate").ToString   '暑中補正・初回
                        _Header.HotsummerRateChange = ret.Rows(0).Item("hotsummer_rate2").ToString   '暑中補正・変更
                        _Header.OrderOrganName = ret.Rows(0).Item("hatyu_name").ToString    '発注機関名
                        _Header.KousyuName = ret.Rows(0).Item("kousyu_name").ToString       '工種（名称）
                        _Header.TikuHoseiName = ret.Rows(0).Item("tiku_hosei_name").ToString  '地区補正名称
                        _Header.ImageUpName = ret.Rows(0).Item("image_up_name").ToString    'イメージアップ名称
                        _Header.HosyouName = ret.Rows(0).Item("hosyou_name").ToString       '保証名称
                        _Header.SeaCorrectionName = ret.Rows(0).Item("kaijyohosei_name").ToString  '海上補正名称
                        ' The connection name is set before the two CommonDocumentPrint calls that
                        ' follow, which receive this _Header.
                        _Header.DatabaseConnectionName = Me.DatabaseConnectionName
                        '週休補正情報の取得
                        Call CommonDocumentPrint.GetSyukyuHosei(_Header)
                        'ｉＣＴ率の取得
                        Call CommonDocumentPrint.GetIctRate(_Header)
                        ' _GetHeadFlg is set only after every header field has been copied and
                        ' both CommonDocumentPrint calls have returned without an exception.
                        _GetHeadFlg = True
                    End If
                End If
                ret.Dispose()
                ret = Nothing
            Catch ex As Exception
                ' The error is logged here and then rethrown, so the caller still sees the
                ' failure.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' 構築データを取得実行
        ''' </summary>
        ''' <remarks></remarks>
        Private Function GetConstractionData() As DataTable
            Dim ret As DataTable = Nothing
            Try
                ' The Using block disposes the data operator whether the query returns normally or
                ' throws.
                Using dac As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                    Try
                        ' The inner Catch rethrows to the outer Catch, which logs the error once
                        ' before rethrowing it.
                        ret = dac.GetConstructionData(_initData)
                    Catch ex As Exception
                        Throw ex
                    End Try
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            ' The result can be Nothing if the operator returns Nothing; the caller checks for
            ' that before reading rows.
            Return ret
        End Function


#Region "ユーザーマスタ情報の取得"


        ''' <summary>
        ''' ユーザーマスタ情報の取得
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetUserMasterDataMail()
            Try
                Dim ret As DataTable = Nothing

                ' The query uses the same _initData as the construction-data load.
                ret = GetUserMasterData()

                If ret IsNot Nothing Then
                    If ret.Rows.Count > 0 Then
                        ' The controls inside PrintDetailGroupBox are filled from the result; no
                        ' controls are passed for exclusion.
                        DisplayData(Me.PrintDetailGroupBox, ret, New Control() {})

                    End If
                End If
                ret.Dispose()
                ret = Nothing
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' ユーザーマスタ情報の取得
        ''' </summary>
        ''' <remarks></remarks>
        Private Function GetUserMasterData() As DataTable
            Dim ret As DataTable = Nothing
            Try
                Using dac As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                    Try
                        ' Exceptions are logged in the outer Catch and then rethrown, the same
                        ' pattern as GetConstractionData.
                        ret = dac.GetUserMasterData(_initData)
                    Catch ex As Exception
                        Throw ex
                    End Try
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return ret
        End Function

#End Region
#Region "内訳書データ取得処理"

        ''' <summary>
        ''' 内訳書データ取得
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetConstructionlist()
            Dim ret As DataTable = Nothing
            Dim _Entity As New DocumentPrintEntity
            Using dac As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                Try
                    ' The breakdown list query takes no argument, so it returns every row the
                    ' operator selects.
                    ret = dac.GetBreakdownDetailsData
                    ' _NewNo ends up as the KoujiNbr of the last row in the order the query
                    ' returns them. For example, rows 3, 5 and 7 leave 7, and the next step makes
                    ' it 8.
                    For Each obj As DataRow In ret.Rows
                        Me._NewNo = CInt(obj("KoujiNbr"))
                    Next
                    ' With an empty result the loop does not run, so whatever value _NewNo already
                    ' held is incremented.
                    _NewNo = _NewNo + 1
                Catch ex As Exception
                    Throw ex
                End Try
            End Using
            ' An empty result is bound too, so the list no longer shows a deleted estimate.
            If ret IsNot Nothing Then
                    '内訳書一覧
                    '工事データグリッドに表示
                    Me.KojiDataGridViewEx.DataSource = ret

            End If

        End Sub
#End Region
#Region "共通仮設費情報の取得"

        ''' <summary>
        ''' 一般土木データの取得
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetGeneralCivilEngineeringData()

            Dim ret As New DataTable()
            Dim ret1 As New DataTable()
            Dim dt1 As New DataTable()
            Dim ret2 As New DataTable()
            Dim _Entity As New BreakdownDetailsEntity

            Using dac As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                Try
                    ' The query is keyed by the construction number held in _initData.
                    _Entity.KoujiNumber = Me._initData.ConstructionNumber
                    ' Only Rows(0) is read below, so the query must return at least one row.
                    ' Otherwise Rows(0) throws, and the Catch at the end logs the error and
                    ' rethrows it.
                    ret = dac.GetGeneralCivilEngineeringData(_Entity)
                    ' These column names match the ones GetConstractionDataMain reads, so either
                    ' data source can fill HyodaiTabPage through DisplayData.
                    ret1.Columns.Add("tiku_name", GetType(String))
                    ret1.Columns.Add("kousyu", GetType(String))
                    ret1.Columns.Add("kouji_kbn", GetType(String))
                    ret1.Columns.Add("kouji_nbr", GetType(String))
                    ret1.Columns.Add("kouji_name", GetType(String))
                    ret1.Columns.Add("kouji_basyo", GetType(String))
                    ret1.Columns.Add("maebarai", GetType(String))
                    ret1.Columns.Add("jiki_hosei", GetType(String))
                    ret1.Columns.Add("takasa", GetType(String))
                    ret1.Columns.Add("image_up", GetType(String))
                    ret1.Columns.Add("tiku_hosei", GetType(String))
                    ret1.Columns.Add("keihi_ritsu", GetType(String))
                    ret1.Columns.Add("kaijyo_hosei", GetType(String))
                    ret1.Columns.Add("tan_tek_ymd", GetType(String))
                    ret1.Columns.Add("tan_tek_ymd2", GetType(String))
                    ret1.Columns.Add("hatyu", GetType(String))
                    ret1.Columns.Add("hosyou", GetType(String))
                    ret1.Columns.Add("shukyu_flag", GetType(String))
                    ret1.Columns.Add("shukyu_flag2", GetType(String))
                    ret1.Columns.Add("kyo_hosei", GetType(String))
                    ret1.Columns.Add("image_hosei", GetType(String))
                    ret1.Columns.Add("gen_hosei", GetType(String))
                    ret1.Columns.Add("ipn_hosei", GetType(String))
                    ret1.Columns.Add("kouji_kakaku", GetType(String))
                    ret1.Columns.Add("kyo_hosei2", GetType(String))
                    ret1.Columns.Add("image_hosei2", GetType(String))
                    ret1.Columns.Add("gen_hosei2", GetType(String))
                    ret1.Columns.Add("ipn_hosei2", GetType(String))
                    ret1.Columns.Add("kouji_kakaku2", GetType(String))
                    ret1.Columns.Add("shohi_zei", GetType(String))
                    ret1.Columns.Add("kurai_name", GetType(String))
                    ret1.Columns.Add("ict_flag", GetType(String))
                    ret1.Columns.Add("ict_flag2", GetType(String))
                    ret1.Columns.Add("hotsummer_rate", GetType(String))
                    ret1.Columns.Add("hotsummer_rate2", GetType(String))

                    ' A single row is built by copying each database column into its renamed
                    ' column. Values are stored as strings because every column was declared as
                    ' String.
                    Dim item As DataRow = ret1.NewRow
                    item.Item("tiku_name") = ret.Rows(0).Item("Sekotiku")                 '施工地区
                    item.Item("kousyu") = ret.Rows(0).Item("KousyuNbr")                 '工種
                    item.Item("kouji_kbn") = ret.Rows(0).Item("KoujiKbn")                 '初回・変更
                    item.Item("kouji_nbr") = ret.Rows(0).Item("KoujiNbr")                 '工事ナンバー
                    item.Item("kouji_name") = ret.Rows(0).Item("KoujiName")                 '工事名
                    item.Item("kouji_basyo") = ret.Rows(0).Item("KoujiBasyo")                 '工事場所
                    item.Item("maebarai") = ret.Rows(0).Item("Maebarai")                 '前払金の有無
                    item.Item("jiki_hosei") = ret.Rows(0).Item("Jikihosei")                 '事業加算の有無
                    item.Item("takasa") = ret.Rows(0).Item("Takasa")                 '低所得高齢者の有無
                    item.Item("image_up") = ret.Rows(0).Item("ImageUp")                 'イメージアップ
                    item.Item("tiku_hosei") = ret.Rows(0).Item("Tikuhosei")             '地区補正
                    item.Item("keihi_ritsu") = ret.Rows(0).Item("KeihiRitsu")             '経費適用済の有無
                    item.Item("kaijyo_hosei") = ret.Rows(0).Item("KaijyoHosei")             '海上補正
                    item.Item("tan_tek_ymd") = ret.Rows(0).Item("TanTekYmd")                 '初回単価適用年月日
                    item.Item("tan_tek_ymd2") = ret.Rows(0).Item("TanTekYmd2")             '変更単価適用年月日
                    item.Item("hatyu") = ret.Rows(0).Item("Hatyu")             '発注機関
                    item.Item("hosyou") = ret.Rows(0).Item("Hosyou")                 '保証の有無
                    item.Item("shukyu_flag") = ret.Rows(0).Item("Syukyuflg")                 '補正前
                    item.Item("shukyu_flag2") = ret.Rows(0).Item("Syukyuflg2")                 '補正後
                    item.Item("kyo_hosei") = ret.Rows(0).Item("KyoHosei")                 '共通仮設費補正前率
                    item.Item("image_hosei") = ret.Rows(0).Item("ImgHosei")             'イメージアップ補正前率
                    item.Item("gen_hosei") = ret.Rows(0).Item("GenHosei")                 '現場管理費率補正前率
                    item.Item("ipn_hosei") = ret.Rows(0).Item("IpnHosei")                 '一般管理費補正前率
                    item.Item("kouji_kakaku") = ret.Rows(0).Item("Koujikakaku")             '補正前工事価格
                    item.Item("kyo_hosei2") = ret.Rows(0).Item("KyoHosei2")             '共通仮設費補正後率
                    item.Item("image_hosei2") = ret.Rows(0).Item("ImgHosei2")             'イメージアップ補正後率
                    item.Item("gen_hosei2") = ret.Rows(0).Item("GenHosei2")             '現場管理費率補正後率
                    item.Item("ipn_hosei2") = ret.Rows(0).Item("IpnHosei2")             '一般管理費補正後率
                    item.Item("kouji_kakaku2") = ret.Rows(0).Item("Koujikakaku2")         '補正後工事価格
                    item.Item("ict_flag") = ret.Rows(0).Item("IctFlg")                         'マイクロトンネル工法率（初回）
                    item.Item("ict_flag2") = ret.Rows(0).Item("IctFlg2")                 'マイクロトンネル工法率（変更）
                    item.Item("hotsummer_rate") = ret.Rows(0).Item("HotsummerRate")         '暑中補正・初回
                    item.Item("hotsummer_rate2") = ret.Rows(0).Item("HotsummerRate2")     '暑中補正・変更
                    item.Item("shohi_zei") = ret.Rows(0).Item("Tax")                     '消費税
                    item.Item("kurai_name") = ret.Rows(0).Item("Ketasu")                 '位取り
                    ret1.Rows.Add(item)

                    '--画面表示--
                    DisplayData(Me.HyodaiTabPage, ret1, {Me.PrintDetailGroupBox})

                    ' These eleven columns are filled from _Expense(0) only, as totals formatted
                    ' with thousands separators.
                    Dim obj As DataRow = dt1.NewRow
                    dt1.Columns.Add("Standard", GetType(String))
                    dt1.Columns.Add("DisposalEtc", GetType(String))
                    dt1.Columns.Add("CommonTemporaryEx", GetType(String))
                    dt1.Columns.Add("FieldManagementEx", GetType(String))
                    dt1.Columns.Add("GeneralManagementEx", GetType(String))
                    dt1.Columns.Add("ExpensesEx", GetType(String))
                    dt1.Columns.Add("PipeMaterial", GetType(String))
                    dt1.Columns.Add("FreeLoanMachineValuation", GetType(String))
                    dt1.Columns.Add("Supply", GetType(String))
                    dt1.Columns.Add("Supply2", GetType(String))
                    dt1.Columns.Add("Supply3", GetType(String))
                    ' _Expense must already be filled before this method runs, because indexes 0
                    ' through 10 are read. The format "#,##0" drops decimals and groups digits, so
                    ' 1234567.8 is shown as "1,234,568".
                    obj.Item("Standard") = Me._Expense(0).TotalExpense.ToString("#,##0")
                    obj.Item("DisposalEtc") = Me._Expense(0).DisposalCost.ToString("#,##0")
                    obj.Item("CommonTemporaryEx") = Me._Expense(0).CommonTemporaryEx.ToString("#,##0")
                    obj.Item("FieldManagementEx") = Me._Expense(0).SiteManagementCostsEx.ToString("#,##0")
                    obj.Item("GeneralManagementEx") = Me._Expense(0).EneralAdministrativeEx.ToString("#,##0")
                    obj.Item("ExpensesEx") = Me._Expense(0).ExpensesEx.ToString("#,##0")
                    obj.Item("PipeMaterial") = Me._Expense(0).PipeMaterialCost.ToString("#,##0")
                    obj.Item("FreeLoanMachineValuation") = Me._Expense(0).FreeLoanMachine.ToString("#,##0")
                    obj.Item("Supply") = Me._Expense(0).SupplyCosts_General.ToString("#,##0")
                    obj.Item("Supply2") = Me._Expense(0).SupplyCosts_Digits.ToString("#,##0")
                    obj.Item("Supply3") = Me._Expense(0).SupplyCosts_PipeMateria.ToString("#,##0")
                    dt1.Rows.Add(obj)
                    '--画面表示--
                    DisplayData(Me.TyokuKojiGroupBox, dt1, New Control() {})

                    ' The common-cost table follows the same pattern: one string row with one
                    ' column for each displayed field.
                    Dim obj2 As DataRow = ret2.NewRow
                    ret2.Columns.Add("BusinessLoss", GetType(String))
                    ret2.Columns.Add("General", GetType(String))
                    ret2.Columns.Add("Expense", GetType(String))
                    ret2.Columns.Add("Supplies", GetType(String))
                    ret2.Columns.Add("Transportation", GetType(String))
                    ret2.Columns.Add("Preparation", GetType(String))
                    ret2.Columns.Add("Technical", GetType(String))
                    ret2.Columns.Add("Service", GetType(String))
                    ret2.Columns.Add("Safety", GetType(String))
                    ret2.Columns.Add("Repair", GetType(String))
                    ret2.Columns.Add("FieldEnvironment", GetType(String))
                    ret2.Columns.Add("disposal", GetType(String))
                    ret2.Columns.Add("SiteManagement", GetType(String))
                    ret2.Columns.Add("Expense2", GetType(String))
                    ret2.Columns.Add("Supplies2", GetType(String))
                    ret2.Columns.Add("LumpSum", GetType(String))
                    ' The common-cost box reads indexes 1 through 10. The combined slot supplies four
                    ' fields here, and index 9 only its total.
                    obj2.Item("BusinessLoss") = Me._Expense(1).TotalExpense.ToString("#,##0")
                    obj2.Item("General") = Me._Expense(1).EneralAdministrativeEx.ToString("#,##0")
                    obj2.Item("Expense") = Me._Expense(1).ExpensesEx.ToString("#,##0")
                    obj2.Item("Supplies") = Me._Expense(1).SupplyCosts_General.ToString("#,##0")
                    obj2.Item("Transportation") = Me._Expense(2).TotalExpense.ToString("#,##0")
                    obj2.Item("Preparation") = Me._Expense(3).TotalExpense.ToString("#,##0")
                    obj2.Item("Technical") = Me._Expense(4).TotalExpense.ToString("#,##0")
                    obj2.Item("Service") = Me._Expense(5).TotalExpense.ToString("#,##0")
                    obj2.Item("Safety") = Me._Expense(6).TotalExpense.ToString("#,##0")
                    obj2.Item("Repair") = Me._Expense(7).TotalExpense.ToString("#,##0")
                    obj2.Item("FieldEnvironment") = Me._Expense(8).TotalExpense.ToString("#,##0")
                    ' These four fields come from the CombinedSlot entry rather than its
                    ' TotalExpense, using that entry's individual cost components.
                    obj2.Item("disposal") = Me._Expense(CombinedSlot).DisposalCost.ToString("#,##0")
                    obj2.Item("SiteManagement") = Me._Expense(CombinedSlot).SiteManagementCostsEx.ToString("#,##0")
                    obj2.Item("Expense2") = Me._Expense(CombinedSlot).ExpensesEx.ToString("#,##0")
                    obj2.Item("Supplies2") = Me._Expense(CombinedSlot).SupplyCosts_General.ToString("#,##0")
                    ' LumpSum shows only the total of index 9; none of that entry's component
                    ' figures are used.
                    obj2.Item("LumpSum") = Me._Expense(9).TotalExpense.ToString("#,##0")
                    ret2.Rows.Add(obj2)
                    '--画面表示--
                    DisplayData(Me.KyotuTumiGroupBox, ret2, New Control() {})

                    '--項目情報保存--
                    _initData.TypeNbr = CStr(ret.Rows(0).Item("TypeNbr"))
                    ' _MotoKojiNbr comes from the MotoKoujiNbr column here, whereas
                    ' GetConstractionDataMain copies it from _initData.
                    _MotoKojiNbr = CStr(ret.Rows(0).Item("MotoKoujiNbr"))

                    '歩掛り率チェック  
                    If Me.HirituTextBoxEx.Text.Equals(String.Empty) Then
                        ' Same default as in GetConstractionDataMain: an empty or non-numeric rate
                        ' becomes "1.000". This runs after DisplayData so that it checks the value
                        ' just loaded.
                        Me.HirituTextBoxEx.Text = "1.000"
                    Else
                        If Not IsNumeric(Me.HirituTextBoxEx.Text) Then
                            Me.HirituTextBoxEx.Text = "1.000"
                        End If
                    End If

                    '工種
                    Call GetKousyuData(_initData.WorkKubun, _initData.TypeNbr)
                Catch ex As Exception
                    ' Any failure in the reshaping or display steps is logged and rethrown before
                    ' the operator is disposed.
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using
        End Sub
#End Region


#Region "一般土木_明細データの取得"
        ''' <summary>
        ''' 一般土木_明細データの取得
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetGeneralCivilEngineeringDetailData()
            Dim ret As New DataTable()
            Dim _Entity As New GeneralCivilEngineeringDetailsEntity
            Dim id As Integer = 0
            ' _DetailData is replaced on each call, so rows from an earlier load never carry over.
            _DetailData = New DataTable()

            Using dac As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                Try
                    _Entity.KoujiNumber = Me._initData.ConstructionNumber
                    ' The detail query is keyed by the same construction number as the header
                    ' query.
                    ret = dac.GetGeneralCivilEngineeringDetailsData(_Entity)

                    '明細表示

                    _DetailData.Columns.Add("NO", GetType(String))
                    ' Every column is a String. NO, Level and KOSHU are copied as they are, while
                    ' the remaining columns are either formatted or generated here.
                    _DetailData.Columns.Add("Level", GetType(String))
                    _DetailData.Columns.Add("KOSHU", GetType(String))
                    _DetailData.Columns.Add("KINGAKU", GetType(String))
                    _DetailData.Columns.Add("ID", GetType(String))
                    _DetailData.Columns.Add("DISPFLG", GetType(String))
                    _DetailData.Columns.Add("UNDO", GetType(String))
                    ' One grid row is added for each database row, in the order the query returns
                    ' them.
                    For Each drw As DataRow In ret.Rows
                        Dim item As DataRow = _DetailData.NewRow
                        ' ID is a running count starting at 1, so three rows get IDs "1", "2" and
                        ' "3" whatever their Nbr values are.
                        id = id + 1
                        item.Item("NO") = drw.Item("Nbr")
                        item.Item("Level") = drw.Item("Level")
                        item.Item("KOSHU") = drw.Item("Koshu")
                        ' CDec throws for a null or non-numeric Kingaku. The amount is rounded to
                        ' a whole number with thousands separators, so 2500.4 is shown as "2,500".
                        item.Item("KINGAKU") = CDec(drw.Item("Kingaku")).ToString("#,##0")
                        item.Item("ID") = id.ToString
                        ' Each row starts with DISPFLG "1" and UNDO "0".
                        item.Item("DISPFLG") = "1"
                        item.Item("UNDO") = "0"
                        _DetailData.Rows.Add(item)

                    Next
                    If _DetailData IsNot Nothing Then
                        If _DetailData.Rows.Count > 0 Then
                            ' Setting DataSource to Nothing before assigning the new table forces
                            ' the grid to rebind. With zero rows the grid keeps its previous
                            ' source.
                            Me.UtiwakeDataGridViewEx.DataSource = Nothing
                            Me.UtiwakeDataGridViewEx.DataSource = _DetailData
                        End If
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            End Using
        End Sub

#End Region

        Private Sub InsertEstimateData()
            ' There are two counters: index 0 holds the header insert count, and index 1 holds the
            ' sum of the detail insert counts.
            Dim iSQL As Integer() = New Integer(1) {}
            Dim _BreakdownDetailsEntity As BreakdownDetailsEntity
            Dim _GeneralCivilEngineeringDetailsEntity As List(Of GeneralCivilEngineeringDetailsEntity)

            Using dao As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                Try
                    ' The header and every detail row are written in one transaction, so they are
                    ' committed or rolled back together.
                    dao.BeginTransaction()
                    _BreakdownDetailsEntity = New BreakdownDetailsEntity()
                    ' SaveEstimateData and SaveEstimateDetailData receive the new entity and list
                    ' and are called before any insert, so the inserts use whatever those two
                    ' methods put into them.
                    Call Me.SaveEstimateData(_BreakdownDetailsEntity)
                    _GeneralCivilEngineeringDetailsEntity = New List(Of GeneralCivilEngineeringDetailsEntity)
                    Call Me.SaveEstimateDetailData(_GeneralCivilEngineeringDetailsEntity)

                    ' The header is inserted before its details.
                    iSQL(0) = dao.InsertGeneralCivilEngineering(_BreakdownDetailsEntity)
                    For Each _Entity As GeneralCivilEngineeringDetailsEntity In _GeneralCivilEngineeringDetailsEntity
                        ' Each detail insert adds its affected-row count. For example, three
                        ' details that each return 1 give 3.
                        iSQL(1) += dao.InsertGeneralCivilEngineeringDetails(_Entity)
                    Next

                    ' Both counts must be positive to commit. An estimate with no detail rows
                    ' leaves iSQL(1) at 0 and is rolled back, even if the header insert succeeded.
                    If iSQL(0) > 0 AndAlso iSQL(1) > 0 Then
                        dao.Commit()
                    Else
                        ' A zero count from either part rolls back the whole transaction,
                        ' including a header that was already inserted.
                        dao.Rollback()
                    End If

                Catch ex As Exception
                    ' An exception from any insert is logged and rethrown to the caller.
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using
        End Sub
    End Class
End Namespace
