' Builds the tables of the estimate print dataset: the direct construction cost breakdown table,
' and the estimate result list, whose title and detail tables are added to reportData before its
' footer is set. SetConstructionBaseInformation copies the first row of a query result into
' _workExpensesBasic. The title table, the choice of breakdown branch and the land rounding step
' all read values stored there. CulcBaseKingaku turns a target amount and a percentage typed on
' the form into an expense amount. ReplaceToWork maps per-code totals from the work tables into
' the keyed hashtable and two-level dictionary that hold the expense entries. Caught exceptions
' are logged and rethrown.
Imports Tortalix.Standard.Export
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.CurrencyUtility
Imports Tortalix.Standard.Utilities.Parse
Imports Tortalix.Standard.Logging
Imports Evdadex.Operation.OriginalFunctions
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Models

Namespace Forms
Partial Public Class C0230Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "内訳書格納データ"
#End Region

#Region "内訳書のSQL取得処理を登録"
#Region "直工工事費内訳書"
    ''' <summary>
    '''直工工事費内訳書の取得
    ''' </summary>
    Private Sub SelectDirectConstructionCostsReport()

        Try

            '内訳項目に合う行データを作成
            Dim uchiwake As DataTable = MakeUchiwakeDataDetail()

            ' The table goes into reportData before its flagged rows are removed below; the
            ' dataset holds this same DataTable object, so the removals also appear in the printed
            ' table.
            reportData.Tables.Add(uchiwake)

            '四捨五入チェックあり
            If HasuCheckBoxEx1.Checked Then
                '四捨五入
                RecalculationUchiwakeDetailData()
            End If

            '表示項目切替の情報を受け取る
            If (_workExpensesBasic.ChangeTableOfCommon = 1) Then
                '直接工事費
                SetChokuKeihiData(uchiwake)
            Else
                '①最新　②旧
                SetKasetuKeihiData(ToInteger(_workExpensesBasic.FirstOrChange))
            End If


            '内訳明細(内訳明細データフラグ「1,2」)行を削除するための行キー情報を作成
            Dim deleteRowKeyWork = New List(Of DataRow)

            ' Rows are collected first and removed in a second loop, because removing while
            ' walking by index would shift later rows down and skip the row after each removal.
            For i As Integer = 0 To uchiwake.Rows.Count - 1
                ' Any flag above zero marks the row, so values other than 1 and 2 are removed as
                ' well; only rows whose flag converts to zero or less stay.
                If ToInteger(uchiwake.Rows(i).Item("BreakdownDetailDataFlag"), False) > 0 Then
                    ' 内訳項目(BreakdownDetailDataFlag)が「1,2」の場合、行キー情報に追加
                    deleteRowKeyWork.Add(uchiwake.Rows(i))
                End If
            Next

            ' 行キー情報(deleteRowKeyWork)を基に該当するデータテーブルから行を削除
            For Each rowKey As DataRow In deleteRowKeyWork
                uchiwake.Rows.Remove(rowKey)
            Next

            ' LandMarume runs only when WorkKubun is 3 and TankaHiritsu is 1. It touches each
            ' entry named "D" plus a CalcKeihi key, the same prefix that ReplaceToWork writes.
            If _workExpensesBasic.WorkKubun = 3 Then
                If _workExpensesBasic.TankaHiritsu = 1 Then
                    For Each keyDirectCosts As String In _calckeihiList.CalcKeihi.Keys
                        ' The stored amount is replaced in place by the LandMarume result; the
                        ' earlier value is not kept anywhere.
                        _directConstructionCosts("D" + keyDirectCosts) = CommonDocumentPrint.LandMarume(_workExpensesBasic.WorkKubun, _directConstructionCosts("D" + keyDirectCosts))
                    Next
                End If
            End If


        Catch ex As Exception
            Logger.WriteError(ex)
            ' Throw with no argument keeps the original stack trace for the caller.
            Throw
        End Try

    End Sub
#End Region
#Region "積算結果一覧表"

    ''' <summary>
    '''積算結果一覧表の取得
    ''' </summary>
    Private Sub SelectMitumoriReport()

        '初期化
        _initData.ChangeTableOfCommon = 0
        ' Both flags are reset before any table is built, so code that reads ChangeTableOfCommon
        ' while this report is made sees 0.
        _workExpensesBasic.ChangeTableOfCommon = 0

        ' The title and detail tables are added to reportData in that order, and
        ' SetUchiwakeDataFooter runs last, after both are already in the dataset it receives.
        Try
            ' 基本情報取得
            Dim information As ArrayList = New ArrayList()

            ' タイトル行取得
            reportData.Tables.Add(MakeMitumoriDataTitle())

            ' 明細行取得
            reportData.Tables.Add(MakeMitumoriDataDetailMain())

            '内訳書用DetilData フッダー
            SetUchiwakeDataFooter(reportData)

        Catch ex As System.ArgumentException
            ' Only ArgumentException reaches this log call; other exception types leave the method
            ' without being logged by this handler.
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Only the first row of data is read, so the table must hold at least one row; with none,
    ''' Rows(0) throws, and the error is logged and rethrown.
    ''' </summary>
    Private Sub SetConstructionBaseInformation(data As DataTable)

        Try
            ' Every value is read through ToString, so a database null becomes an empty string
            ' before it is stored or converted.
            _workExpensesBasic.WorkKubun = data.Rows(0)("work_kbn").ToString()
            _workExpensesBasic.TypeNbr = data.Rows(0)("type_nbr").ToString()                   '型番
            _workExpensesBasic.ConstructionNumber = data.Rows(0)("kouji_nbr").ToString()       '工事番号
            _workExpensesBasic.KojiName = data.Rows(0)("kouji_name").ToString()                '工事名
            _workExpensesBasic.KojiPlace = data.Rows(0)("kouji_basyo").ToString()              '工事場所
            _workExpensesBasic.OrderOrgan = data.Rows(0)("hatyu").ToString()                   '発注機関
            _workExpensesBasic.Kurai = data.Rows(0)("kurai").ToString()                        '区分
            _workExpensesBasic.Kousyu = data.Rows(0)("kousyu").ToString()                      '工種
            ' Fields converted with CInt throw InvalidCastException on empty or non-numeric text,
            ' and round fractional text to the nearest integer, with halves going to the even
            ' number, e.g. "8.5" becomes 8.
            _workExpensesBasic.ExpensesCorrectionRate = CInt(data.Rows(0)("keihi_ritsu").ToString())  '経費率
            _workExpensesBasic.AreaCorrection = data.Rows(0)("tiku_hosei").ToString()          '地区補正
            _workExpensesBasic.ImageUp = data.Rows(0)("image_up").ToString()                   '改修1,新築2
            _workExpensesBasic.JikiHosei = CInt(data.Rows(0)("jiki_hosei").ToString())    '時期補正
            _workExpensesBasic.TeichoHeight = CInt(data.Rows(0)("takasa").ToString())     '低潮位高さ
            _workExpensesBasic.SeaCorrection = data.Rows(0)("kaijyo_hosei").ToString()         '海上補正(transkbn)
            _workExpensesBasic.BeforPayRate = CInt(data.Rows(0)("maebarai").ToString())   '前払金支出率
            _workExpensesBasic.Hosyo = data.Rows(0)("hosyou").ToString()

            ' kouji_kbn drives both the title wording in MakeMitumoriDataTitle (1 gives the
            ' initial title, anything else the change title) and the argument that
            ' SelectDirectConstructionCostsReport passes to SetKasetuKeihiData.
            _workExpensesBasic.FirstOrChange = data.Rows(0)("kouji_kbn").ToString()            '(1)最新 (2)旧


            _workExpensesBasic.AreaCode = data.Rows(0)("tiku_code").ToString()
            _workExpensesBasic.AreaName = data.Rows(0)("tiku_name").ToString()

            _workExpensesBasic.TanTekYmd = data.Rows(0)("tan_tek_ymd").ToString()              '単価適用年月日
            _workExpensesBasic.PricePublications = data.Rows(0)("tan_tek_ymd2").ToString()    '単価公表年月日
            _workExpensesBasic.MakeDate = data.Rows(0)("sakusei").ToString()                   '見積作成年月日
            _workExpensesBasic.ShohiZei = CInt(data.Rows(0)("shohi_zei").ToString())      '消費税率/地方消費税率
            _workExpensesBasic.CommonTemporaryCostsFirst = data.Rows(0)("kyo_hosei").ToString()              '(1回目用)共通仮設費補正
            _workExpensesBasic.ImageCorrectionFirst = data.Rows(0)("image_hosei").ToString()                 '(1回目用)イメージアップ経費補正
            _workExpensesBasic.SiteManagementCosts = data.Rows(0)("gen_hosei").ToString()                    '(1回目用)現場管理費率補正
            _workExpensesBasic.GeneralManagementCosts = data.Rows(0)("ipn_hosei").ToString()                 '(1回目用)一般管理費率補正
            _workExpensesBasic.ConstractionCostsFirst = data.Rows(0)("kouji_kakaku").ToString()              '(1回目用)工事価格
            _workExpensesBasic.CommonTemporaryCostsChange = data.Rows(0)("kyo_hosei2").ToString()            '(2回目用)共通仮設費補正
            _workExpensesBasic.ImageCorrectionChange = data.Rows(0)("image_hosei2").ToString()               '(2回目用)イメージアップ経費補正
            _workExpensesBasic.SiteManagementCostsChange = data.Rows(0)("gen_hosei2").ToString()             '(2回目用)現場管理費率補正
            _workExpensesBasic.GeneralManagementCostsChange = data.Rows(0)("ipn_hosei2").ToString()          '(2回目用)一般管理費率補正
            _workExpensesBasic.ConstractionCostsChange = data.Rows(0)("kouji_kakaku2").ToString()            '(2回目用)工事価格

            ' The planned and contract prices use CDec, so their fractional digits are kept,
            ' unlike the CInt fields above.
            _workExpensesBasic.PlanedMoney1 = CDec(data.Rows(0)("yotei_kingaku1").ToString())  '予定価格　1回目
            _workExpensesBasic.ContractPrice1 = CDec(data.Rows(0)("rakusatu_kingaku1").ToString()) '落札価額　1回目
            _workExpensesBasic.Remarks = data.Rows(0)("bikou").ToString()  '備考

            _workExpensesBasic.WeekCorrectionFirst = CInt(data.Rows(0)("shukyu_flag").ToString())  '週休補正フラグ
            _workExpensesBasic.WeekCorrectionChange = CInt(data.Rows(0)("shukyu_flag2").ToString()) '週休補正フラグ

            _workExpensesBasic.ProductivityYears = CInt(data.Rows(0)("productivity_years").ToString())  '生産性向上年数
            _workExpensesBasic.ExpensesAppliedYears = CInt(data.Rows(0)("costs_years").ToString())   '経費適用年数
            _workExpensesBasic.MachineAppliedYears = CInt(data.Rows(0)("machine_years").ToString())  '損料適用年数
            _workExpensesBasic.PrefecturesCode = data.Rows(0)("prefectures_code").ToString()  '工事施工都道府県
            _workExpensesBasic.IctFlagFirst = data.Rows(0)("ict_flag").ToString()  'ICT活用工事法面処理工の施工計画(ON/OFF)
            _workExpensesBasic.IctFlagChange = data.Rows(0)("ict_flag2").ToString()  'ICT活用工事法面処理工の施工計画(ON/OFF)
            _workExpensesBasic.HotsummerRateFirst = data.Rows(0)("hotsummer_rate").ToString()
            _workExpensesBasic.HotsummerRateChange = data.Rows(0)("hotsummer_rate2").ToString()
            _workExpensesBasic.OrderOrganName = data.Rows(0)("hatyu_name").ToString()
            _workExpensesBasic.KousyuName = data.Rows(0)("kousyu_name").ToString()
            _workExpensesBasic.TikuHoseiName = data.Rows(0)("tiku_hosei_name").ToString()
            _workExpensesBasic.ImageUpName = data.Rows(0)("image_up_name").ToString()
            _workExpensesBasic.HosyouName = data.Rows(0)("hosyou_name").ToString()
            _workExpensesBasic.SeaCorrectionName = data.Rows(0)("kaijyohosei_name").ToString()
            ' The connection name is copied from the form, not from the row.
            _workExpensesBasic.DatabaseConnectionName = DatabaseConnectionName


            ' These two calls come after every field is set, because each one is handed the whole
            ' _workExpensesBasic object.
            Call CommonDocumentPrint.GetSyukyuHosei(_workExpensesBasic)
            Call CommonDocumentPrint.GetIctRate(_workExpensesBasic)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 見積データの列をセット（タイトル）
    ''' </summary>
    Private Function MakeMitumoriDataTitle() As DataTable
        ' SetTableName(1) names the title table; the detail table built by
        ' MakeMitumoriDataDetailMain uses SetTableName(2).
        Dim tbl = New DataTable(SetTableName(1))  ' エンティティにクラス名で保持
        Try
            '■■　DATAセットに登録する列名　■■
            tbl.Columns.Add("Title", GetType(String))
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
            tbl.Columns.Add("SeaTran", GetType(String))

            Dim tblRow As DataRow
            tblRow = tbl.NewRow
            ' FirstOrChange equal to 1 selects the initial (当初) title; 2 or any other value gives
            ' the change (変更) title.
            If _workExpensesBasic.FirstOrChange = 1 Then
                tblRow("Title") = "工 事 見 積 書（調査基準価格）(当 初)"
            Else
                tblRow("Title") = "工 事 見 積 書（調査基準価格）(変 更)"
            End If

            ' The apostrophe becomes part of the stored text, so anything that reads KojiNo from
            ' this table gets it too.
            tblRow("KojiNo") = "'" & _workExpensesBasic.ConstructionNumber.ToString
            tblRow("KojiName") = _workExpensesBasic.KojiName.ToString
            tblRow("KojiBasho") = _workExpensesBasic.KojiPlace.ToString
            tblRow("Hacchu") = _workExpensesBasic.OrderOrganName.ToString
            tblRow("Kousyu") = _workExpensesBasic.KousyuName.ToString
            tblRow("Area") = _workExpensesBasic.AreaName.ToString
            tblRow("AreaHosei") = _workExpensesBasic.TikuHoseiName.ToString
            tblRow("Kaizen") = _workExpensesBasic.ImageUpName.ToString
            tblRow("Maebarai") = _workExpensesBasic.BeforPayRate.ToString
            tblRow("HosyoHi") = _workExpensesBasic.HosyouName.ToString

            Dim tekiYmdStr As String = String.Empty
            Dim teiYmdStr As String = String.Empty  '未使用

            ' The column starts as an empty string, so it holds a value even when no application
            ' date was stored.
            tblRow("TanTekYmd") = ""
            If (_workExpensesBasic.TanTekYmd.ToString IsNot Nothing AndAlso _workExpensesBasic.TanTekYmd.ToString <> String.Empty) Then
                ' The stored text is parsed with CDate and turned back into a string before
                ' ChangeWareki converts it. Text that CDate cannot parse throws
                ' InvalidCastException, which the ArgumentException handler below does not catch.
                tekiYmdStr = CommonDocumentPrint.ChangeWareki(CStr(CDate(_workExpensesBasic.TanTekYmd.ToString))) ' 適用年月日
                tblRow("TanTekYmd") = tekiYmdStr
            End If

            tblRow("SeaTran") = _workExpensesBasic.SeaCorrectionName.ToString
            ' When no exception occurs, the title table holds exactly one row.
            tbl.Rows.Add(tblRow) '行の追加

        Catch ex As System.ArgumentException
            Logger.WriteError(ex)
            Throw
        End Try
        Return tbl
    End Function
#End Region

    ''' <summary>
    ''' 見積データの列をセット（本体）
    ''' </summary>
    ''' <remarks></remarks>
    Private Function MakeMitumoriDataDetailMain() As DataTable
        Dim tbl = New DataTable(SetTableName(2))  ' エンティティにクラス名で保持

        Try
            ' Columns must exist before MakeMitumoriDataNormalIndustrialSpecies writes rows into
            ' the same table, so the column setup comes first.
            SetMitumoriDataColumn(tbl)

            ' 普通
            MakeMitumoriDataNormalIndustrialSpecies(tbl)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
        Return tbl

    End Function

    ''' <summary>
    ''' Only the table's Columns collection changes; the caller's reference is never replaced.
    ''' Indent is Integer, Volume and Kingaku are Decimal, and Hosei and BaseKingaku are stored as
    ''' strings.
    ''' </summary>
    Private Sub SetMitumoriDataColumn(ByRef tbl As DataTable)
        Try
            '■■　DATAセットに登録する列名　■■
            '見積書で使用する列名はだいたいこんな感じ
            '・インデント
            '・行名１
            '・行名２
            '・数量
            '・単位
            '・金額
            '・補正
            '・基礎金額
            tbl.Columns.Add("Indent", GetType(Integer))
            tbl.Columns.Add("Himoku1", GetType(String))
            tbl.Columns.Add("Himoku2", GetType(String))
            tbl.Columns.Add("Volume", GetType(Decimal))
            tbl.Columns.Add("Tani", GetType(String))
            tbl.Columns.Add("Kingaku", GetType(Decimal))
            tbl.Columns.Add("Hosei", GetType(String))
            tbl.Columns.Add("BaseKingaku", GetType(String))

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' 各費目の計算を行う
    ''' </summary>
    ''' <param name="himokuCd">項目コード</param>
    ''' <param name="targetAmount">対象額</param>
    ''' <param name="rate">乗率</param>
    ''' <param name="kingaku">金額</param>
    ''' <remarks></remarks>
    Private Sub CulcBaseKingaku(ByVal himokuCd As Integer, ByVal targetAmount As Decimal, ByRef rate As Decimal, ByRef kingaku As Decimal)

        Dim himoku As String = String.Empty
        Try
            ' Each code reads its percentage from its own text box and divides it by 100; e.g.
            ' 95.5 in CpcGenbaTextBoxEx gives a rate of 0.955. A value of zero or less falls back
            ' to 1 for codes 0, 1 and 3, so the amount passes through unchanged, and to 0 for
            ' codes 5, 10 and 11.
            Select Case himokuCd
                Case 0      '直工
                    ' Text > 0 compares the text as a number, so empty or non-numeric text throws
                    ' InvalidCastException, which is logged and rethrown.
                    If CpcChokuTextBoxEx.Text > 0 Then
                        rate = CDec(CpcChokuTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If
                Case 1      '仮設
                    If CpcKasetuTextBoxEx.Text > 0 Then
                        rate = CDec(CpcKasetuTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If
                Case 3      '現場
                    If CpcGenbaTextBoxEx.Text > 0 Then
                        rate = CDec(CpcGenbaTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If
                Case 5      '一般管理
                    If CpcIppanTextBoxEx.Text > 0 Then
                        rate = CDec(CpcIppanTextBoxEx.Text) / 100
                    Else
                        rate = 0.0
                    End If
                Case 10
                    If CpcLumpSumTextBoxEx.Text > 0 Then
                        rate = CDec(CpcLumpSumTextBoxEx.Text) / 100
                    Else
                        rate = 0.0
                    End If
                Case 11     ' 消費税
                    If CpcEconomyTextBoxEx.Text > 0 Then
                        rate = CDec(CpcEconomyTextBoxEx.Text) / 100
                    Else
                        rate = 0.0
                    End If
                ' Codes 2 and 4 set neither rate nor kingaku here or below, so the caller's ByRef
                ' values come back unchanged; any code not listed behaves the same way.
                Case 2      '共通仮設計算式有・合計
                Case 4      '現場管理計算式有・合計
            End Select

            ' With the round-up box cleared, each amount goes through TC with 1 and the method
            ' returns early. With it checked, the same product is passed to Function_RoundUp with
            ' 0 instead.
            If PriceRoundUpCheckBoxEx1.Checked = False Then
                Select Case himokuCd
                    Case 2
                    Case 4
                    Case 0
                        kingaku = TC(targetAmount * rate, 1)
                    Case 1
                        kingaku = TC(targetAmount * rate, 1)
                    Case 3
                        kingaku = TC(targetAmount * rate, 1)
                    Case 5
                        kingaku = TC(targetAmount * rate, 1)
                    Case 10
                        kingaku = TC(targetAmount * rate, 1)
                    Case 11
                        ' Code 11 adds the rate on top of the target: a 10 percent entry on
                        ' 1,000,000 gives 1,000,000 × 1.10 = 1,100,000 before TC.
                        kingaku = TC(targetAmount * (1 + rate), 1)
                    Case Else

                End Select

                Return
            End If


            '金額計算
            Select Case himokuCd
                Case 0
                    ' The Decimal product is converted to Double for Function_RoundUp, and the
                    ' result is assigned back to the Decimal kingaku.
                    kingaku = Function_RoundUp(CDbl(targetAmount * rate), 0)
                Case 1
                    kingaku = Function_RoundUp(CDbl(targetAmount * rate), 0)
                Case 3
                    kingaku = Function_RoundUp(CDbl(targetAmount * rate), 0)
                Case 5
                    kingaku = Function_RoundUp(CDbl(targetAmount * rate), 0)
                Case 10
                    kingaku = Function_RoundUp(CDbl(targetAmount * rate), 0)
                Case 11
                    kingaku = Function_RoundUp(CDbl(targetAmount * (1 + rate)), 0)
                Case 2
                Case 4
            End Select

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    '''計算した値を仮テーブルに設定する
    ''' </summary>
    ''' <param name="directConstructionCosts"></param>
    ''' <param name="commonTemporaryConstruction"></param>
    ''' <param name="workAllChoku"></param>
    ''' <param name="workExpensesDirect"></param>
    ''' <param name="workExpensesCommon"></param>
    Private Sub ReplaceToWork(ByRef directConstructionCosts As Hashtable,
                              ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal),
                              ByVal workAllChoku As Decimal,
                              ByVal workExpensesDirect As Hashtable,
                              ByVal workExpensesCommon As Dic3(Of String, String, Decimal))

        Try
            ' Every "D" entry for each CalcKeihi key is zeroed first, so an entry that is not
            ' filled below reads 0 rather than a value left from an earlier call.
            For Each himoku As String In _calckeihiList.CalcKeihi.Keys
                directConstructionCosts("D" & himoku) = 0
            Next

            Dim symbolObj As New DocumentPrintDefinition.Himoku
            ' E and F entries are cleared the same way; F 3 and F 4, for example, are never
            ' assigned below, so they stay 0 if they are CalcKeihi keys.
            For Each einame As String In _calckeihiList.CalcKeihi.Keys
                commonTemporaryConstruction("E", einame) = 0
                commonTemporaryConstruction("F", einame) = 0
            Next

            ' D11 takes the breakdown total passed in. The key 99 has no D prefix, so neither the
            ' zeroing loop nor the LandMarume step in SelectDirectConstructionCostsReport touches
            ' it.
            directConstructionCosts("D11") = workAllChoku '内訳書　直工費計
            directConstructionCosts("99") = workExpensesDirect("00") '直接工事費計
            directConstructionCosts("D2") = workExpensesDirect("02") '材料費
            ' D3 and D4 are built from the same six codes, so they always hold equal sums. Some
            ' codes count toward several entries; code 05, for example, is part of D3, D4, D5 and
            ' D6.
            directConstructionCosts("D3") = workExpensesDirect("03") + workExpensesDirect("04") + workExpensesDirect("05") + workExpensesDirect("10") + workExpensesDirect("11") + workExpensesDirect("15") '労務費
            directConstructionCosts("D4") = workExpensesDirect("03") + workExpensesDirect("04") + workExpensesDirect("05") + workExpensesDirect("10") + workExpensesDirect("11") + workExpensesDirect("15") '直接労務費
            directConstructionCosts("D5") = workExpensesDirect("04") + workExpensesDirect("07") + workExpensesDirect("05") + workExpensesDirect("15") '仮設材料費
            directConstructionCosts("D6") = workExpensesDirect("07") + workExpensesDirect("05") + workExpensesDirect("08") + workExpensesDirect("09") + workExpensesDirect("10") + workExpensesDirect("11") '仮設機械費
            directConstructionCosts("D7") = workExpensesDirect("06") '機械経費
            directConstructionCosts("D8") = workExpensesDirect("08") + workExpensesDirect("09") + workExpensesDirect("10") + workExpensesDirect("11") + workExpensesDirect("15") '機械経費計

            '共通仮設費
            commonTemporaryConstruction("E", "11") = workExpensesCommon("E", "20")
            ' E 2, E 4 and E 7 are set to 0 explicitly, so they stay zero whatever
            ' workExpensesCommon holds.
            commonTemporaryConstruction("E", "2") = 0
            ' E 3 is the sum of codes 23, 24 and 25; with 100, 200 and 300 stored there, it
            ' becomes 600.
            commonTemporaryConstruction("E", "3") = workExpensesCommon("E", "23") + workExpensesCommon("E", "24") + workExpensesCommon("E", "25")
            commonTemporaryConstruction("E", "4") = 0
            commonTemporaryConstruction("E", "5") = workExpensesCommon("E", "24") + workExpensesCommon("E", "27") + workExpensesCommon("E", "25")
            commonTemporaryConstruction("E", "6") = workExpensesCommon("E", "27") + workExpensesCommon("E", "25") + workExpensesCommon("E", "28") + workExpensesCommon("E", "29")
            commonTemporaryConstruction("E", "7") = 0
            commonTemporaryConstruction("E", "8") = workExpensesCommon("E", "28") + workExpensesCommon("E", "29")

            ' F entries read codes in the 40s, using the same pattern as E does with codes in the
            ' 20s: F 5, F 6 and F 8 match E 5, E 6 and E 8. The exception is F 2, which takes code
            ' 42, while E 2 is fixed at 0.
            commonTemporaryConstruction("F", "11") = workExpensesCommon("F", "40")
            commonTemporaryConstruction("F", "2") = workExpensesCommon("F", "42")
            commonTemporaryConstruction("F", "5") = workExpensesCommon("F", "44") + workExpensesCommon("F", "47") + workExpensesCommon("F", "45")
            commonTemporaryConstruction("F", "6") = workExpensesCommon("F", "47") + workExpensesCommon("F", "45") + workExpensesCommon("F", "48") + workExpensesCommon("F", "49")
            commonTemporaryConstruction("F", "7") = 0
            commonTemporaryConstruction("F", "8") = workExpensesCommon("F", "48") + workExpensesCommon("F", "49")

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

End Class
End Namespace
