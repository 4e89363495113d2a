' Builds the DataTables for the breakdown report and stores them in the form-level reportData
' DataSet, each named from SetTableName, Temp and an area or report count.
' SelectUchiwakeReportMain drives the work. Unless _reportKbn is 4, it runs a common-temporary
' pass (ChangeTableOfCommon = 2) and then a direct-cost pass (ChangeTableOfCommon = 1). Each pass
' adds a title table, a detail table and a footer in that order. Each builder removes a same-named
' table first, and only the direct-cost pass totals, rounds, sorts and filters detail rows. Small
' helpers format rates and nulls, and the two ReplaceToWork methods copy summed cost codes into
' keyed maps for the lower report sections.
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.DocumentPrint
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.BaseClass
Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "内訳書関数"
    ''' <summary>
    ''' 該当桁数を超えていないかをチェック
    ''' </summary>
    ''' <param name="workCnt">桁</param>
    ''' <param name="edit">数字</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HasAtLeastDigits(workCnt As Integer, edit As Integer) As Boolean

        ' Returns False only when workCnt is below edit, so (2, 3) gives False and (4, 3) gives
        ' True.
        Try

            If workCnt < edit Then   '桁がedit未満ならFalse
                Return False
            End If

        Catch ex As Exception
            ' Errors are logged and then rethrown so the caller still sees the failure; the
            ' methods below follow the same pattern, though some catch only ArgumentException.
            Logger.WriteError(ex)
            Throw ex
        End Try
        ' Equal values count as within range, so HasAtLeastDigits(3, 3) returns True.
        Return True
    End Function


    ''' <summary>
    ''' 規定分掛け率が0以外の場合の計算
    ''' </summary>
    ''' <param name="hosei"></param>
    ''' <param name="expensesName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChangeStandardValueRateForDisplay(hosei As String, expensesName As String) As String
        ' Starting empty means a blank or Nothing hosei comes back as an empty string rather than
        ' a formatted rate.
        Dim rateStr As String = String.Empty

        Try
            ' In VB, comparing Nothing to String.Empty with = is True, so a Nothing hosei stops
            ' here before ToString is reached.
            If Not (hosei = String.Empty OrElse hosei.ToString().Length = 0) Then
                ' The code is compared as text, so the Integer passed by
                ' SetStandardValueDetailData is converted to its string first. Codes 15, 8, 1, 3,
                ' 5 and 16 are shown as percentages with two decimals, for example "12.5" becomes
                ' "12.50 %". Non-numeric text makes CDec throw.
                Select Case expensesName
                    Case CStr(15)
                        rateStr = CDec(hosei).ToString("#0.00") & " %"
                    Case CStr(8)
                        rateStr = CDec(hosei).ToString("#0.00") & " %"
                    Case CStr(1)
                        rateStr = CDec(hosei).ToString("#0.00") & " %"
                    Case CStr(3)
                        rateStr = CDec(hosei).ToString("#0.00") & " %"
                    Case CStr(5)
                        rateStr = CDec(hosei).ToString("#0.00") & " %"
                    Case CStr(16)
                        rateStr = CDec(hosei).ToString("#0.00") & " %"
                    ' Any other code passes the stored text through unchanged, with no percent
                    ' sign or rounding.
                    Case Else
                        rateStr = hosei
                End Select
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return rateStr
    End Function
#End Region

