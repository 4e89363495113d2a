' Partial code of C0270Form that checks detail rows and copies a construction record into a print
' entity. It then builds the named DataTables in reportData, from which a change estimate
' (_reportKbn 0) or a construction breakdown (_reportKbn 8) is printed. _reportKbn and
' _initData.ChangeTableOfCommon are shared state: SetTableName combines them into names such as
' M_HEADER, KU_DETAILS or KK_DETAILS, so callers set ChangeTableOfCommon before each pass. Each
' table builder gets its name from SetTableName, which also drops any older table of that name,
' then fills a new table and adds it to reportData. SetReportPath pairs the Excel template path
' with an output path built from the construction number, today's date and the revision count.
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities

Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " Field "

#End Region

#Region "検査処理"
    ''' <summary>
    ''' 各行の種別番号のチェック処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckSyubetsuCode() As Boolean
        Try
            ' Each pass first selects a table kind on _initData and then reads the detail rows;
            ' the kind also picks the label used in the warning below.
            For i As Integer = 0 To 2
                If i = 0 Then
                    Me._initData.ChangeTableOfCommon = CommonChangeTableKbn.IkkaiHenkouKouji
                Else
                    Me._initData.ChangeTableOfCommon = CommonChangeTableKbn.NikaiIkouHenkouKouji
                End If
                '取得した内容をデータテーブルに格納
                Dim dt As DataTable = Me.GetDetailData

                'データテーブルに返された行毎に処理を行う
                Dim kojiName As String = String.Empty

                ' Only rows whose kousyu_nbr is 6 and whose syubetsu_nbr is empty are rejected;
                ' every other row passes without a check.
                For Each dr As DataRow In dt.Rows
                    '交種がオータムの場合、工事種別チェックを行う
                    If dr("kousyu_nbr").ToString = 6 AndAlso dr("syubetsu_nbr").ToString = "" Then
                        '当初、一回目、二回目以降によるbox取得
                        If Me._initData.ChangeTableOfCommon = CommonChangeTableKbn.IkkaiHenkouKouji Then
                            ' The label follows the table kind: IkkaiHenkouKouji rows are reported
                            ' as direct construction costs, all others as common temporary costs.
                            kojiName = "直接工事費"
                        Else
                            kojiName = "共通仮設費"
                        End If
                        '種別番号が設定されていないため警告を表示
                        MsgBox(String.Format("{0}の{1}番目の種別番号が設定されていません。", kojiName, dr("nbr").ToString), MsgBoxStyle.Exclamation)
                        ' Stops at the first offending row, so the user sees one warning at a time
                        ' and the later rows and passes are not read.
                        Return False
                    End If
                Next
                ' With the For step this advances i by two per pass, so the body runs for i = 0
                ' (IkkaiHenkouKouji), then i = 2 (NikaiIkouHenkouKouji), and the loop then ends at
                ' 4.
                i += 1
            Next
        Catch ex As Exception
            ' Errors are logged here and rethrown, so the caller still sees the failure.
            Logger.WriteError(ex)
            Throw ex
        End Try
        ' True is reached only when no row in either pass was rejected.
        Return True
    End Function


#End Region

