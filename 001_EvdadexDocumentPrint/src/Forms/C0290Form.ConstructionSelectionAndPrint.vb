' Loads one or more construction sections chosen in a selection form into per-section work
' entities, fills the screen from the first usable section, and later prints scattered-estimate
' workbooks from those entities. ReturnSelectedConstruction fills _workExpensesBasic slot by slot
' through SetConstructionBaseInformation, then copies the KOKU_01 entity into KOKU_00 as the
' summary. After loading, _workAreaCnt holds the number of accepted sections, and it drives both
' report preparation and output. ReportPrint must run after loading: it validates input, writes
' the edited screen header back into the summary with SetDisplayHeaderToWork, prepares totals for
' the current pattern, then calls PrintReport. PrintReport pairs SetReportTable with
' WriteReportData for each workbook before reportData is disposed, and SetReportPath builds the
' template and output paths from _reportKbn and the label's section list.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms.C0250.Data
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation.Intercession.Data

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "プロパティ"

#End Region

    ''' <summary>
    ''' Resets the screen and all work tables before anything is read, so a cancelled or empty
    ''' selection leaves a cleared form. The selection form returns a comma-separated list of
    ''' construction numbers. Each one is loaded in turn and given a one-based slot number, koukuNo,
    ''' which counts only sections that have rows and pass CheckSyubetsuCode.
    ''' </summary>
    Private Sub ReturnSelectedConstruction()

        Try
            ClearInputItems()

            SettingComponents_New()

            ClearWorkTableBasic()
            ClearWorkTableS()
            ClearWorkTableT()
            ClearDispTable()

            Dim KojiInfo As New DocumentPrintEntity

            KojiInfo = ShowKojiSelectForm()

            Dim kojiNumberList() As String = Nothing

            ' An empty return ends the method here, after the clearing above, so _workAreaCnt and
            ' the tabs are not touched by this call.
            If KojiInfo.C0250TransData.Equals(String.Empty) Then Exit Sub
            kojiNumberList = KojiInfo.C0250TransData.Split(","c)
            Dim koukuNo As Integer = 0
            '各工区の基本情報を取得
            For index As Integer = 0 To kojiNumberList.Length - 1

                ' GetConstractionData reads the number from _initData, so it is set before each
                ' call. When the loop runs to the end, _initData.ConstructionNumber holds the last
                ' number in the list, which SetReportPath uses for its default file name.
                _initData.ConstructionNumber = kojiNumberList(index).ToString
                Dim data As DataTable = GetConstractionData()

                '選択した工事情報取得
                If data Is Nothing OrElse data.Rows.Count = 0 OrElse CheckSyubetsuCode(CStr(data.Rows(0)("kouji_name"))) Then
                    ' A section whose data has rows but whose name fails CheckSyubetsuCode falls
                    ' outside the outer If and is skipped with no message and no slot. Missing or
                    ' empty data shows a message and also takes no slot. Example: for numbers
                    ' A,B,C where B has no rows, A gets slot 1 and C gets slot 2.
                    If Not (data Is Nothing) AndAlso data.Rows.Count > 0 Then
                        koukuNo += 1

                        '最初の工事の発注機関を総括の発注機関にセットする。
                        '表示データを作成する。
                        If koukuNo = 1 Then

                            ' Only the first accepted section sets the summary's ordering organ
                            ' and fills the panels. If RakusatuCheck rejects it, the whole load
                            ' stops with the screen cleared and no tabs drawn.
                            _initData.OrderOrgan = data.Rows(0)("hatyu").ToString
                            If Not RakusatuCheck(data) Then Exit Sub

                            DisplayData(KojiPanel1, data) '表示項目設定
                            DisplayData(KojiPanel2, data) '表示項目設定
                            DisplayData(DayOffPanel, data) '表示項目設定
                            ' The label keeps the comma-separated list of the accepted sections,
                            ' one a slot. SetReportPath splits it again, and SetDisplayHeaderToWork
                            ' writes it back as the summary's construction number.
                            KojiNbrLabelEx2.Text = kojiNumberList(index)
                            Call SettingKoukuDataGridViewExToSetComboboxList()
                        Else
                            ' Later sections only extend the list; for example, A followed by C
                            ' gives "A,C".
                            KojiNbrLabelEx2.Text &= "," & kojiNumberList(index)
                        End If


                        '基本情報を作業用ワークテーブルに保存する
                        Call SetConstructionBaseInformation(koukuNo, data)

                        '1工区目の基本情報を総括用ワークテーブルにコピーする
                        If koukuNo = 1 Then
                            ' Runs only once, right after slot 1 is filled, so the summary starts
                            ' from the first section's values.
                            _workExpensesBasic(KOKU_00) = _workExpensesBasic(KOKU_01).DeepCopy
                        End If
                        ' Each section's totals and its tab are built as soon as its slot is
                        ' filled, in slot order.
                        Call CalcTotalCostPerItemForDispInit(data, koukuNo)
                        Call DispKoukuTab(koukuNo)
                    Else
                        MsgBox("工事データがありません。", MsgBoxStyle.Exclamation)
                    End If

                    ' Set from the count of filled slots, so it ends up as the zero-based slot of
                    ' the last accepted section, not the index of the last selected one.
                    _workAreaCnt = koukuNo - 1
                End If
            Next
            ' Turns the last zero-based slot into a count: three accepted sections leave 2 after
            ' the loop and 3 here. This is the value that ReportPrint and PrintReport compare with
            ' 5 and loop up to.
            _workAreaCnt += 1
            Call DispAllTab()
            ' 転記完了後はグリッド編集で再計算する
            _initDispFlg = False
        Catch ex As Exception
            ' A failure part-way through leaves earlier slots filled and _workAreaCnt not yet
            ' incremented when the error is logged and rethrown.
            Logger.WriteError(ex)
            Throw ex

        End Try
    End Sub
    ''' <summary>
    ''' 工事データより経費用ワークテーブルに書き込む処理を行う
    ''' </summary>
    ''' <param name="index">工区インデックス</param>
    ''' <param name="data">選択された工事データ　※DBテーブルの構造をそのままコピーしてある</param>
    ''' <remarks></remarks>
    Private Sub SetConstructionBaseInformation(ByVal index As Integer, ByVal data As DataTable)

        ' Only the first row of data is read. Every column named below must exist, or the row
        ' lookup throws and the error is logged and rethrown to ReturnSelectedConstruction.
        Dim eWork As New DocumentPrintEntity
        ' The slot number is written as a two-digit key, so slot 3 fills the entity stored under
        ' "03".
        Dim tIndex As String = index.ToString.PadLeft(2, "0"c)

        Try
            '工事区分
            _workExpensesBasic(tIndex).WorkKubun = data.Rows(0)("work_kbn").ToString
            '機種形式
            _workExpensesBasic(tIndex).TypeNbr = data.Rows(0)("type_nbr").ToString
            '工事番号
            _workExpensesBasic(tIndex).ConstructionNumber = data.Rows(0)("kouji_nbr").ToString
            '工事名
            _workExpensesBasic(tIndex).KojiName = data.Rows(0)("kouji_name").ToString
            '工事場所
            _workExpensesBasic(tIndex).KojiPlace = data.Rows(0)("kouji_basyo").ToString
            '発注機関
            _workExpensesBasic(tIndex).OrderOrgan = data.Rows(0)("hatyu").ToString
            '区域 
            _workExpensesBasic(tIndex).Kurai = data.Rows(0)("kurai").ToString
            '工種 
            _workExpensesBasic(tIndex).Kousyu = data.Rows(0)("kousyu").ToString
            '経費補正率
            _workExpensesBasic(tIndex).ExpensesCorrectionRate = CInt(data.Rows(0)("keihi_ritsu").ToString)
            '地区補正名
            _workExpensesBasic(tIndex).AreaCorrection = data.Rows(0)("tiku_hosei").ToString
            'イメージアップ
            _workExpensesBasic(tIndex).ImageUp = data.Rows(0)("image_up").ToString
            '積雪寒冷地補正
            _workExpensesBasic(tIndex).JikiHosei = CInt(data.Rows(0)("jiki_hosei").ToString)
            '低潮面からの高さ
            _workExpensesBasic(tIndex).TeichoHeight = CInt(data.Rows(0)("takasa").ToString)
            '海上等補正
            _workExpensesBasic(tIndex).SeaCorrection = data.Rows(0)("kaijyo_hosei").ToString
            '前払金割合 
            _workExpensesBasic(tIndex).BeforPayRate = CInt(data.Rows(0)("maebarai").ToString)
            '保証
            _workExpensesBasic(tIndex).Hosyo = data.Rows(0)("hosyou").ToString
            '初回変更区分 
            _workExpensesBasic(tIndex).FirstOrChange = data.Rows(0)("kouji_kbn").ToString
            '地区コード
            _workExpensesBasic(tIndex).AreaCode = data.Rows(0)("tiku_code").ToString
            '地区名 
            _workExpensesBasic(tIndex).AreaName = data.Rows(0)("tiku_name").ToString
            '単価適用日 
            _workExpensesBasic(tIndex).TanTekYmd = data.Rows(0)("tan_tek_ymd").ToString
            ' 「適用年月」の「（　　）」書込用
            _workExpensesBasic(tIndex).PricePublications = data.Rows(0)("tan_tek_ymd2").ToString
            '作成日
            _workExpensesBasic(tIndex).MakeDate = data.Rows(0)("sakusei").ToString
            '消費税 
            _workExpensesBasic(tIndex).ShohiZei = CInt(data.Rows(0)("shohi_zei").ToString)
            '＜共通仮設費＞
            _workExpensesBasic(tIndex).CommonTemporaryCostsFirst = data.Rows(0)("kyo_hosei").ToString                          '初回
            ' Text columns like these are copied as strings, so a DBNull value becomes an empty
            ' string instead of failing.
            _workExpensesBasic(tIndex).ImageCorrectionFirst = data.Rows(0)("image_hosei").ToString                             '初回
            '＜現場管理費＞
            _workExpensesBasic(tIndex).SiteManagementCosts = data.Rows(0)("gen_hosei").ToString                                '初回

            '＜一般管理費＞
            _workExpensesBasic(tIndex).GeneralManagementCosts = data.Rows(0)("ipn_hosei").ToString                             '初回

            '工事価格（調整のための補正額※空欄可）（契約書と同じ調整額）
            _workExpensesBasic(tIndex).ConstractionCostsFirst = data.Rows(0)("kouji_kakaku").ToString                          '初回
            '＜共通仮設費＞
            _workExpensesBasic(tIndex).CommonTemporaryCostsChange = data.Rows(0)("kyo_hosei2").ToString                        '変更後
            ' Each changed-contract value comes from the same column name with 2 appended, stored
            ' beside its initial counterpart.
            _workExpensesBasic(tIndex).ImageCorrectionChange = data.Rows(0)("image_hosei2").ToString                           '変更後
            '＜現場管理費＞
            _workExpensesBasic(tIndex).SiteManagementCostsChange = data.Rows(0)("gen_hosei2").ToString                         '変更後
            '＜一般管理費＞
            _workExpensesBasic(tIndex).GeneralManagementCostsChange = data.Rows(0)("ipn_hosei2").ToString                      '変更後
            '工事価格（調整のための補正額※空欄可）（契約書と同じ調整額）
            _workExpensesBasic(tIndex).ConstractionCostsChange = data.Rows(0)("kouji_kakaku2").ToString                        '変更後

            '猛暑補正率
            _workExpensesBasic(tIndex).HotsummerRateFirst = data.Rows(0)("hotsummer_rate").ToString                            '初回
            _workExpensesBasic(tIndex).HotsummerRateChange = data.Rows(0)("hotsummer_rate2").ToString                          '変更後

            ' CDbl here, like the CInt conversions above, parses the column's text. A DBNull or
            ' blank value turns into an empty string and throws InvalidCastException, which stops
            ' the whole load.
            _workExpensesBasic(tIndex).PlanedMoney1 = CDbl(data.Rows(0)("yotei_kingaku1").ToString)                            '契約書に使うための予定金額
            _workExpensesBasic(tIndex).ContractPrice1 = CDbl(data.Rows(0)("rakusatu_kingaku1").ToString)                       '契約書に使うための落札価格
            _workExpensesBasic(tIndex).Remarks = data.Rows(0)("bikou").ToString                                                '契約書用の備考

            '週休補正フラグを保持
            _workExpensesBasic(tIndex).WeekCorrectionFirst = CInt(data.Rows(0)("shukyu_flag").ToString)            '初回
            ' SetDisplayHeaderToWork later overwrites the summary's copies of both weekly-day-off
            ' flags from the day-off combo boxes.
            _workExpensesBasic(tIndex).WeekCorrectionChange = CInt(data.Rows(0)("shukyu_flag2").ToString)            '変更後

            '出来高年度
            _workExpensesBasic(tIndex).ProductivityYears = CInt(data.Rows(0)("productivity_years").ToString)
            '共通仮設費率を適用する年度
            _workExpensesBasic(tIndex).ExpensesAppliedYears = CInt(data.Rows(0)("costs_years").ToString)
            '機械経費率を適用する年度
            _workExpensesBasic(tIndex).MachineAppliedYears = CInt(data.Rows(0)("machine_years").ToString)
            '都道府県コード
            _workExpensesBasic(tIndex).PrefecturesCode = data.Rows(0)("prefectures_code").ToString
            'ＩＣＴ施工区分
            _workExpensesBasic(tIndex).IctFlagFirst = data.Rows(0)("ict_flag").ToString             '初回
            _workExpensesBasic(tIndex).IctFlagChange = data.Rows(0)("ict_flag2").ToString         '変更後
            '発注機関名称
            _workExpensesBasic(tIndex).OrderOrganName = data.Rows(0)("hatyu_name").ToString       '発注機関名称
            '工種名称
            _workExpensesBasic(tIndex).KousyuName = data.Rows(0)("kousyu_name").ToString          '工種名称
            '地区補正名称
            _workExpensesBasic(tIndex).TikuHoseiName = data.Rows(0)("tiku_hosei_name").ToString    '地区補正名称
            'イメージアップ名称
            _workExpensesBasic(tIndex).ImageUpName = data.Rows(0)("image_up_name").ToString        'イメージアップ名称
            '保証名称
            _workExpensesBasic(tIndex).HosyouName = data.Rows(0)("hosyou_name").ToString           '保証名称
            '海上等補正名称
            _workExpensesBasic(tIndex).SeaCorrectionName = data.Rows(0)("kaijyohosei_name").ToString '海上等補正名称

            'データベースコネクション名称をセット
            _workExpensesBasic(tIndex).DatabaseConnectionName = DatabaseConnectionName

            ' These run last, after every field and the connection name are set, so both
            ' derivations work on the fully filled entity.
            CommonDocumentPrint.GetSyukyuHosei(_workExpensesBasic(tIndex))
            CommonDocumentPrint.GetIctRate(_workExpensesBasic(tIndex))
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Reports a mandatory-input error only when the box's text is empty; text that is present is
    ''' not parsed here. The error is recorded under the control's Name and callName, and the box is
    ''' flagged Mandatory.
    ''' </summary>
    Public Sub NumericCheck(ByRef inputError As Tortalix.Standard.Utilities.InputErrors, ByVal targetName As TextBoxEx, ByVal callName As String)
        Try
            If targetName.Text.Length = 0 Then
                inputError.Add(targetName.Name, callName, "数値を入力してください。")
                targetName.InputErrorFlag = Tortalix.Standard.Controls.Definition.InputErrorFlags.Mandatory
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#Region "帳票出力処理"

    ''' <summary>
    ''' 新規テンプレートパスの作成
    ''' </summary>
    ''' <param name="inputfile">入力ファイルパス(Template)</param>
    ''' <param name="outputfile">出力ファイルパス</param>
    ''' <remarks></remarks>
    Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String, ByVal reportCnt As Integer)
        ' Picks the template and output file names for the current _reportKbn. reportCnt is the
        ' workbook number for 総括第9号様式 and the section number for the 第13号 and 第18号の2 forms.
        ' inputfile and outputfile change only when the template table has rows; otherwise the
        ' caller's values stay as they were.
        Try
            Dim reportFileName As String = String.Empty
            ' Today is converted to text through the current culture and its slashes are stripped,
            ' so a date shown as yyyy/MM/dd appears as yyyyMMdd in the name.
            Dim reportName As String = _initData.ConstructionNumber & "_" & Replace(Today, "/", "")
            Dim constructionNumber As String = String.Empty '工事番号を格納する

            ' Index 0 is the first accepted section, because ReturnSelectedConstruction puts it
            ' first in the label.
            Dim setSplit As String() = Me.KojiNbrLabelEx2.Text.Split(","c)


            '工事番号のセット
            Select Case _reportKbn
                Case EnumReportPattern.総括第9号様式,
                     EnumReportPattern.細分第15号様式,
                     EnumReportPattern.総括第13号様式,
                     EnumReportPattern.細分第18号の2様式

                    ' The summary and breakdown forms name the output after the first section. Any
                    ' other pattern uses _initData.ConstructionNumber, the last number assigned
                    ' during loading.
                    reportName = setSplit(0) & "_" & Replace(Today, "/", "")
                    constructionNumber = setSplit(0)

                Case Else
                    reportName = _initData.ConstructionNumber & "_" & Replace(Today, "/", "")
                    constructionNumber = _initData.ConstructionNumber

            End Select

            Dim templatePathTable As DataTable = GetReportPath()
            ' Only the table's existence and row count are checked; its contents play no part in
            ' the file names.
            If Not (templatePathTable Is Nothing) AndAlso templatePathTable.Rows.Count > 0 Then
                Select Case _reportKbn
                    Case EnumReportPattern.総括第9号様式
                        Dim reportAddWord = String.Empty

                        ' Workbook 1 is labelled sections 1–5 and any other number is labelled
                        ' sections 6–10, matching the split at more than five sections.
                        If reportCnt = 1 Then
                            reportAddWord = "(1工区～5工区)"
                        Else
                            reportAddWord = "(6工区～10工区)"
                        End If

                        reportName &= "点在積算書" & reportAddWord
                        reportFileName = "E0003_ReportTemplate.xlsx"

                    Case EnumReportPattern.細分第15号様式
                        reportName &= "点在積算書（調査基準価格）"
                        reportFileName = "E0004_ReportTemplate.xlsx"

                    Case EnumReportPattern.総括第13号様式
                        ' The per-section forms append the section number; section 3, for example,
                        ' gives a name ending in 点在積算書（国）_3工区.
                        reportName &= "点在積算書（国）_" & reportCnt & "工区"
                        reportFileName = "D0002_ReportTemplate.xlsx"

                    Case EnumReportPattern.細分第18号の2様式
                        reportName &= "点在積算書（県）_" & reportCnt & "工区"
                        reportFileName = "D0001_ReportTemplate.xlsx"

                End Select

                ' A pattern outside these four leaves reportFileName empty and adds no suffix to
                ' reportName before the paths are built.
                inputfile = Evdadex.Common.Utilities.MakeReportTemplatePath(reportFileName)
                outputfile = Evdadex.Common.Utilities.MakeOutputReportDirectory(constructionNumber, reportName)
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' テンプレートパス取得
    ''' </summary>
    ''' <returns>テンプレートパスデータテーブル</returns>
    ''' <remarks></remarks>
    Private Function GetReportPath() As DataTable
        ' Returns the template path rows read from the code master under the fixed keys shown. The
        ' operator is disposed when the Using block ends, and a failure is logged and rethrown.
        GetReportPath = Nothing

        Try
            Using obj As New CodeDataMasterDataOperator(DatabaseConnectionName)
                GetReportPath = GetCodeMasterDataList(obj, "ZZA03002", "02")
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 帳票出力処理(まとめ）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReportPrint()

        ' Printing stops without a message if any check fails: InputPrintInformation returns True,
        ' the grid cell checked below is empty, or CheckSyubetsuCode rejects an empty name.
        Try

            If InputPrintInformation() Then Exit Sub

            ' Convert.ToString turns a Nothing cell value into an empty string, so an unset cell
            ' also ends printing. A grid with fewer than five rows throws
            ' ArgumentOutOfRangeException, which the ArgumentException handler below catches.
            If Convert.ToString(KoukuDataGridViewEx.Rows(4).Cells(1).Value) = String.Empty Then Exit Sub

            If Not CheckSyubetsuCode("") Then Exit Sub
            'ワークテーブルのヘッダー部に表示部を書き戻す
            SetDisplayHeaderToWork()

            ' Only the two summary forms are prepared here; 細分第15号様式 and 細分第18号の2様式 go straight to
            ' PrintReport.
            Select Case _reportKbn
                Case EnumReportPattern.総括第9号様式
                    ' A zero KOKU_01 total in _workAllChokuT2 ends printing before anything is
                    ' prepared.
                    If _workAllChokuT2(KOKU_01) = 0 Then
                        Exit Sub
                    End If
                    Dim reportCnt As Integer = 1

                    ' More than five sections need a second workbook. Seven sections give
                    ' reportCnt 2, so SelectStandardValue runs for 1 and 2; five sections give a
                    ' single call.
                    If _workAreaCnt > 5 Then
                        reportCnt = 2
                    End If

                    For i As Integer = 1 To reportCnt
                        SelectStandardValue(i)
                    Next

                Case EnumReportPattern.総括第13号様式

                    ' 工事原価 of the whole is summed into "00" area by area, so it starts again at
                    ' each print.
                    _workConstructionT1("00") = 0
                    _workConstructionT2("00") = 0
                    Dim areaCnt As Integer = _workAreaCnt
                    ' Sections are prepared from the last one down to 1, and each call also
                    ' receives the total section count.
                    For index As Integer = areaCnt To 1 Step -1
                        SelectUchiwakeReportMain(index, areaCnt)
                    Next
            End Select

            '帳票出力本体
            PrintReport()

            '開放処理
            reportData.Dispose()
        Catch ex As System.ArgumentException
            ' Only ArgumentException is logged here; other exceptions pass up without this handler
            ' logging them. Any exception also skips the Dispose call above.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 帳票出力処理本体
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintReport()
        ' Writes the prepared data out. For 総括第9号様式 there is one workbook per block of five
        ' sections, numbered from 1; for the per-section forms there is one workbook per accepted
        ' section, from 1 to _workAreaCnt. 細分第15号様式 has no branch, so nothing is written for it
        ' here.
        Try
            Select Case _reportKbn
                Case EnumReportPattern.総括第9号様式
                    Dim reportCnt As Integer = 0

                    ' reportCnt is the last zero-based index here: seven sections give 1, so
                    ' workbooks 1 and 2 are built, the same numbers ReportPrint prepared.
                    If _workAreaCnt > 5 Then
                        reportCnt = 1
                    End If

                    For i As Integer = 0 To reportCnt
                        SetReportTable(i + 1)
                        WriteReportData(i + 1)
                    Next
                Case EnumReportPattern.細分第18号の2様式,
                     EnumReportPattern.総括第13号様式
                    For i As Integer = 1 To _workAreaCnt
                        ' The clearing step must run between SetReportTable and WriteReportData,
                        ' so the blanked cells in this section's reportData are what gets written.
                        SetReportTable(i)

                        '見積比較価格表の'単価'列に総括表（機械経費積上）第6回目の第7小計単価（列1）の'単価'列
                        'データテーブルの値に対して千円以下3位を四捨五入が実行してしまう為、
                        '見積比較価格表出力前に適切になる様にデータをクリアをする。
                        ClearBreakdownUnitPriceForReportData()

                        WriteReportData(i)

                    Next
            End Select
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 見積比較価格表を出力する為にDB値を10進数第3位にて四捨五入処理されてしまう為、
    ''' 出力前にクリアする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearBreakdownUnitPriceForReportData()
        ' Blanks Tanka1 and Tanka2 in detail rows with Indent 6 and RoundCode 3, in the KK and KU
        ' detail tables of reportData. Nothing happens when reportData is Nothing or has no
        ' tables, and a missing or empty detail table is skipped.
        Try

#Region "データテーブルに値格納確認"
            If CommonFunctions.IsNull(reportData) = False Then
                If reportData.Tables.Count > 0 Then

                    '対象データテーブル作成（KK_DETAIL,KU_DETAIL）
                    'ループ回数2回として、KK_DETAIL,KU_DETAILへのデータテーブル作成
                    If CommonFunctions.IsNull(reportData) = False Then
                        If reportData.Tables.Count > 0 Then
                            Dim loopCount As Integer = 0
                            ' The loop makes two working passes: pass 1 takes the KK details
                            ' table, pass 2 the KU one, and pass 3 leaves through Case Else.
                            Do
                                loopCount += 1
                                Dim reportDataTable As DataTable = Nothing

                                Select Case loopCount
                                    Case 1
                                        ' Each table name is the pattern constant followed by
                                        ' _DETAILS.
                                        If reportData.Tables.Contains(String.Format("{0}_DETAILS", PATTERN_WORK_KK)) Then
                                            reportDataTable = reportData.Tables(String.Format("{0}_DETAILS", PATTERN_WORK_KK))
                                        End If

                                    Case 2
                                        If reportData.Tables.Contains(String.Format("{0}_DETAILS", PATTERN_WORK_KU)) Then
                                            reportDataTable = reportData.Tables(String.Format("{0}_DETAILS", PATTERN_WORK_KU))
                                        End If
                                    Case Else
                                        Exit Do
                                End Select


                                If CommonFunctions.IsNull(reportDataTable) = False Then
                                    If reportDataTable.Rows.Count > 0 Then

#Region "第6回　第7（KK_DETAILS, KU_DETAILS）にて、（列10）千円以下第3位にて四捨五入処理実行"

                                        For Each reportDataTableRow As DataRow In reportDataTable.Rows

                                            '第6回、第７（kk_detail,ku_detail）
                                            If Parse.ToInteger(reportDataTableRow("Indent"), False) = 6 Then

                                                '（列10）千円以下第3位にて四捨五入処理実行
                                                If Parse.ToInteger(reportDataTableRow("RoundCode"), False) = 3 Then
                                                    ' The initial and changed unit-price columns are
                                                    ' cleared together, so the two stay consistent in
                                                    ' the written workbook.
                                                    reportDataTableRow("Tanka1") = String.Empty
                                                    reportDataTableRow("Tanka2") = String.Empty
                                                End If
                                            End If

                                        Next
#End Region

                                    End If
                                End If

                            Loop
                        End If
                    End If
                End If
            End If
#End Region

        Catch ex As Exception
            ' Rethrown without logging, unlike the other handlers in this class.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 基本情報スクリーン表示内容をエンティティに設定
    ''' これは他の様式との連動項目の書き戻し
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDisplayHeaderToWork()

        ' Copies the edited header controls into the KOKU_00 summary entity; ConstructionNumber
        ' becomes the label's whole comma-separated list. Each CInt parses a text box, so an empty
        ' or non-numeric box throws InvalidCastException, which is logged and rethrown.
        Try
            ' 工事番号
            _workExpensesBasic(KOKU_00).ConstructionNumber = KojiNbrLabelEx2.Text
            ' 初回変更区分
            _workExpensesBasic(KOKU_00).FirstOrChange = FirstOrChangeComboBoxEx.SelectedValue
            ' 工事名
            _workExpensesBasic(KOKU_00).KojiName = KojiNameTextBoxEx.Text
            ' 工事場所
            _workExpensesBasic(KOKU_00).KojiPlace = KojiPlaceTextBoxEx.Text
            ' 単価適用日
            _workExpensesBasic(KOKU_00).TanTekYmd = UnitPriceAppYmdLabelEx4.Text
            ' 消費税
            _workExpensesBasic(KOKU_00).ShohiZei = CInt(ConsumptionTaxTextBoxEx.Text)
            ' 発注機関
            _workExpensesBasic(KOKU_00).OrderOrgan = HatKikanComboBoxEx.SelectedValue
            ' 前払金割合(%) 
            _workExpensesBasic(KOKU_00).BeforPayRate = CInt(BeforPayRateTextBoxEx.Text)

            '積雪寒冷地補正
            _workExpensesBasic(KOKU_00).JikiHosei = CInt(JikiHoseiTextBoxEx.Text)
            '低潮面からの高さ
            _workExpensesBasic(KOKU_00).TeichoHeight = CInt(TeichoHeightTextBoxEx.Text)
            ' NumberOfChange comes only from the screen; SetConstructionBaseInformation does not
            ' fill it.
            _workExpensesBasic(KOKU_00).NumberOfChange = CInt(KaisuTextBoxEx.Text)
            ' 端数処理
            _workExpensesBasic(KOKU_00).PriceRoundUp = PriceRoundUpCheckBoxEx1.Checked
            ' 保証
            _workExpensesBasic(KOKU_00).Hosyo = HosyoComboBoxEx.SelectedValue
            ' 工事区分
            _workExpensesBasic(KOKU_00).WorkKubun = _initData.WorkKubun
            ' 初回変更区分
            _workExpensesBasic(KOKU_00).FirstOrChange = FirstOrChangeComboBoxEx.SelectedValue

            '初回　一般管理費
            _workExpensesBasic(KOKU_00).GeneralManagementCosts = KeihiHoseiIppanTextBoxEx.Text
            '変更後　一般管理費
            _workExpensesBasic(KOKU_00).GeneralManagementCostsChange = KeihiHoseiIppanHenTextBoxEx.Text
            '工事価格　初回
            _workExpensesBasic(KOKU_00).ConstractionCostsFirst = KeihiHoseiKojiPriceTextBoxEx.Text
            '工事価格　変更後
            _workExpensesBasic(KOKU_00).ConstractionCostsChange = KeihiHoseiKojiPriceHenTextBoxEx.Text
            ' 週休補正初回
            _workExpensesBasic(KOKU_00).WeekCorrectionFirst = Parse.ToString(DayOffTouComboBoxEx.SelectedValue, False)
            ' 週休補正変更時
            _workExpensesBasic(KOKU_00).WeekCorrectionChange = Parse.ToString(DayOffHenComboBoxEx.SelectedValue, False)

            ' The derived weekly-day-off and ICT values are recomputed from the written-back
            ' summary. The ICT flags themselves are not written back here, so GetIctRate uses the
            ' flags the summary already held.
            CommonDocumentPrint.GetSyukyuHosei(_workExpensesBasic(KOKU_00))
            CommonDocumentPrint.GetIctRate(_workExpensesBasic(KOKU_00))

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

End Class
End Namespace