#Region "【下段】ヘッダー"


    ''' <summary>
    ''' 【下段】ヘッダー用データ作成処理
    ''' </summary>
    ''' <param name="data">
    ''' [Output]返却値：内訳書明細データ
    ''' </param>
    ''' <remarks></remarks>
    Private Sub SetStandardValueDataFooter(ByRef data As DataSet, reportCnt As Integer)

        ' The footer table name ends with reportCnt, so each report count gets its own table, for
        ' example a name ending in 2 when reportCnt is 2.
        Try

            Dim table As New DataTable(SetTableName(5) & Temp & reportCnt)

            ' RemoveTable works on reportData, while the new table below goes into the data
            ' argument.
            RemoveTable(table.TableName)

            ' The table is added only when MakeReportDataFooterLeft reports success; otherwise it
            ' is discarded and nothing is added.
            If MakeReportDataFooterLeft(table) Then
                data.Tables.Add(table)
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


#End Region

#Region "【内訳書】データ作成処理"


    ''' <summary>
    ''' 労務調整対象額の設定
    ''' </summary>
    ''' <param name="ent">内訳書明細データ取得結果</param>
    ''' <param name="data">内訳書明細データ</param>
    ''' <remarks></remarks>
    Private Sub SetStandardValueDetailData(ByVal ent As MergerEstimateEntity, ByRef data As DataTable, ByVal expensesName As Integer)

        ''DataTableにデータ作成
        Dim row As DataRow = data.NewRow()

        Try
            ' Fills one detail row with the two item names and six rate/amount pairs (00 to 05).
            ' Rates go through ChangeStandardValueRateForDisplay using the row's expense code.
            ' Amounts go through ChangeDbNull so Nothing prints as blank.
            row("Indent") = 0
            row("Himoku1") = ent.Himoku1
            row("Himoku2") = ent.Himoku2
            row("Hiritsu00") = ChangeStandardValueRateForDisplay(ent.Hiritsu00, expensesName)
            row("Kingaku00") = ChangeDbNull(ent.Kingaku00)
            row("Hiritsu01") = ChangeStandardValueRateForDisplay(ent.Hiritsu01, expensesName)
            row("Kingaku01") = ChangeDbNull(ent.Kingaku01)
            row("Hiritsu02") = ChangeStandardValueRateForDisplay(ent.Hiritsu02, expensesName)
            row("Kingaku02") = ChangeDbNull(ent.Kingaku02)
            row("Hiritsu03") = ChangeStandardValueRateForDisplay(ent.Hiritsu03, expensesName)
            row("Kingaku03") = ChangeDbNull(ent.Kingaku03)
            row("Hiritsu04") = ChangeStandardValueRateForDisplay(ent.Hiritsu04, expensesName)
            row("Kingaku04") = ChangeDbNull(ent.Kingaku04)
            row("Hiritsu05") = ChangeStandardValueRateForDisplay(ent.Hiritsu05, expensesName)
            row("Kingaku05") = ChangeDbNull(ent.Kingaku05)

            ' The row joins the table only after every column is set, so a failing assignment
            ' above leaves no partial row behind.
            data.Rows.Add(row)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub



#End Region

#Region "ＤＢ取得データ変換処理"


    ''' <summary>
    ''' nullを""へ変換
    ''' </summary>
    ''' <param name="inputStr"></param>
    ''' <returns></returns>
    ''' <remarks>チェックボックス用</remarks>
    Private Function ChangeDbNull(ByVal inputStr As String) As String
        ' Only Nothing is replaced by an empty string; empty or whitespace text is returned
        ' exactly as given.
        Dim outputstr As String = String.Empty

        Try
            If inputStr Is Nothing Then
                outputstr = ""
            Else
                outputstr = inputStr
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return outputstr
    End Function

#End Region

#Region "内訳書構築物データ取得処理"


    ''' <summary>
    ''' 構築物内訳書データの取得元のテーブルを選択する
    ''' </summary>
    ''' <param name="areaCnt">工事場所区分</param>
    ''' <remarks></remarks>
    Private Sub SelectUchiwakeReportMain(areaCnt As Integer)
        ' With _reportKbn 4, GoTo jumps to the ChokuKojikei label inside the Else block, so only
        ' the direct-cost pass runs. Any other value runs the common-temporary pass first and then
        ' falls through into the direct-cost pass.
        Try
            Console.WriteLine("共通仮設費 内訳書データ　費目データ作成　Start")
            If _reportKbn = 4 Then

                GoTo ChokuKojikei

            Else
                Console.WriteLine("共通仮設費 内訳書データ　費目データ作成　Start")
                ' ChangeTableOfCommon must be set before each call, because MakeUchiwakeDataDetail
                ' branches on it to decide whether to total and sort rows or to flag an empty
                ' common section.
                _initData.ChangeTableOfCommon = 2
                SelectDirectConstructionCostsReport(areaCnt)
                Console.WriteLine("共通仮設費 内訳書データ　費目データ作成　End")

                Console.WriteLine("直接工事費 内訳書データ　費目データ作成　Start")