#Region "帳票出力処理"
    ''' <summary>
    ''' 見積書データをデータベースからエンティティにセット
    ''' </summary>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Private Function SetConstructionBaseInformation(ByVal data As DataTable) As Evdadex.DocumentPrint.Entities.DocumentPrintEntity
        ' Reads only the first row of data; an empty table makes Rows(0) throw, which is logged
        ' and rethrown below.
        Dim initData As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity
        Try
            '工事基本情報データ
            With initData
                ' ToString turns a DBNull column into an empty string, so missing text values
                ' reach the entity as empty strings rather than Nothing.
                .WorkKubun = data.Rows(0)("work_kbn").ToString				        '工種分
                .TypeNbr = data.Rows(0)("type_nbr").ToString				        '工種
                .ConstructionNumber = data.Rows(0)("kouji_nbr").ToString 	        '工事番号
                .KojiName = data.Rows(0)("kouji_name").ToString 	                '工事名
                .KojiPlace = data.Rows(0)("kouji_basyo").ToString					'工事場所
                .OrderOrgan = data.Rows(0)("hatyu").ToString						'発注者
                .Kurai = data.Rows(0)("kurai").ToString						        '組
                .Kousyu = data.Rows(0)("kousyu").ToString							'工種
                .ExpensesCorrectionRate = data.Rows(0)("keihi_ritsu").ToString 	    '係数
                .AreaCorrection = data.Rows(0)("tiku_hosei").ToString				'地区補正
                .ImageUp = data.Rows(0)("image_up").ToString						'イメージアップ
                .JikiHosei = data.Rows(0)("jiki_hosei").ToString					'時期補正
                .TeichoHeight = data.Rows(0)("takasa").ToString						'低調高さ
                .SeaCorrection = data.Rows(0)("kaijyo_hosei").ToString				'海上補正
                .BeforPayRate = data.Rows(0)("maebarai").ToString					'前払率
                .Hosyo = data.Rows(0)("hosyou").ToString							'保障
                .FirstOrChange = data.Rows(0)("kouji_kbn").ToString					'初変区分
                .AreaCode = data.Rows(0)("tiku_code").ToString						'地区コード
                .AreaName = data.Rows(0)("tiku_name").ToString						'地区名
                .TanTekYmd = data.Rows(0)("tan_tek_ymd").ToString					'単価適用日
                .PricePublications = data.Rows(0)("tan_tek_ymd2").ToString			'単価告示年月
                .MakeDate = data.Rows(0)("sakusei").ToString						'作成日付
                .ShohiZei = data.Rows(0)("shohi_zei").ToString						'消費税
                .CommonTemporaryCostsFirst = data.Rows(0)("kyo_hosei").ToString		'初期_共通仮設費補正
                .ImageCorrectionFirst = data.Rows(0)("image_hosei").ToString		'初期_イメージアップ補正
                .SiteManagementCosts = data.Rows(0)("gen_hosei").ToString			'初期_現場管理費補正
                .GeneralManagementCosts = data.Rows(0)("ipn_hosei").ToString		'初期_一般管理費補正
                .ConstractionCostsFirst = data.Rows(0)("kouji_kakaku").ToString		'初期_工事価格

                .CommonTemporaryCostsChange = data.Rows(0)("kyo_hosei2").ToString	'変更_共通仮設費補正
                .ImageCorrectionChange = data.Rows(0)("image_hosei2").ToString		'変更_イメージアップ補正
                .SiteManagementCostsChange = data.Rows(0)("gen_hosei2").ToString	'変更_現場管理費補正
                .GeneralManagementCostsChange = data.Rows(0)("ipn_hosei2").ToString	'変更_一般管理費補正
                .ConstractionCostsChange = data.Rows(0)("kouji_kakaku2").ToString	'変更_工事価格

                ' Unlike the plain ToString fields, these amounts and the productivity year go
                ' through the Parse helpers, so the entity holds them as numbers.
                .PlanedMoney1 = Parse.ToDecimal(data.Rows(0)("yotei_kingaku1").ToString, False)    '見積書限度額
                .ContractPrice1 = Parse.ToDecimal(data.Rows(0)("rakusatu_kingaku1").ToString, False)    '見積書工事価格

                .Remarks = data.Rows(0)("bikou").ToString					'備考
                .WeekCorrectionFirst = data.Rows(0)("shukyu_flag").ToString					'週休２日分_フラグ
                .WeekCorrectionChange = data.Rows(0)("shukyu_flag2").ToString				'週休２日分_フラグ2
                .ProductivityYears = Parse.ToInteger(data.Rows(0)("productivity_years").ToString, False)
                .ExpensesAppliedYears = data.Rows(0)("costs_years").ToString		'初期_労務単価適用年度
                .MachineAppliedYears = data.Rows(0)("machine_years").ToString		'初期_機械機器損料年度
                .PrefecturesCode = data.Rows(0)("prefectures_code").ToString       '都道府県コード
                .IctFlagFirst = data.Rows(0)("ict_flag").ToString					'ICT施工フラグ
                .IctFlagChange = data.Rows(0)("ict_flag2").ToString					'ICT施工フラグ


                .HotsummerRateFirst = Parse.ToString(data.Rows(0)("hotsummer_rate"), False)
                .HotsummerRateChange = Parse.ToString(data.Rows(0)("hotsummer_rate2"), False)
                .OrderOrganName = data.Rows(0)("hatyu_name").ToString				'発注者
                .KousyuName = data.Rows(0)("kousyu_name").ToString					'工種
                .TikuHoseiName = data.Rows(0)("tiku_hosei_name").ToString		'地区補正
                .ImageUpName = data.Rows(0)("image_up_name").ToString		'イメージアップ
                .HosyouName = data.Rows(0)("hosyou_name").ToString		'保障
                .SeaCorrectionName = data.Rows(0)("kaijyohosei_name").ToString		'海上補正

                ' The connection name is fixed rather than read from the record.
                .DatabaseConnectionName = "local"   '#301:Add 2011/07/22 原価管理システムデータベース・コネクション名を設定
            End With
            ' These two helpers run after the With block, so they receive the entity with every
            ' field above already filled.
            CommonDocumentPrint.GetSyukyuHosei(initData)
            CommonDocumentPrint.GetIctRate(initData)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
        Return initData
    End Function
    ''' <summary>
    ''' 10.帳票出力用データを作成します。
    ''' </summary>
    ''' <returns></returns>
    Private Function WriteReportData() As Boolean
        Try
            ' Any _reportKbn other than 0 or 8 builds nothing and still returns True.
            Select Case Me._reportKbn  '帳票区分で処理分岐

                ' The estimate is built only if at least one of the keys 1, 2, 7, 4, 5 or 8 in
                ' _workExpensesDirect1 has a value above zero in column 4; otherwise the user is
                ' warned and False is returned.
                Case 0    ' 変更見積書

                    '直接工事費（一回）が使用中の場合出力しません。
                    '消費税考慮　START
                    If (_workExpensesDirect1.Item("1", 4)) > 0 OrElse (_workExpensesDirect1.Item("2", 4)) > 0 OrElse (_workExpensesDirect1.Item("7", 4)) > 0 _
                    OrElse (_workExpensesDirect1.Item("4", 4)) > 0 OrElse (_workExpensesDirect1.Item("5", 4)) > 0 OrElse (_workExpensesDirect1.Item("8", 4)) > 0 Then
                        '消費税考慮　END

                        '変更見積書（ヘッダ部）データセット作成
                        Call Me.MakeMitumoriDataTitle()
                        '変更見積書（明細部）データセット作成
                        Call Me.MakeMitumoriDataDetail()

                        ' Third table of the estimate; header, detail and this one are all added
                        ' to reportData in this order.
                        Call Me.MakeMitumoriDataFooterLeft()

                    Else
                        '変更内訳書が0の場合
                        MessageBox.Show("当初又は第1回変更の直接工事費が設定されていません。", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' False tells the caller that no report data was produced.
                        Return False
                    End If

                ' The breakdown is built in two passes, common temporary costs first and direct
                ' costs second.
                Case 8    ' 工事内訳書

                    '共通仮設費データ作成
                    Me._initData.ChangeTableOfCommon = CommonChangeTableKbn.NikaiIkouHenkouKouji
                    ' SetTableName reads ChangeTableOfCommon to choose the KK prefix here and KU
                    ' in the next pass, so the value must be set before each call.
                    Me.SelectDirectConstructionCostsReport()

                    '直接工事費データ作成
                    Me._initData.ChangeTableOfCommon = CommonChangeTableKbn.IkkaiHenkouKouji
                    ' This leaves ChangeTableOfCommon at IkkaiHenkouKouji after the method
                    ' returns.
                    Me.SelectDirectConstructionCostsReport()


            End Select

        Catch ex As Exception
            Throw ex
        End Try
        ' Errors in either branch are rethrown unlogged; reaching here means the selected report
        ' data was built.
        Return True
    End Function
    ''' <summary>
    ''' テーブル作成用関数
    ''' 帳票出力対象テーブル名称を返す
    ''' </summary>
    ''' <param name="Category">対象テーブル名称固定区分</param>
    ''' <returns></returns>
    Private Function SetTableName(Category As Integer) As String
        ' Result is pattern plus prefix; for example, Header with _reportKbn 0 gives M_HEADER, and
        ' Body_Body with _reportKbn 8 and IkkaiHenkouKouji gives KU_DETAILS.
        Dim Result As String = String.Empty
        Dim tableNamePattern As String = String.Empty
        Dim reportPrefix As String = String.Empty
        ' An unmatched Category leaves the pattern empty, so the result is an empty string.
        Select Case Category
            Case ReportClass.Header ''ヘッダー
                tableNamePattern = "{0}_HEADER"
            Case ReportClass.Body_Body ''ボディー（ボディ部）
                tableNamePattern = "{0}_DETAILS"
            Case ReportClass.Body_Right ''ボディー（右表）
                tableNamePattern = "{0}_HEADERRIGHT"
            Case ReportClass.Footer_Right ''フッター（右表）
                tableNamePattern = "{0}_FOOTERRIGHT"
            Case ReportClass.Footer_Left ''フッター（左表）
                tableNamePattern = "{0}_FOOTERLEFT"
            Case ReportClass.Body_Body_Origin ''ボディー境界明細（ボディ部単価端数処理前）
                tableNamePattern = "{0}_DETAILS_BEFORE_ROUNDING"
        End Select

        '帳票区分によって変動する文字の取得
        Select Case _reportKbn
            ' With any other _reportKbn the prefix stays empty, giving names such as _HEADER.
            Case 0 '変更見積書
                reportPrefix = "M"
            Case 8 '工事内訳書
                Select Case Me._initData.ChangeTableOfCommon
                    Case CommonChangeTableKbn.IkkaiHenkouKouji ''一回変更工事用工事区分
                        '工事内訳書（直工）
                        reportPrefix = "KU"
                    Case CommonChangeTableKbn.NikaiIkouHenkouKouji ''二回以降変更工事用工事区分
                        '工事内訳書（共仮）
                        reportPrefix = "KK"
                End Select
        End Select
        ' Both ChangeTableOfCommon values are handled for _reportKbn 8; any other value leaves the
        ' prefix empty as well.
        Result = String.Format(tableNamePattern, reportPrefix)

        '処理対象区分が6以外であれば入力に使用したテーブルをデータセットから削除する
        If Category <> ReportClass.Body_Body_Origin Then
            ' Removing an existing table of the same name lets the caller add a fresh one, since a
            ' DataSet rejects two tables with one name; Body_Body_Origin tables are kept and never
            ' removed here.
            For i As Integer = 0 To reportData.Tables.Count - 1
                If reportData.Tables(i).TableName = Result Then
                    ' Exit For follows right after the removal because the collection has changed
                    ' and at most one table can carry this name.
                    reportData.Tables.Remove(Result)
                    Exit For
                End If
            Next
        End If
        Return Result
    End Function
    ''' <summary>
    ''' [ファイル名].[拡張子]の形式で帳票フォーマットファイルパスと
    ''' 帳票出力ファイルパスを返すsub
    ''' </summary>
    ''' <param name="inputfile">帳票フォーマットファイルパス</param>
    ''' <param name="outputfile">帳票出力ファイルパス</param>
    Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String)
        ' The output prefix is the construction number, an underscore and today's date with the
        ' slashes removed from its text form; the revision count and report title are appended
        ' below.
        Try
            'フォーマットファイル名を格納する変数
            Dim reportFormatName As String = String.Empty
            '出力ファイル名を格納する変数
            '作成日付と工事番号の入力
            Dim outPrefix As String = Me._initData.ConstructionNumber _
                                      & "_" _
                                      & Replace(Today, "/", "")
            '帳票設定マスタから該当テンプレートのパスを取得
            Dim ReportPathTable As DataTable = Me.GetReportPath()

            '帳票設定マスタに該当データがある場合のみ処理
            If (ReportPathTable IsNot Nothing) AndAlso (ReportPathTable.Rows.Count > 0) Then
                ' For any other _reportKbn the title is not appended and the template name stays
                ' empty, yet both paths are still built.
                Select Case Me._reportKbn
                    Case 0 '変更見積書
                        ''出力ファイル名に'第n回変更見積書'を追加
                        outPrefix += "第" & Me.KaisuTextBoxEx.Text & "回変更見積書"
                        ''レポートテンプレートのパスにファイル名を追加
                        reportFormatName = "E0007_ReportTemplate.xlsx"
                    ' Both branches use the raw KaisuTextBoxEx text, so the file name repeats
                    ' whatever count the user typed.
                    Case 8 ''工事内訳書
                        ''出力ファイル名に'第n回工事内訳書'を追加
                        outPrefix += "第" & Me.KaisuTextBoxEx.Text & "回工事内訳書"
                        ''レポートテンプレートのパスにファイル名を追加
                        reportFormatName = "D0002_ReportTemplate.xlsx"
                End Select
                ''帳票フォーマットファイルパス作成
                inputfile = Evdadex.Common.Utilities.MakeReportTemplatePath(reportFormatName)
                ''フォルダが存在しない場合には作成
                outputfile = Evdadex.Common.Utilities.MakeOutputReportDirectory(_workExpensesBasic.ConstructionNumber, outPrefix)
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
#Region "帳票設定マスタからレポートファイルのパスを取得"
    ''' <summary>
    ''' 帳票設定マスタから該当テンプレートのパスを取得する関数
    ''' </summary>
    ''' <returns>該当テンプレートのパス</returns>
    ''' <remarks></remarks>
    Private Function GetReportPath() As DataTable
        ' The table is used only as a gate in SetReportPath; when it is Nothing or empty, the
        ' ByRef paths keep the values the caller passed in.
        Dim result As DataTable = Nothing
        Try
            ' Using disposes the operator once the lookup returns, even when it throws.
            Using dataOp As New Evdadex.Common.DataOperators.CodeDataMasterDataOperator(Me.DatabaseConnectionName)
                result = Me.GetCodeMasterDataList(dataOp, "ZZA03002", "02") 'Report設定
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return result
    End Function