ChokuKojikei:
                ' The direct-cost pass always runs last, so its settings are the ones left in
                ' _initData when this method returns.
                _initData.ChangeTableOfCommon = 1
                SelectDirectConstructionCostsReport(areaCnt)
                Console.WriteLine("直接工事費 内訳書データ　費目データ作成　End")
            End If

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 作業項目の表の作成
    ''' </summary>
    ''' <param name="areaCnt"></param>
    Private Sub SelectDirectConstructionCostsReport(areaCnt As Integer)
        ' Title, detail and footer are built in this order for the same areaCnt and appended to
        ' reportData. Each builder removes an existing table of the same name first, because
        ' DataTableCollection.Add throws on a duplicate name.
        Try
            reportData.Tables.Add(MakeUchiwakeDataTitle(areaCnt))
            reportData.Tables.Add(MakeUchiwakeDataDetail(areaCnt))
            SetUchiwakeDataFooter(reportData, areaCnt)


        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Scans reportData for the first table with this name and removes it; a name not found leaves
    ''' the collection unchanged.
    ''' </summary>
    Private Sub RemoveTable(tableName As String)
        Try
            For idx = 0 To reportData.Tables.Count - 1
                If reportData.Tables(idx).TableName = tableName Then
                    ' Exit For is needed because removing a table shrinks the collection, and
                    ' continuing the index loop would run past the new count.
                    reportData.Tables.Remove(tableName)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 場所セットデータ（ヘッダー）
    ''' </summary>
    ''' <param name="areaCnt">場所・桁数</param>
    Private Function MakeUchiwakeDataTitle(areaCnt As Integer) As DataTable

        ' strArea keys the per-area entries of _workExpensesBasic used below, such as KojiPlace.
        Dim strArea As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

        Dim tableName As String = SetTableName(1) & Temp & areaCnt

        ' Any earlier title table with this name is dropped before the new one is built, so a
        ' rerun replaces it.
        RemoveTable(tableName)

        Dim data1 As New DataTable(tableName)

        Try


#Region "DataTable作成"
            ' These fourteen column names are the keys every row assignment below uses, so a
            ' rename must be made in both places.
            data1.Columns.Add("Atena", GetType(String))
            data1.Columns.Add("Atena1", GetType(String))
            data1.Columns.Add("Address", GetType(String))
            data1.Columns.Add("Address1", GetType(String))
            data1.Columns.Add("Name", GetType(String))
            data1.Columns.Add("Name1", GetType(String))
            data1.Columns.Add("KojiName", GetType(String))
            data1.Columns.Add("Tousyo", GetType(String))
            data1.Columns.Add("FirstOrChange", GetType(String))
            data1.Columns.Add("PrintDate", GetType(String))
            data1.Columns.Add("Keisyo", GetType(String))
            data1.Columns.Add("KojiPlace", GetType(String))
            data1.Columns.Add("Daihyo", GetType(String))
            data1.Columns.Add("Dairi", GetType(String))