#End Region

#Region "帳票（変更見積書）データセット作成"

    ''' <summary>
    ''' 変更見積書出力用データセットにヘッダ部を作成します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeMitumoriDataTitle()

        ' Getting the name first also removes any header table left over from an earlier run.
        Dim tableName As String = Me.SetTableName(ReportClass.Header)
        Dim tbl As New DataTable(tableName)
        Try

            tbl.Columns.Add("Title", GetType(String))
            tbl.Columns.Add("KojiNo", GetType(String))
            tbl.Columns.Add("KojiName", GetType(String))
            tbl.Columns.Add("KojiBasho", GetType(String))
            tbl.Columns.Add("Area", GetType(String))
            tbl.Columns.Add("Kousyu", GetType(String))
            tbl.Columns.Add("ImageUp", GetType(String))
            tbl.Columns.Add("AreaHosei", GetType(String))
            tbl.Columns.Add("HenkoTitle", GetType(String))
            tbl.Columns.Add("TanTekYmd", GetType(String))

            ' The header table always holds exactly one row.
            Dim row As DataRow = tbl.NewRow()
            ' StrConv with Wide turns the count into full-width characters, so 2 is shown as ２ in
            ' both titles.
            row("Title") = String.Format("第 {0} 回 変 更 見 積 書", StrConv(Me.KaisuTextBoxEx.Text, VbStrConv.Wide))
            row("KojiNo") = "'" & Me.KojiNbrLabelEx1.Text
            row("KojiName") = Me.KojiNameTextBoxEx.Text
            row("KojiBasho") = Me.KojiGenbaTextBoxEx.Text
            row("Area") = Me.AreaLabelEx.Text
            row("Kousyu") = Me.KousyuComboBoxEx.SelectedItem
            row("ImageUp") = Me.ImageUpComboBoxEx.SelectedItem
            row("AreaHosei") = Me.TikuHoseiComboBoxEx.SelectedItem
            row("HenkoTitle") = String.Format("第{0}回変更", StrConv(Me.KaisuTextBoxEx.Text, VbStrConv.Wide))
            row("TanTekYmd") = Me.EffectDateLabelEx1.Text

            tbl.Rows.Add(row)

            '変更見積書出力データセット作成
            Me.reportData.Tables.Add(tbl)


        Catch ex As ArgumentException
            ' Only ArgumentException is caught and logged; other exceptions pass to the caller
            ' unlogged.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 変更見積書出力用データセットに明細部を作成します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeMitumoriDataDetail()

        ' As with the header, getting the name also drops any earlier detail table from
        ' reportData.
        Dim tableName1 As String = Me.SetTableName(ReportClass.Body_Body)
        Dim tbl1 As New DataTable(tableName1)

        Try

            ' 各種列の追加
            Me.SetMitumoriDataColumns(tbl1)

            ' The columns exist before the rows are filled, and the table is added to reportData
            ' only after it is filled.
            MakeMitumoriDataNormalIndustrialSpecies(tbl1)

            Me.reportData.Tables.Add(tbl1)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 各種列の追加
    ''' </summary>
    ''' <param name="tbl"></param>
    ''' <remarks></remarks>
    Private Sub SetMitumoriDataColumns(ByRef tbl As DataTable)

        ' Amount and volume columns are Decimal, while the totals and the remark columns are
        ' String.
        Try

            ' インデント
            tbl.Columns.Add("Indent", GetType(Integer))
            ' 費目1 '2021 Cal No.16
            tbl.Columns.Add("Himoku1", GetType(String))
            ' 費目2 '2021 Cal No.16
            tbl.Columns.Add("Himoku2", GetType(String))
            ' 数量
            tbl.Columns.Add("Volume", GetType(Decimal))
            ' 単位
            tbl.Columns.Add("Tani", GetType(String))
            ' 当初_金額
            tbl.Columns.Add("FirstKingaku", GetType(Decimal))
            ' 当初_摘要
            tbl.Columns.Add("FirstTosho", GetType(String))
            ' 当初_新規
            tbl.Columns.Add("FirstSinki", GetType(String))
            ' 当初_計
            tbl.Columns.Add("FirstTotal", GetType(String))
            ' 変更_金額
            tbl.Columns.Add("CngKingaku", GetType(Decimal))
            ' 変更_摘要
            tbl.Columns.Add("CngTosho", GetType(String))
            ' 変更_新規
            tbl.Columns.Add("CngSinki", GetType(String))
            ' 変更_計
            tbl.Columns.Add("CngTotal", GetType(String))


        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


#End Region

#End Region

End Class
End Namespace