#End Region


            ' Builds the single header row. Every column is preset to an empty string first, so
            ' columns a branch does not fill print blank instead of holding DBNull.
            Dim row As DataRow = data1.NewRow()
            ' The construction name always comes from the "00" entry, whatever the area, while
            ' KojiPlace below comes from the entry for this area.
            row("KojiName") = _workExpensesBasic("00").KojiName    '工事名
            row("Tousyo") = ""

            row("FirstOrChange") = ""
            row("PrintDate") = ""

            row("Atena") = ""
            row("Atena1") = ""
            row("Keisyo") = ""
            row("Name") = ""
            row("Name1") = ""
            row("KojiPlace") = ""

            row("Daihyo") = ""
            row("Dairi") = ""
            row("Address") = ""
            row("Address1") = ""

            '宛名１．宛名２．敬称
            Dim ate1 As String = Trim(Atena0ComboBoxEx.Text)
            ' The three texts are trimmed and passed with Atena and Atena1 to ChangeLenStrings;
            ' whatever those two variables hold afterwards is written to the Atena columns.
            Dim ate2 As String = Trim(Atena1ComboBoxEx.Text)
            Dim kei As String = Trim(KeisyoComboBoxEx.Text)

            Dim Atena As String = String.Empty
            Dim Atena1 As String = String.Empty
            '文字列の長さを合わせる
            CommonDocumentPrint.ChangeLenStrings(ate1, ate2, kei, Atena, Atena1)

            ' When the checkbox is unchecked, names, representative and addresses are written;
            ' when checked, those columns stay blank.
            If OutputTraderNameCheckBoxEx.Checked = False Then    '業者名ありで出力
                ' Report kind 3 gets the Tousyo label and the before/after legend instead of a
                ' print date; every other kind gets the date, place and trader fields.
                If _reportKbn = 3 Then   '合見積書

                    row("Atena") = Atena              '宛名１
                    row("Atena1") = Atena1            '宛名2
                    row("Name") = DaihyoKatagakiComboBoxEx.Text           '宛名２
                    row("Name1") = OwnerNameTextBoxEx.Text
                    row("Daihyo") = DaihyoKatagakiComboBoxEx.Text '代表
                    row("Address") = TraderAdrsTextBoxEx.Text '住所１
                    row("Address1") = TraderNameTextBoxEx.Text '住所2

                    '内訳書・書名おして第何回等の表記
                    Dim toKai As String = String.Empty
                    ' The first-time selection prints a fixed label. Otherwise the revision count
                    ' is turned to full-width with StrConv Wide, so "2" becomes "２" inside the
                    ' change label.
                    If FirstOrChangeComboBoxEx.SelectedValue = Definition.DocumentPrintDefinition.KoujiKbn.first Then
                        toKai = "(当 初)"
                    Else
                        toKai = String.Format("第{0}回変更", StrConv(KaisuTextBoxEx.Text, VbStrConv.Wide))
                    End If
                    row("Tousyo") = toKai

                    ' A FirstOrChange value of 1 on the "00" entry leaves the legend blank; any
                    ' other value prints the two-line upper/lower legend.
                    If _workExpensesBasic("00").FirstOrChange = 1 Then
                        row("FirstOrChange") = ""
                    Else
                        row("FirstOrChange") = "上段：当初　下段：変更"
                    End If

                Else    '見積書・発注書

                    ' The print date comes from the bid date picker, converted by ChangeWareki.
                    row("PrintDate") = CommonDocumentPrint.ChangeWareki(NyusatuYMDDateTimePickerEx.Value)

                    row("Atena") = Atena              '宛名１
                    row("Atena1") = Atena1            '宛名2
                    row("Keisyo") = ""
                    row("KojiPlace") = _workExpensesBasic(strArea).KojiPlace
                    row("Daihyo") = DaihyoKatagakiComboBoxEx.Text '代表
                    row("Dairi") = "" '代理
                    row("Name") = OwnerNameTextBoxEx.Text '宛名２
                    row("Name1") = "" '空白
                    row("Address") = TraderAdrsTextBoxEx.Text '住所１
                    row("Address1") = TraderNameTextBoxEx.Text '住所２

                End If

            Else    '業者名なしで出力


                ' Even without trader names, kind 3 still gets the Tousyo label and legend, and
                ' other kinds still get the print date, so these do not depend on the checkbox.
                If _reportKbn = 3 Then

                    '内訳書・書名おして第何回等の表記
                    Dim toKai As String = String.Empty
                    If FirstOrChangeComboBoxEx.SelectedValue = Definition.DocumentPrintDefinition.KoujiKbn.first Then
                        toKai = "(当 初)"
                    Else
                        toKai = String.Format("第{0}回変更", StrConv(KaisuTextBoxEx.Text, VbStrConv.Wide))
                    End If
                    row("Tousyo") = toKai

                    If _workExpensesBasic("00").FirstOrChange = 1 Then
                        row("FirstOrChange") = ""
                    Else
                        row("FirstOrChange") = "上段：当初　下段：変更"
                    End If

                Else
                    row("PrintDate") = CommonDocumentPrint.ChangeWareki(NyusatuYMDDateTimePickerEx.Value)
                End If

            End If


            ' The table always holds exactly one row when returned.
            data1.Rows.Add(row)
            Return data1


        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' 内訳書データの表を作成
    ''' </summary>
    ''' <param name="areaCnt">場所・桁数</param>
    ''' <returns>作成した表</returns>
    Private Function MakeUchiwakeDataDetail(areaCnt As Integer) As DataTable

        Dim strArea As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

        Dim tableName As String = SetTableName(2) & Temp & areaCnt

        ' Drops a same-named detail table from reportData before rebuilding, as in the title
        ' builder.
        RemoveTable(tableName)

        Dim reportDataDetail As New DataTable(tableName)


        Dim dataAll As DataTable = Nothing
        Dim dataAllTitle As DataTable = Nothing
        Dim dataAllDetail As DataTable = Nothing

        Try

            '内訳書データエリアの初期化
            SetUchiwakeDataColumn(reportDataDetail)


            ' areaCnt is one-based into the comma-separated list in the label, so "A,B,C" with
            ' areaCnt 2 selects "B". An areaCnt above the entry count throws
            ' IndexOutOfRangeException.
            Dim areaStr() As String = Me.KojiNbrLabelEx2.Text.ToString.Split(",")
            _initData.ConstructionNumber = areaStr(areaCnt - 1).ToString()
            dataAll = GetDetailData()
            ' The data operator is opened only for the two lookups and disposed right after. The
            ' title and detail tables it returns are reused for every row below.
            Using ope As New DataOperators.DocumentPrintDataOperator("local")

                dataAllTitle = GetBreakdownTitleData(ope, areaCnt)
                dataAllDetail = GetBreakdownDetailData(ope, areaCnt)

            End Using

            ' No rows, or a Nothing result, skips all row building and goes to the Else branch.
            If dataAll IsNot Nothing AndAlso dataAll.Rows.Count > 0 Then

                For Each row As DataRow In dataAll.Rows

                    ' Each source row becomes a fresh entity. It is edited, given rounding codes
                    ' from the looked-up tables, and then written into the detail table.
                    Dim data As New ConstructionDetailEntity

                    '内訳書名称の編集
                    ' 名称追加分
                    EditUchiwakeDetailData(row, data, areaCnt)

                    SetRoundCodeDetailData(data, dataAllTitle, dataAllDetail)
                    '内訳書データエリアに編集後のデータをセット
                    SetUchiwakeDetailData(data, reportDataDetail, areaCnt)

                    '施行データを元に作業データを作成
                    Dim syubetsu_num As String = Parse.ToString(row("syubetsu_nbr"), False).Trim
                    Dim taiwaKumi As String = Parse.ToString(row("taiwa_kumiawase"), False).Trim
                    Dim suryou As Double = 0.0
                    ' The key here is areaCnt padded to two digits, so area 3 reads the "03"
                    ' entry. FirstOrChange 1 takes quantity suryo1 and any other value takes
                    ' suryo2.
                    If _workExpensesBasic(areaCnt.ToString.PadLeft(2, "0"c)).FirstOrChange = 1 Then
                        suryou = Parse.ToDouble(row("suryo1"), False)
                    Else
                        suryou = Parse.ToDouble(row("suryo2"), False)
                    End If
                    '施行データのデータを加算
                    If Not taiwaKumi.Equals(String.Empty) Then
                        ' Rows whose taiwa_kumiawase is blank after trimming add no work data; the
                        ' others add to reportDataDetail using the quantity chosen above.
                        AdditionSekoUchiawakeData(reportDataDetail, syubetsu_num, taiwaKumi _
                                          , suryou, dataAllTitle, dataAllDetail, areaCnt)
                    End If

                Next

                '単価率が1以外の場合、内訳書明細にある単価を再計算する
                If CDec(TankaRateTextBoxEx.Text) <> 1 Then
                    ' CDec reads the form's unit-price rate, and a value of exactly 1 skips
                    ' recalculation. For example "0.95" triggers it, while text that is not a
                    ' number throws.
                    RecalculationUchiwakeDetailData(reportDataDetail)
                End If

                ' Totals, rounding, submission data and sorting happen only on the direct-cost
                ' pass; the common-temporary pass keeps the rows as built.
                If _initData.ChangeTableOfCommon = 1 Then
                    '内訳書データ合計計算で作成
                    SetUchiwakeTotalData(reportDataDetail, areaCnt)

                    ' Kind 4 builds the prefecture-style submission data without the rounding
                    ' step. Other kinds round only when HasuAdjustment is True and TankaHiritsu
                    ' equals 1.
                    If _reportKbn = 4 Then
                        '提出用データを作成

                        MakeUchiwakeDataNormalIndustrialSpeciesPrefectures(reportDataDetail, areaCnt)
                    Else
                        '内訳書データ明細端数処理
                        If _workExpensesBasic(strArea).HasuAdjustment = True AndAlso _workExpensesBasic(strArea).TankaHiritsu = 1 Then
                            RecalculationUchiwakeDetailDataRound(reportDataDetail, areaCnt)
                        End If
                        '提出用データを作成
                        MakeUchiwakeDataNormalIndustrialSpecies(reportDataDetail, areaCnt)
                    End If

                    ' Sorting comes after the submission data is built. For kind 4,
                    ' PickUpDataForPrefectures then works on the sorted rows.
                    SortUchiwakeData(reportDataDetail)
                    If _reportKbn = 4 Then
                        PickUpDataForPrefectures(reportDataDetail)
                    End If
                End If

            Else
                '共通時は作業項目の表を作成しない 
                If _initData.ChangeTableOfCommon = 2 Then
                    ' An empty result on the common-temporary pass sets the flag; an empty
                    ' direct-cost pass sets nothing, and the flag is not reset in this method.
                    _commonTemporaryConstructionEx = True
                End If
            End If

            '内訳書明細データフラグを持つ行を削除する
            Dim list As New List(Of DataRow)
            ' Rows with a positive BreakdownDetailDataFlag are collected first and removed
            ' afterwards, because removing while indexing would shift later rows and skip some.
            For idx = 0 To reportDataDetail.Rows.Count - 1

                If Parse.ToInteger(reportDataDetail.Rows(idx)("BreakdownDetailDataFlag"), False) > 0 Then
                    list.Add(reportDataDetail.Rows(idx))
                End If
            Next

            For Each rw As DataRow In list
                reportDataDetail.Rows.Remove(rw)
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            ' A bare Throw rethrows with the original stack trace after logging.
            Throw
        End Try
        ' The table is returned even when no source rows existed, holding only the initialized
        ' columns.
        Return reportDataDetail

    End Function

#Region "旧データ出力"
#Region "帳票データ作成"

    ''' <summary>
    ''' 帳票下部2_左
    ''' </summary>
    ''' <param name="directConstructionCosts"></param>
    ''' <param name="commonTemporaryConstruction"></param>
    ''' <param name="workAllChoku"></param>
    ''' <param name="workExpensesDirect"></param>
    ''' <param name="workExpensesCommon"></param>
    ''' <remarks></remarks>
    Private Sub ReplaceToWork(areaCnt As Integer, ByRef directConstructionCosts As Hashtable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal),
                              workAllChoku As Hashtable, workExpensesDirect As Dic3(Of String, String, Decimal), workExpensesCommon As Dic3(Of String, String, Decimal))

        ' Zeroes every "D" plus key entry, "99", and every E and F entry for the keys of
        ' _calckeihiList.CalcKeihi. Codes not assigned below therefore read 0 instead of an old
        ' value.
        Dim strArea As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        Try

            '内訳書計算金額の初期化をまず行う
            For Each key As String In _calckeihiList.CalcKeihi.Keys
                directConstructionCosts("D" & key) = 0
            Next
            directConstructionCosts("99") = 0

            Dim h As New Definition.DocumentPrintDefinition.Himoku
            For Each key2 As String In _calckeihiList.CalcKeihi.Keys
                commonTemporaryConstruction("E", key2) = 0
                commonTemporaryConstruction("F", key2) = 0
            Next

            '計算金額書にデータを移していく
            directConstructionCosts("D11") = workExpensesDirect(strArea, "00")
            ' "D11" and "99" both take code "00". D3 and D4 take the same sum, so with 03=100,
            ' 04=50, 05=20, 10=0, 11=0 and 15=30 both become 200.
            directConstructionCosts("99") = workExpensesDirect(strArea, "00")
            directConstructionCosts("D2") = workExpensesDirect(strArea, "02")
            directConstructionCosts("D3") = workExpensesDirect(strArea, "03") + workExpensesDirect(strArea, "04") + workExpensesDirect(strArea, "05") + workExpensesDirect(strArea, "10") + workExpensesDirect(strArea, "11") + workExpensesDirect(strArea, "15")
            directConstructionCosts("D4") = workExpensesDirect(strArea, "03") + workExpensesDirect(strArea, "04") + workExpensesDirect(strArea, "05") + workExpensesDirect(strArea, "10") + workExpensesDirect(strArea, "11") + workExpensesDirect(strArea, "15")
            directConstructionCosts("D5") = workExpensesDirect(strArea, "04") + workExpensesDirect(strArea, "07") + workExpensesDirect(strArea, "05") + workExpensesDirect(strArea, "15")
            directConstructionCosts("D6") = workExpensesDirect(strArea, "07") + workExpensesDirect(strArea, "05") + workExpensesDirect(strArea, "08") + workExpensesDirect(strArea, "09") + workExpensesDirect(strArea, "10") + workExpensesDirect(strArea, "11")
            directConstructionCosts("D7") = workExpensesDirect(strArea, "06")
            directConstructionCosts("D8") = workExpensesDirect(strArea, "08") + workExpensesDirect(strArea, "09") + workExpensesDirect(strArea, "10") + workExpensesDirect(strArea, "11") + workExpensesDirect(strArea, "15")

            ' Row E is built from common-cost codes in the 20s; E "2", "4" and "7" are set to 0.
            ' The other E entries are sums that reuse some codes, such as 25 in "3", "5" and "6".
            commonTemporaryConstruction("E", "11") = workExpensesCommon(strArea, "20")
            commonTemporaryConstruction("E", "2") = 0
            commonTemporaryConstruction("E", "3") = 0
            commonTemporaryConstruction("E", "3") = workExpensesCommon(strArea, "23") + workExpensesCommon(strArea, "24") + workExpensesCommon(strArea, "25")
            commonTemporaryConstruction("E", "4") = 0
            commonTemporaryConstruction("E", "5") = workExpensesCommon(strArea, "24") + workExpensesCommon(strArea, "27") + workExpensesCommon(strArea, "25")
            commonTemporaryConstruction("E", "6") = workExpensesCommon(strArea, "27") + workExpensesCommon(strArea, "25") + workExpensesCommon(strArea, "28") + workExpensesCommon(strArea, "29")
            commonTemporaryConstruction("E", "7") = 0
            commonTemporaryConstruction("E", "8") = workExpensesCommon(strArea, "28") + workExpensesCommon(strArea, "29")

            ' Row F draws on codes in the 40s, plus AllFTotalCode for "11". F "3" and "4" are not
            ' assigned here, so they keep the zero from initialization when those keys exist.
            commonTemporaryConstruction("F", "11") = workExpensesCommon(strArea, AllFTotalCode)
            commonTemporaryConstruction("F", "2") = workExpensesCommon(strArea, "42")
            commonTemporaryConstruction("F", "5") = workExpensesCommon(strArea, "45") + workExpensesCommon(strArea, "44") + workExpensesCommon(strArea, "47")
            commonTemporaryConstruction("F", "6") = workExpensesCommon(strArea, "47") + workExpensesCommon(strArea, "45") + workExpensesCommon(strArea, "48") + workExpensesCommon(strArea, "49")
            commonTemporaryConstruction("F", "7") = 0
            commonTemporaryConstruction("F", "8") = workExpensesCommon(strArea, "48") + workExpensesCommon(strArea, "49")

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    Private Sub ReplaceToWorkForReport(areaCnt As Integer,
                                       ByRef reportDirectConstructionCosts As Hashtable, ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))

        ' strArea selects this area's entries in the two work maps read below.
        Dim strArea As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        Dim h As New Definition.DocumentPrintDefinition.Himoku

        Try

            '帳票下部1用　内訳書計算金額の初期化をまず行う
            For Each key As String In _keihiList.Keihi.Keys
                ' Zeroes the section-1 map and every pair of an h.n key with a Keihi key in the
                ' section-2 map. Codes not copied below print as 0.
                reportDirectConstructionCosts(key) = 0
            Next

            '帳票下部2用（内訳書計算金額）の初期化をまず行う
            For Each key2 As KeyValuePair(Of String, String) In h.n
                For Each key3 As String In _keihiList.Keihi.Keys
                    reportCommonTemporaryConstruction(key2.Key, key3) = 0
                Next
            Next

            '帳票下部1に書き込む
            reportDirectConstructionCosts("00") = _workExpensesDirect1(strArea, "4")
            ' Source positions "4" through "14" map onto cost codes in an order that is not
            ' numeric; for example "07" takes position "8" and "05" takes position "9".
            reportDirectConstructionCosts("02") = _workExpensesDirect1(strArea, "5")
            reportDirectConstructionCosts("03") = _workExpensesDirect1(strArea, "6")
            reportDirectConstructionCosts("04") = _workExpensesDirect1(strArea, "7")
            reportDirectConstructionCosts("07") = _workExpensesDirect1(strArea, "8")
            reportDirectConstructionCosts("05") = _workExpensesDirect1(strArea, "9")
            reportDirectConstructionCosts("06") = _workExpensesDirect1(strArea, "10")
            reportDirectConstructionCosts("08") = _workExpensesDirect1(strArea, "11")
            reportDirectConstructionCosts("09") = _workExpensesDirect1(strArea, "12")
            reportDirectConstructionCosts("10") = _workExpensesDirect1(strArea, "13")
            reportDirectConstructionCosts("11") = _workExpensesDirect1(strArea, "14")

            '帳票下部2に書き込む
            reportCommonTemporaryConstruction("6", "00") = _workExpensesCommon1(strArea, "15")
            ' Section 2 fills only rows "6", "1" and "8" from common positions "15" to "24"; every
            ' other row stays at zero.
            reportCommonTemporaryConstruction("6", "07") = _workExpensesCommon1(strArea, "16")
            reportCommonTemporaryConstruction("6", "05") = _workExpensesCommon1(strArea, "17")
            reportCommonTemporaryConstruction("6", "09") = _workExpensesCommon1(strArea, "18")

            reportCommonTemporaryConstruction("1", "00") = _workExpensesCommon1(strArea, "19")
            reportCommonTemporaryConstruction("1", "02") = _workExpensesCommon1(strArea, "20")
            reportCommonTemporaryConstruction("1", "07") = _workExpensesCommon1(strArea, "21")
            reportCommonTemporaryConstruction("1", "05") = _workExpensesCommon1(strArea, "22")
            reportCommonTemporaryConstruction("1", "09") = _workExpensesCommon1(strArea, "23")

            reportCommonTemporaryConstruction("8", "00") = _workExpensesCommon1(strArea, "24")

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
#End Region

#End Region
End Class
End Namespace
